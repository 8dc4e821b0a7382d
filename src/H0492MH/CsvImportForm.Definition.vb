' Builds the configuration and lookup state for the CSV import before any rows are read.
' subXml_画面定義_Read finds the screen-definition XML and deserializes it, or has subXML_NoFile write
' a default one. subXml_to_項目Data then splits each comma-separated entry into shared arrays:
' per-field rules in gudt項目Data, report headings, and command-line values that can switch on
' unattended mode. FncFile_Check depends on the header-line flags set there to count data rows,
' and it holds the input, OK and NG files open. SubDataTable_set keys several master tables by an
' integer code and fills them for the current company.
Imports System.Xml.Serialization

Namespace H0492MH
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    'XML定義を定義する

    'XMLファイル名を定義

    Private Function FncFile_Check() As Boolean
        Dim intCnt As Integer
        Dim strText As String

        ' Returns True only when the input file exists and each of the three files that does exist
        ' could be opened for read/write. A missing OK or NG file is not an error. The three lock
        ' flags record which streams this function left open.
        FncFile_Check = True
        '読込ファイルの存在チェック
        If IO.File.Exists(gstrReadFile) = True Then
            Try
                ' File.Open with these arguments shares nothing, so it fails when another process
                ' holds the file. This open-and-close only probes the lock before the lines are
                ' counted.
                Fs_READ = System.IO.File.Open(gstrReadFile, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                Fs_READ.Close()

                ' Lines are counted with the system default encoding. Only line breaks matter
                ' here, not the decoded text.
                Dim toReader As System.IO.TextReader = New System.IO.StreamReader(gstrReadFile, System.Text.Encoding.Default)

                intCnt = 0
                '画面に件数を表示
                Do While toReader.Peek <> -1
                    intCnt = intCnt + 1
                    strText = toReader.ReadLine()
                Loop
                ' Both flags come from the 種別 and ヘダー definitions parsed in subXml_to_項目Data, so
                ' that must run first. With the default definitions only ヘダー is 1, so a 101-line
                ' file gives 100, and 1235 lines display as "1,234" through the format below.
                If gint1LineFlag > 0 Then intCnt = intCnt - 1
                If gint2LineFlag > 0 Then intCnt = intCnt - 1

                toReader.Close()

                ' The input file is reopened and kept open in Fs_READ, so no other process can
                ' change it during the import. gblnRead_File_Lock marks that this stream is held.
                Fs_READ = System.IO.File.Open(gstrReadFile, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                gblnRead_File_Lock = True
                lblRead_Co.Text = Format(intCnt, "#,##0")
                lblRead_Co.Refresh()
            Catch oExcept As Exception
                ' In automatic mode no message box is shown, so an unattended run is never
                ' blocked. The log entry is written in both modes.
                If gblnAutoRun = False Then
                    MsgBox("読込ファイルは使用中です。")
                    gobjCommDB.psbログ出力("読込ファイルは使用中です。")
                Else
                    gobjCommDB.psbログ出力("読込ファイルは使用中です。")
                End If
                FncFile_Check = False
            End Try
        Else
            If gblnAutoRun = False Then
                MsgBox("処理対象はありませんでした。")
                gobjCommDB.psbログ出力("処理対象はありませんでした。")
            Else
                gobjCommDB.psbログ出力("処理対象はありませんでした。")
            End If
            FncFile_Check = False
        End If

        '読込ファイルが存在しなければ、以降のチェックは行わない
        If FncFile_Check = True Then
            '確認ファイルの 存在チェック
            If IO.File.Exists(gstrOKFile) = True Then
                ' The OK file is opened and held only if it already exists. A failure here leaves
                ' the input stream from above open, with its flag still set.
                Try
                    Fs_OK = System.IO.File.Open(gstrOKFile, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    gblnOK_File_Lock = True
                Catch oExcept As Exception
                    If gblnAutoRun = False Then
                        MsgBox("正常読込ファイルは使用中です。")
                        gobjCommDB.psbログ出力("正常読込ファイルは使用中です。")
                    Else
                        gobjCommDB.psbログ出力("正常読込ファイルは使用中です。")
                    End If
                    FncFile_Check = False
                End Try
            Else
            End If
        End If

        '読込ファイルが存在しなければ、以降のチェックは行わない
        If FncFile_Check = True Then
            '却下読込ファイルの存在チェック
            If IO.File.Exists(gstrNGFile) = True Then
                ' Same as the OK file, except that the failure is written through the error-log
                ' routine tagged with gstrPGMID.
                Try
                    Fs_NG = System.IO.File.Open(gstrNGFile, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    gblnNG_File_Lock = True
                Catch oExcept As Exception
                    If gblnAutoRun = False Then
                        MsgBox("エラーファイルは使用中です。")
                        gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "エラーファイルは使用中です。", Nothing)
                    Else
                        gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "エラーファイルは使用中です。", Nothing)
                    End If
                    FncFile_Check = False
                End Try
            Else
            End If
        End If
    End Function
    ''' <summary>
    ''' For system type 1 the copy in the system directory wins and the application path is the
    ''' fallback. Other types use the application path only. When the chosen path is missing, a
    ''' default definition is written there, so the next run reads that file back.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        With gobjCommDB
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        End With

        If System.IO.File.Exists(mstrXml画面定義_File) = True Then
            Dim objStreamReader As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                ' A malformed or incompatible XML falls into the catch. Message 90/90 is shown
                ' only if its lookup returns True. The reader is closed and the form is closed
                ' without parsing, so none of the shared settings are filled.
                mXml画面定義 = CType(serializer.Deserialize(objStreamReader), XmlData)
                objStreamReader.Close()

                subXml_to_項目Data()
            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                objStreamReader.Close()
                Me.Close()
            End Try
        Else
            ' subXML_NoFile fills mXml画面定義 and saves it before parsing, so the parse below sees
            ' exactly what a later run will load.
            Call subXML_NoFile()

            subXml_to_項目Data()
        End If
    End Sub
    ''' <summary>
    ''' Each default entry is one comma-separated line in the column order named by Xml名称: a
    ''' placeholder, the name, then Flag, col, Check, Num, Zero, Byte and NULL. The name keeps its
    ''' padding. The trailing comma adds an empty element that is never read.
    ''' </summary>
    Private Sub subXML_NoFile()
        mXml画面定義.Xml名称 = "Dummy,         振替ＣＳＶ取込処理,Flag,col,Check,Num,Zero,Byte,NULL,"     'As String
        mXml画面定義.Xmlタイトル = "Dummy,     振替ＣＳＶ取込処理,0000,014,00000,000,0000,0000,0,"      'As String
        mXml画面定義.Xml種別 = "Dummy,                 移動データ,0000,000,00000,000,0000,0000,0,"         'As String
        mXml画面定義.Xmlヘダー = "Dummy,               移動データ,0001,000,00000,000,0000,0000,0,"        'As String
        ' Traced through sub各項目定義変換処理, this entry becomes intFlag 1, intColam 1, intCheck 1,
        ' intNumeric 1, intZero 1, intByte 8 and intNull 1.
        mXml画面定義.Xml処理日付 = "Dummy,               処理日付,0001,001,00001,001,0001,0008,1,"       'As String
        mXml画面定義.Xml店舗 = "Dummy,              　 移動元店舗,0001,002,00001,001,0001,0005,1,"          'As String
        mXml画面定義.Xml区分 = "Dummy,              　   移動区分,0001,004,00000,001,0001,0002,1,"          'As String
        mXml画面定義.Xml伝票日付 = "Dummy,            　 伝票日付,0001,005,00001,001,0001,0008,1,"        'As String
        mXml画面定義.Xml伝票番号 = "Dummy,               伝票番号,0001,006,00000,001,0001,0008,1,"       'As String
        mXml画面定義.Xml行番号 = "Dummy,              　　 行番号,0000,000,00000,001,0001,0003,1,"        'As String
        mXml画面定義.Xml担当者 = "Dummy,              　　 担当者,0000,000,00000,001,0001,0013,1,"        'As String
        mXml画面定義.Xml仕入先 = "Dummy,                   仕入先,0000,000,00000,001,0001,0006,1,"       'As String
        mXml画面定義.Xmlメーカー = "Dummy,               メーカー,0000,000,00000,001,0000,0009,1,"        'As String
        mXml画面定義.Xml部門 = "Dummy,              　 移動元部門,0000,000,00001,001,0001,0004,1,"     'As String
        mXml画面定義.Xml移動部門 = "Dummy,             移動先部門,0000,000,00001,001,0001,0004,1,"       'As String
        mXml画面定義.Xml商品 = "Dummy,              　　　　 商品,0001,007,00001,001,0000,0013,1,"        'As String
        mXml画面定義.Xml委託 = "Dummy,              　　　　 委託,0000,000,00000,001,0000,0001,0,"        'As String
        mXml画面定義.Xml税区分 = "Dummy,          　　　　 税区分,0000,000,00001,001,0000,0001,0,"        'As String
        mXml画面定義.Xml数量 = "Dummy,              　　　　 数量,0001,008,00000,001,0001,0010,0,"        'As String
        mXml画面定義.Xml原価 = "Dummy,              　　 原価税抜,0001,009,00000,001,0000,0010,0,"        'As String
        mXml画面定義.Xml原価S = "Dummy,              　  原価税込,0000,000,00000,001,0000,0010,0,"      'As String
        mXml画面定義.Xml売価 = "Dummy,              　　 売価税抜,0001,010,00000,001,0000,0010,0,"       'As String
        mXml画面定義.Xml売価S = "Dummy,              　  売価税込,0000,000,00000,001,0000,0010,0,"      'As String
        mXml画面定義.Xml原価合計 = "Dummy,           原価合計税抜,0000,000,00001,001,0000,0009,0,"      'As String
        mXml画面定義.Xml原価合計S = "Dummy,          原価合計税込,0000,000,00001,001,0000,0009,0,"      'As String
        mXml画面定義.Xml売価合計 = "Dummy,           売価合計税抜,0000,000,00001,001,0000,0009,0,"      'As String
        mXml画面定義.Xml売価合計S = "Dummy,          売価合計税込,0000,000,00001,001,0000,0009,0,"      'As String
        mXml画面定義.Xml振替区分 = "Dummy,          　　 振替区分,0000,000,00001,001,0001,0002,1,"      'As String
        mXml画面定義.Xml備考 = "Dummy,              　　     備考,0000,000,00000,000,0000,0050,0,"          'As String
        mXml画面定義.Xml入荷日付 = "Dummy,          　　 入荷日付,0000,000,00001,001,0001,0008,1,"       'As String
        mXml画面定義.Xml品番 = "Dummy,              　　　　 品番,0000,000,00000,000,0000,0015,0,"          'As String
        mXml画面定義.Xmlカラー = "Dummy,              　　 カラー,0000,000,00000,001,0001,0004,1,"       'As String
        mXml画面定義.Xmlサイズ = "Dummy,               　　サイズ,0000,000,00000,001,0001,0004,1,"        'As String
        mXml画面定義.Xml季節 = "Dummy,              　　　　 季節,0000,000,00000,001,0001,0004,1,"        'As String
        mXml画面定義.Xmlカラー名称 = "Dummy,           カラー名称,0000,000,00000,000,0000,0010,0,"        'As String
        mXml画面定義.Xmlサイズ名称 = "Dummy,           サイズ名称,0000,000,00000,000,0000,0010,0,"        'As String
        mXml画面定義.Xml在庫更新 = "Dummy,          　　 在庫更新,0000,000,00000,000,0000,0010,0,"      'As String
        mXml画面定義.Xml振替種別 = "Dummy,          　　 振替種別,0001,011,00001,001,0001,0002,1,"      'As String
        ' For the three file entries, element 0 holds a directory and element 1 a file name. They
        ' go through the same parser, so they land in strDummy and strName of entries 201 to 203.
        mXml画面定義.Xml読込ファイル = "c:\Mate\READ_FILE,FURIKAE.CSV,0000,000,00000,000,0000,0000,0000," 'As String
        mXml画面定義.Xml正常ファイル = "c:\Mate\READ_OK_FILE,OK_振替File,0030,000,00000,000,0000,0000,0000," 'As String
        mXml画面定義.Xmlエラーファイル = "c:\Mate\READ_NG_FILE,NG_振替File,0000,000,00000,000,0000,0000,0000," 'As String

        ' The heading parser skips element 0 and reads elements 1 to 30. The run of empty elements
        ' gives blank headings after the tenth. A string with fewer than 31 elements would raise
        ' IndexOutOfRangeException.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,ライン,処理日,区分,店舗,先店舗,伝票番号,行,商品,エラータイプ,エラー内容 (Nu)=NULL(N)=Numeric(Z)=Zero(B)=Byte(??)=MFCheck,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""

        ' The file is overwritten, since append is False, using the same encoding object the
        ' reader in subXml_画面定義_Read uses.
        Dim Sw As New IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(Sw, mXml画面定義)

        Sw.Close()

    End Sub
    ''' <summary>
    ''' Splits every definition string and stores it at a fixed index of gudt項目Data, so the index
    ''' identifies each field, not the order in the XML. Indices 201 to 203 carry the file entries.
    ''' Also sets the titles, header-line flags, printer name and auto-run flag, all of which
    ''' FncFile_Check relies on.
    ''' </summary>
    Public Sub subXml_to_項目Data()
        Dim strname() As String
        Dim strData As String

        ' The title entry parsed into index 0 below overwrites this value; its col field is 14 in
        ' the default definition.
        gudt項目Data(0).intColam = 14

        strData = mXml画面定義.Xml名称
        strname = Split(strData, ",")
        gstrH0492MTTitle = Trim(strname(1))

        strData = mXml画面定義.Xmlタイトル
        strname = Split(strData, ",")
        gHeaderTitle = Trim(strname(1))

        strData = mXml画面定義.Xml種別
        strname = Split(strData, ",")
        ' Assigning the text element to an Integer uses implicit conversion, so "0001" becomes 1.
        ' A non-numeric value raises InvalidCastException.
        gint1LineFlag = strname(2)
        gstr種別 = Trim(strname(1))

        strData = mXml画面定義.Xmlヘダー
        strname = Split(strData, ",")
        gint2LineFlag = strname(2)

        strData = mXml画面定義.Xmlタイトル
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 0)

        ' Reset after the title entry so only the data fields below raise the highest input
        ' column. With the defaults the flagged fields reach col 11, from 振替種別, so gintMaxColumn
        ' ends at 11.
        gintMaxColumn = 0

        strData = mXml画面定義.Xml処理日付
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 2)

        strData = mXml画面定義.Xml店舗
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 3)

        strData = mXml画面定義.Xml区分
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 5)

        strData = mXml画面定義.Xml伝票日付
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 7)

        strData = mXml画面定義.Xml伝票番号
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 9)

        strData = mXml画面定義.Xml行番号
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 10)

        strData = mXml画面定義.Xml担当者
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 12)

        strData = mXml画面定義.Xml仕入先
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 13)

        strData = mXml画面定義.Xmlメーカー
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 14)

        strData = mXml画面定義.Xml部門
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 15)

        strData = mXml画面定義.Xml移動部門
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 16)

        strData = mXml画面定義.Xml商品
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 17)

        strData = mXml画面定義.Xml委託
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 18)

        strData = mXml画面定義.Xml税区分
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 19)

        strData = mXml画面定義.Xml数量
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 20)

        strData = mXml画面定義.Xml原価
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 21)

        strData = mXml画面定義.Xml原価S
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 22)

        strData = mXml画面定義.Xml売価
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 23)

        strData = mXml画面定義.Xml売価S
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 24)

        strData = mXml画面定義.Xml原価合計
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 25)

        strData = mXml画面定義.Xml原価合計S
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 26)

        strData = mXml画面定義.Xml売価合計
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 27)

        strData = mXml画面定義.Xml売価合計S
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 28)

        strData = mXml画面定義.Xml振替区分
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 29)

        strData = mXml画面定義.Xml備考
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 31)

        strData = mXml画面定義.Xml在庫更新
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 32)

        strData = mXml画面定義.Xml入荷日付
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 33)

        strData = mXml画面定義.Xml品番
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 42)

        strData = mXml画面定義.Xmlカラー
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 43)

        strData = mXml画面定義.Xmlサイズ
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 44)

        strData = mXml画面定義.Xml季節
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 45)

        strData = mXml画面定義.Xmlカラー名称
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 46)

        strData = mXml画面定義.Xmlサイズ名称
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 47)

        strData = mXml画面定義.Xml振替種別
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 48)

        strData = mXml画面定義.Xml読込ファイル
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 201)

        strData = mXml画面定義.Xml正常ファイル
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 202)

        strData = mXml画面定義.Xmlエラーファイル
        strname = Split(strData, ",")
        Call sub各項目定義変換処理(strname, 203)

        strData = mXml画面定義.Xml帳票ヘッダーA
        strname = Split(strData, ",")
        Call sub帳票ヘッダー項目定義変換処理(strname, 0)

        ' An empty printer name in the XML is kept as an empty string.
        gstrPrinterNm = mXml画面定義.Xmlプリンター


        ' Element i of mstrCommand is stored in gudtCommandData(i + 1). An empty mstrCommand
        ' splits into one empty element.
        strname = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(strname)
        'ｺﾏﾝﾄﾞﾗｲﾝ0:装置区分 1:自動実行 2:制御ﾌｧｲﾙﾊﾟｽ 3:制御ﾌｧｲﾙ 4:ユーザー名 5:パスワード
        If gudtCommandData(1).mstrConnand = "1" Then
            gblnAutoRun = True
        End If

    End Sub
    ''' <summary>
    ''' Copies the nine leading elements of one definition into the entry at intI, converting the
    ''' seven numeric ones implicitly. Fewer than nine elements raises IndexOutOfRangeException.
    ''' </summary>
    Private Sub sub各項目定義変換処理(strData() As String, intI As Integer)

        With gudt項目Data(intI)
            .strDummy = strData(0)
            .strName = strData(1)
            .intFlag = strData(2)
            .intColam = strData(3)
            .intCheck = strData(4)
            .intNumeric = strData(5)
            .intZero = strData(6)
            .intByte = strData(7)
            .intNull = strData(8)

            ' Only entries with Flag above zero count toward gintMaxColumn. An entry with Flag 0
            ' and col 14 leaves it unchanged.
            If .intFlag > 0 Then
                If .intColam > gintMaxColumn Then
                    gintMaxColumn = .intColam
                End If
            End If
        End With

    End Sub
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(strData() As String)
        Dim intI As Integer
        ' Only the first five elements are stored; any further comma fields are ignored.
        For intI = 0 To strData.GetUpperBound(0)
            Select Case intI
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Copies elements 1 to 30 into the thirty heading slots of the entry at intI.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(strData() As String, intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)

            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)


        End With

    End Sub
    ''' <summary>
    ''' Fills the lookup tables in this fixed order. It must not run twice on the same tables,
    ''' because each helper adds a "CD" column, and adding a second one raises
    ''' DuplicateNameException.
    ''' </summary>
    Private Sub SubDataTable_set()

        Call SubDataTable_Tenpo()
        Call SubDataTable_bumon()
        Call SubDataTable_maker()
        Call SubDataTable_Class()
        Call SubDataTable_Siire()
        Call SubDataTable_Hinban()
        Call SubDataTable_Tanto()
        Call SubDataTable_Sname()
    End Sub
    ''' <summary>
    ''' Adds an Int32 "CD" column and makes it the primary key, so rows can be looked up by code
    ''' with Rows.Find. The company code is set on the loader before the table is handed to
    ''' fncSQL_DataTable_Index_Get.
    ''' </summary>
    Private Sub SubDataTable_Tenpo()
        Dim objKEY(0) As DataColumn

        objKEY(0) = gdtbTenpo.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbTenpo.PrimaryKey = objKEY

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTenpo)
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as SubDataTable_Tenpo, for gdtbBumon through gobjBumon.
    ''' </summary>
    Private Sub SubDataTable_bumon()
        Dim objKEY(0) As DataColumn

        objKEY(0) = gdtbBumon.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbBumon.PrimaryKey = objKEY

        With gobjBumon
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbBumon)
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as SubDataTable_Tenpo, for gdtbMaker through gobjMaker.
    ''' </summary>
    Private Sub SubDataTable_maker()
        Dim objKEY(0) As DataColumn

        objKEY(0) = gdtbMaker.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbMaker.PrimaryKey = objKEY

        With gobjMaker
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbMaker)
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as SubDataTable_Tenpo, for gdtbClass through gobjClass.
    ''' </summary>
    Private Sub SubDataTable_Class()
        Dim objKEY(0) As DataColumn

        objKEY(0) = gdtbClass.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbClass.PrimaryKey = objKEY

        With gobjClass
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbClass)
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as SubDataTable_Tenpo, for gdtbSiire through gobjSiire.
    ''' </summary>
    Private Sub SubDataTable_Siire()
        Dim objKEY(0) As DataColumn

        objKEY(0) = gdtbSiire.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbSiire.PrimaryKey = objKEY

        With gobjSiire
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSiire)
        End With
    End Sub

End Class
End Namespace

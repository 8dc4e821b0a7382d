' Lets the user view and edit a definition that maps named items of a transfer CSV import to
' column numbers, and load that definition from, or save it to, an XML file. sub処理開始 sets the
' function keys from gblnRead_only and then fills the rows from the shared item table gudt項目Data,
' keeping each item's table index in its column box's Tag. Sub確定処理 copies the rows back through
' that Tag, and Fnc設定_Check warns on zero or shared columns. Saving rewrites the text fields of
' mXml画面定義 from the controls before serializing them; loading deserializes into mXml画面定義 and
' redisplays the rows.
Namespace H0492MH
Partial Public Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''Contorolfunction()関数用
    '''</summary>
    Public gblnRead_only As Boolean

    ''' <summary>
    ''' Full path of the definition file last chosen for loading; Fnc定義_File_Read sets it before
    ''' checking that the file exists, so it holds the path even when nothing was read.
    ''' </summary>
    Public mstrXml画面定義_File As String

    'XMLの暗号コードの設定
    'XmlSerializerオブジェクトを作成

    Private Const C_F確定 As Integer = 12

    ''' <summary>
    ''' Fields of one header line: SubXml書出し_Set splits a line into it and overwrites some fields,
    ''' and SubXML_1line_Head joins them again, so each split must come right before its matching
    ''' SubXML_1line_Head call.
    ''' </summary>
    Dim mstrdata() As String

    ''' <summary>
    ''' Function key panel; the code fills its 24 key flags and its message text, then calls
    ''' cntsubFP_Disp to show them.
    ''' </summary>
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel


    ''' <summary>
    ''' Returns False only when the user presses Cancel on a duplicate-column prompt; a zero column
    ''' only warns, and pressing OK on every prompt keeps True. Each checked row from 2 to 74 is
    ''' compared only with later checked rows, so each pair is reported once; for example, rows 3
    ''' and 5 both set to column 4 give one prompt naming both labels.
    ''' </summary>
    Private Function Fnc設定_Check() As Boolean
        Fnc設定_Check = True
        Dim intI_1 As Integer
        Const C_intMaxoffice As Integer = 74
        For intFun As Integer = 2 To C_intMaxoffice
            If gChkT(intFun).Checked = True Then
                ' Val turns blank or non-numeric text into 0, so such rows get this warning too
                ' and are not compared with other rows.
                If Val(gtxtC(intFun).Text) = 0 Then
                    MsgBox(glblM(intFun).Text & " 列 ０ は、無視されます。")
                Else
                    For intI_1 = intFun + 1 To C_intMaxoffice
                        If intFun <> intI_1 Then
                            If gChkT(intI_1).Checked = True Then
                                If Val(gtxtC(intFun).Text) = Val(gtxtC(intI_1).Text) Then
                                    Dim MU As MsgBoxResult = MsgBox(glblM(intFun).Text & " と " & glblM(intI_1).Text & "が、同一列を参照しています。", MsgBoxStyle.OkCancel)
                                    If MU = MsgBoxResult.Cancel Then
                                        Fnc設定_Check = False
                                        ' Pushing both loop counters past the limit ends both For
                                        ' loops, so no more prompts appear once the user cancels.
                                        intFun = 9999 : intI_1 = 9999
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Read-only mode leaves only the back key on, and every other key listed is turned off. The
    ''' states must be in Fkey before subFkey_Function copies them to the panel.
    ''' </summary>
    Private Sub sub処理開始()
        If gblnRead_only Then
            Fkey(C_F戻る) = True
            Fkey(C_F中止) = False
            Fkey(C_F初期化) = False
            Fkey(C_F読込) = False
            Fkey(C_F書出) = False
            Fkey(C_F確定) = False
        Else
            Fkey(C_F戻る) = True '< F12=True;ON,False;OFF
            Fkey(C_F中止) = True
            Fkey(C_F初期化) = True
            Fkey(C_F読込) = True
            Fkey(C_F書出) = True
            Fkey(C_F確定) = True
        End If
        Call subFkey_Function() 'Fkeyの表示

        '定義の表示
        Call sub定義_Disp()

    End Sub

    Private Sub sub定義_Disp()
        Const C_intMaxoffice As Integer = 150
        Dim intSwitch As Integer
        Dim intI As Integer

        '項目表の「名称」をタイトルに表示
        txtName.Text = Trim(gstrH0492MTTitle)
        '1行明細
        ChkSyobetu.Checked = gint1LineFlag
        '種別
        txtSyubetu_Nm.Text = gstr種別
        'ヘダー
        ChkHeder.Checked = gint2LineFlag

        ' Header fields, and below every filled row, are disabled in read-only mode, matching the
        ' function keys set in sub処理開始.
        If gblnRead_only Then
            txtName.Enabled = False
            ChkSyobetu.Enabled = False
            txtSyubetu_Nm.Enabled = False
            ChkHeder.Enabled = False
        Else
            txtName.Enabled = True
            ChkSyobetu.Enabled = True
            txtSyubetu_Nm.Enabled = True
            ChkHeder.Enabled = True
        End If

        ' Named items from 2 to 150 fill consecutive rows from 2 upward; for example, if item 3
        ' has no name but items 2 and 4 do, they land in rows 2 and 3 with Tags 2 and 4. In VB,
        ' comparing a String with Nothing also matches an empty string, so empty names are skipped
        ' as well.
        intSwitch = 1
        '項目表の処理
        For intI = 2 To C_intMaxoffice
            '項目table
            If gudt項目Data(intI).strName = Nothing Then
            Else
                intSwitch = intSwitch + 1
                glblM(intSwitch).Text = Trim(gudt項目Data(intI).strName) & " :"
                gChkT(intSwitch).Checked = gudt項目Data(intI).intFlag
                gtxtC(intSwitch).Text = Format(gudt項目Data(intI).intColam, "#0")
                ' The Tag is the only link from a row back to its item; Sub確定処理 and
                ' SubXML_1line_Item both index gudt項目Data through it.
                gtxtC(intSwitch).Tag = intI '移動元項目テーブルIDとの整合性 項目名--項目ID---項目Text--項目Tag
                ' Tab order follows row order.
                gtxtC(intSwitch).TabIndex = intSwitch
                gtxtC(intSwitch).TabStop = True
                gtxtC(intSwitch).TabIndex = intSwitch
                gchkM(intSwitch).Checked = gudt項目Data(intI).intCheck

                If gblnRead_only Then
                    gChkT(intSwitch).Enabled = False
                    gtxtC(intSwitch).Enabled = False
                    gchkM(intSwitch).Enabled = False
                Else
                    gChkT(intSwitch).Enabled = True
                    gtxtC(intSwitch).Enabled = True
                    gchkM(intSwitch).Enabled = True
                End If

            End If

        Next intI
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the screen back into the shared globals: the header values, and, for rows 2 to 40,
    ''' the item reached through each row's Tag, so those rows need Tags set by sub定義_Disp.
    ''' </summary>
    Private Sub Sub確定処理()
        Dim intI As Integer
        Const C_intMaxoffice As Integer = 40
        gintMaxColumn = 0
        gstrH0492MTTitle = Trim(txtName.Text)
        ' Checked is True as -1 when converted to a number, so multiplying by -1 stores 1 for
        ' checked and 0 for unchecked.
        gint1LineFlag = ChkSyobetu.Checked * -1
        gstr種別 = Trim(txtSyubetu_Nm.Text)
        gint2LineFlag = ChkHeder.Checked * -1

        For intI = 2 To C_intMaxoffice

            With gudt項目Data(gtxtC(intI).Tag)
                .intFlag = gChkT(intI).Checked * -1
                ' An empty or non-numeric column box gives column 0.
                .intColam = Val(gtxtC(intI).Text)
                .intCheck = gchkM(intI).Checked * -1
                ' gintMaxColumn ends as the largest column among flagged items; for example,
                ' flagged columns 3 and 7 plus an unflagged 9 give 7.
                If .intFlag > 0 Then
                    If .intColam > gintMaxColumn Then
                        gintMaxColumn = .intColam
                    End If
                End If
            End With


        Next intI

    End Sub


    ''' <summary>
    ''' Copies Fkey slots 1 to 24 into the panel's array, then has the panel redisplay the keys.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim intI As Integer

        'Fkeyの表示
        For intI = 1 To 24
            CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
        Next intI
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub ChkSyobetu_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSyobetu.CheckedChanged

    End Sub

    ''' <summary>
    ''' Asks for a save location and writes the definition there. Returns the write result when a
    ''' name is accepted, and False after a cancel or a rejected name, with a message on the panel
    ''' in those cases.
    ''' </summary>
    Private Function Fnc定義書出処理_Main() As Boolean

        ' Clearing the panel message first keeps a message from an earlier attempt from staying on
        ' screen.
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

        With gobjCommDB

            '振替CSV取込定義書込み用パス設定
            .mstrCSV_Write_Path = gstrAPL_PATH & "\INI"
            '振替CSV取込定義書込み用タイトル
            'Ver10対応　20170615
            .mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & "_定義書込み"
            '振替CSV取込定義書込み用ファイル名
            '読込ファイル名と書込みファイル名を別スペックにする
            'なお、ファイル名設定時に、"＊"は置き換えられてしまうので注意して下さい。
            '振替CSV取込定義書込み用ファイル名
            .mstrCSV_Write_File_Name = "H0492MT*.XML"
            ' This pattern is both the dialog filter and the required shape of the file name in
            ' Fnc定義_write_File_Get.
            .mstrCSV_Write_Name = "H0492MT*.XML"
            '暫定的に書込みファイル名は、復活
            .mstrCSV_Write_File_Name = Nothing

            ' The target name was just cleared, so only a name accepted by Fnc定義_write_File_Get
            ' reaches Fnc定義_File_write. The dialog sits in the global gobjWriteFD only for this
            ' call, because Fnc定義_write_File_Get reads it from there.
            gobjWriteFD = New Windows.Forms.SaveFileDialog

            .mintCSV_Write_Status = Fnc定義_write_File_Get()

            gobjWriteFD = Nothing

            Select Case .mintCSV_Write_Status

                Case 0
                    Fnc定義書出処理_Main = Fnc定義_File_write(.mstrCSV_Write_File_Name)

                Case 1
                    ' メッセージ取得　%1を処理しますか？[はい・いいえ]（INFOMATION）
                    If gobjCommDB.FncGET_MSG(21, 21) = True Then
                        ' The message text is set only when FncGET_MSG succeeds; the panel is
                        ' redrawn either way.
                        CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義書出処理_Main = False

                Case 2
                    ' メッセージ取得    %1ファイルが存在していますが上書きしてもよろしいですか？[はい・いいえ]
                    If gobjCommDB.FncGET_MSG(22, 22) = True Then
                        CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義書出処理_Main = False

                Case 3
                    'ファイル名
                    CntFP.mcntFPstrMsg = "振替ＣＳＶ取込定義ファイル以外を指定しました。"
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義書出処理_Main = False
            End Select

        End With

    End Function


    ''' <summary>
    ''' Returns 0 when a name is accepted, 1 when the dialog is cancelled, and 3 when the name can't
    ''' be made to fit the pattern. Only on 0 with a pattern set does it store the full path in
    ''' mstrCSV_Write_File_Name.
    ''' </summary>
    Private Function Fnc定義_write_File_Get() As Integer

        Dim intP As Integer

        Dim strpath As String
        Dim strDD As String
        Dim strpath2 As String

        Fnc定義_write_File_Get = 0

        With gobjWriteFD

            .Title = gobjCommDB.mstrCSV_Write_Title
            .InitialDirectory = gobjCommDB.mstrCSV_Write_Path
            .FilterIndex = 2 'CSVファイルを表示
            .RestoreDirectory = True
            ' The dialog itself asks before overwriting an existing file or creating a new one.
            .OverwritePrompt = True
            .CreatePrompt = True '存在しないファイル名の指定時に新規ファイル作成するか
            ' An empty pattern also takes this branch, since comparing a String with Nothing
            ' matches an empty string.
            If gobjCommDB.mstrCSV_Write_Name = Nothing Then
                .Filter = "定義ファイル(*.xml)|*.Xml"
            Else
                .Filter = "ファイル(" & gobjCommDB.mstrCSV_Write_Name & ")|" & gobjCommDB.mstrCSV_Write_Name
            End If

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strpath = System.IO.Path.GetFileNameWithoutExtension(.FileName)

                '固定指定がある時は、規定にあったファイル名か？
                If gobjCommDB.mstrCSV_Write_Name = Nothing Then
                Else

                    ' Splits the chosen path at its last directory separator, giving the bare name
                    ' and, below, the folder with its trailing separator.
                    intP = .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar)
                    strDD = .FileName.Substring(intP + 1)

                    ' A name that doesn't match is given the prefix H0492MT_; for example, abc.xml
                    ' becomes H0492MT_abc.xml, which then matches. Both sides are upper-cased, so
                    ' the test ignores case.
                    If strDD.ToUpper Like gobjCommDB.mstrCSV_Write_Name.ToUpper Then
                    Else
                        strDD = "H0492MT_" & .FileName.Substring(intP + 1)
                    End If

                    strpath2 = .FileName.Substring(0, intP + 1)

                    ' The second test rejects names that fail even with the prefix; for example,
                    ' report.csv becomes H0492MT_report.csv, which still lacks the .XML ending, so
                    ' status 3 is returned.
                    If strDD.ToUpper Like gobjCommDB.mstrCSV_Write_Name.ToUpper Then
                        gobjCommDB.mstrCSV_Write_File_Name = strpath2 & strDD
                    Else
                        MsgBox("振替ＣＳＶ取込定義ファイル以外 : " & strDD & " が選択されました。")
                        Fnc定義_write_File_Get = 3
                        Exit Function
                    End If

                End If

            Else
                '(ファイル指定エラー)キャンセル時は、処理中断
                Fnc定義_write_File_Get = 1
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns True after a write; an exception from opening or serializing goes up to the caller.
    ''' The text fields of mXml画面定義 are rebuilt from the screen first.
    ''' </summary>
    Private Function Fnc定義_File_write(ByVal strFile As String) As Boolean

        Fnc定義_File_write = True

        Call SubXml書出し_Set()

        ' Passing False for append replaces any existing content of the file.
        Dim objWriter As New System.IO.StreamWriter(strFile, False, Shift_JIS)

        serializer.Serialize(objWriter, mXml画面定義)

        ' Closing flushes the serialized text to disk before the confirmation message is shown.
        objWriter.Close()
        MsgBox("振替ＣＳＶ取込定義ファイル" & vbCrLf & vbCrLf & strFile & " を登録しました。　")


    End Function

    Private Sub SubXml書出し_Set()

        Const C_intMaxoffice As Integer = 74
        Dim intI As Integer

        Dim strName As String
        Dim strKubun As String

        ' The padding keeps each string at least 27 Shift_JIS bytes long, so Fnc文字列 can always cut
        ' 27 bytes from it.
        strName = Trim(txtName.Text) & Space(50)
        strKubun = Trim(txtSyubetu_Nm.Text) & Space(27)

        '1行目 -------------------------------------------
        mstrdata = Split(mXml画面定義.Xml名称, ",")
        ' The existing line must hold at least eight comma-separated fields, because
        ' SubXML_1line_Head reads indexes 0 to 7.
        mstrdata(1) = Fnc文字列(strName, 27)
        Call SubXML_1line_Head(mXml画面定義.Xml名称)

        '2行目 -------------------------------------------
        mstrdata = Split(mXml画面定義.Xml種別, ",")
        ' Field 2 becomes 0001 when checked and 0000 when not.
        mstrdata(2) = Format(ChkSyobetu.Checked * -1, "0000")
        mstrdata(1) = Fnc文字列(strKubun, 27)
        Call SubXML_1line_Head(mXml画面定義.Xml種別)

        '3行目 -------------------------------------------
        mstrdata = Split(mXml画面定義.Xmlヘダー, ",")
        mstrdata(2) = Format(ChkHeder.Checked * -1, "0000")
        Call SubXML_1line_Head(mXml画面定義.Xmlヘダー)

        '4行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml処理日付, 2)
        '5行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml店舗, 3)
        '6行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml区分, 4)
        '7行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml伝票日付, 5)
        '8行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml伝票番号, 6)
        '9行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml行番号, 7)
        '10行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml担当者, 8)
        '11行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xml仕入先, 9)
        '12行目 -------------------------------------------
        Call SubXML_1line_Item(mXml画面定義.Xmlメーカー, 10)
        '13行目
        Call SubXML_1line_Item(mXml画面定義.Xml部門, 11)
        '14行目
        Call SubXML_1line_Item(mXml画面定義.Xml移動部門, 12)
        '15行目
        Call SubXML_1line_Item(mXml画面定義.Xml商品, 13)
        '16行目
        Call SubXML_1line_Item(mXml画面定義.Xml委託, 14)
        '17行目
        Call SubXML_1line_Item(mXml画面定義.Xml税区分, 15)
        '18行目
        Call SubXML_1line_Item(mXml画面定義.Xml数量, 16)
        '19行目
        Call SubXML_1line_Item(mXml画面定義.Xml原価, 17)
        '20行目
        Call SubXML_1line_Item(mXml画面定義.Xml原価S, 18)
        '21行目
        Call SubXML_1line_Item(mXml画面定義.Xml売価, 19)
        '22行目
        Call SubXML_1line_Item(mXml画面定義.Xml売価S, 20)
        '23行目
        Call SubXML_1line_Item(mXml画面定義.Xml原価合計, 21)
        '24行目
        Call SubXML_1line_Item(mXml画面定義.Xml原価合計S, 22)
        '25行目
        Call SubXML_1line_Item(mXml画面定義.Xml売価合計, 23)
        '26行目
        Call SubXML_1line_Item(mXml画面定義.Xml売価合計S, 24)
        '27行目
        Call SubXML_1line_Item(mXml画面定義.Xml振替区分, 25)
        '28行目
        Call SubXML_1line_Item(mXml画面定義.Xml備考, 26)
        '29行目
        Call SubXML_1line_Item(mXml画面定義.Xml在庫更新, 27)
        '30行目
        Call SubXML_1line_Item(mXml画面定義.Xml入荷日付, 28)
        '31行目
        Call SubXML_1line_Item(mXml画面定義.Xml品番, 29)
        '32行目
        Call SubXML_1line_Item(mXml画面定義.Xmlカラー, 30)
        '33行目
        Call SubXML_1line_Item(mXml画面定義.Xmlサイズ, 31)
        '34行目
        Call SubXML_1line_Item(mXml画面定義.Xml季節, 32)
        '35行目
        Call SubXML_1line_Item(mXml画面定義.Xmlカラー名称, 33)
        '36行目
        Call SubXML_1line_Item(mXml画面定義.Xmlサイズ名称, 34)
        '37行目
        Call SubXML_1line_Item(mXml画面定義.Xml振替種別, 35)


    End Sub

    ''' <summary>
    ''' Returns the first intI Shift_JIS bytes of strdata as a string, a character cut in two giving
    ''' way to a space. strdata must encode to at least intI bytes; the callers ensure this by
    ''' padding with spaces.
    ''' </summary>
    Private Function Fnc文字列(ByVal strdata As String, ByVal intI As Integer) As String

        Dim bytByteData() As Byte '取得したバイト配列
        Dim intDataByte As Integer 'データのバイト
        Dim Shift_JIS As System.Text.Encoding

        Fnc文字列 = ""
        'XMLの暗号コードの設定
        Shift_JIS = System.Text.Encoding.GetEncoding("shift_jis")
        intDataByte = Shift_JIS.GetByteCount(strdata)

        bytByteData = Shift_JIS.GetBytes(strdata)
        ' A cut that splits a double-byte character decodes with a replacement character at the
        ' end, so the full decoded text no longer starts with it.
        Fnc文字列 = Shift_JIS.GetString(bytByteData, 0, intI)
        If Not Shift_JIS.GetString(bytByteData).StartsWith(Fnc文字列, StringComparison.Ordinal) Then
            ' Dropping the last byte removes the half character, and the space restores the width;
            ' for example, 26 single-byte characters followed by a kanji, cut at 27, give those 26
            ' characters plus a space.
            Fnc文字列 = Shift_JIS.GetString(bytByteData, 0, intI - 1) & " "
        End If

    End Function

    ''' <summary>
    ''' Joins fields 0 to 7 of mstrdata with a comma after each, adds one more comma, and writes the
    ''' result back through ByRef into the mXml画面定義 field; any fields after index 7 are dropped.
    ''' </summary>
    Private Sub SubXML_1line_Head(ByRef strName As String)
        Dim strprint As String
        strprint = mstrdata(0) & ","
        strprint = strprint & mstrdata(1) & ","
        strprint = strprint & mstrdata(2) & ","
        strprint = strprint & mstrdata(3) & ","
        strprint = strprint & mstrdata(4) & ","
        strprint = strprint & mstrdata(5) & ","
        strprint = strprint & mstrdata(6) & ","
        strprint = strprint & mstrdata(7) & ","
        strName = strprint & ","
    End Sub

    ''' <summary>
    ''' Builds one item line for screen row intI: nine fields, each followed by a comma. Flag,
    ''' column and check come from the row's controls, and the other fields from the gudt項目Data item
    ''' named by the row's Tag. Numbers are zero-padded; for example, column text 7 becomes 007 and
    ''' a checked flag becomes 0001.
    ''' </summary>
    Private Sub SubXML_1line_Item(ByRef strName As String, ByVal intI As Integer)

        Dim strprint As String

        strprint = gudt項目Data(gtxtC(intI).Tag).strDummy & ","
        strprint = strprint & gudt項目Data(gtxtC(intI).Tag).strName & ","
        strprint = strprint & Format(gChkT(intI).Checked * -1, "0000") & ","
        strprint = strprint & Format(Val(gtxtC(intI).Text), "000") & ","
        strprint = strprint & Format(gchkM(intI).Checked * -1, "0000") & ","
        strprint = strprint & Format(gudt項目Data(gtxtC(intI).Tag).intNumeric, "0000") & ","
        strprint = strprint & Format(gudt項目Data(gtxtC(intI).Tag).intZero, "0000") & ","
        strprint = strprint & Format(gudt項目Data(gtxtC(intI).Tag).intByte, "0000") & ","
        strprint = strprint & Format(gudt項目Data(gtxtC(intI).Tag).intNull, "0") & ","

        strName = strprint

    End Sub

    ''' <summary>
    ''' Loads a definition in the same shape as saving: returns the result of Fnc定義_File_Read once a
    ''' name is accepted, and False with a panel message otherwise.
    ''' </summary>
    Private Function Fnc定義検索処理_Main() As Boolean

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

        With gobjCommDB

            '振替CSV取込定義書込み用パス設定
            .mstrCSV_Read_Path = gstrAPL_PATH & "\INI"

            '振替CSV取込定義読込みタイトル
            'Ver10対応　20170615
            .mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & "_定義読込み"

            ' For reading, only names that start with H0492MT_ and end in .XML, in any case, are
            ' accepted.
            .mstrCSV_Read_File_Name = "H0492MT_*.XML"
            .mstrCSV_Raed_Name = "H0492MT_*.XML"

            ' デフォルト無し
            .mstrCSV_Raed_File_DateTime = Nothing

            ' The dialog sits in the global gobjReadFD only while fnc定義_Read_File_Get runs,
            ' because that function reads it from there.
            gobjReadFD = New Windows.Forms.OpenFileDialog

            .mintCSV_Read_Status = fnc定義_Read_File_Get()

            gobjReadFD = Nothing


            Select Case .mintCSV_Read_Status

                Case 0
                    Fnc定義検索処理_Main = Fnc定義_File_Read(.mstrCSV_Read_File_Name)

                Case 1
                    ' メッセージ取得　%1を処理しますか？[はい・いいえ]（INFOMATION）
                    If gobjCommDB.FncGET_MSG(21, 21) = True Then
                        CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義検索処理_Main = False

                Case 2
                    ' メッセージ取得    %1が存在していません。[はい・いいえ]（ERROR）
                    If gobjCommDB.FncGET_MSG(22, 22) = True Then
                        CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義検索処理_Main = False

                Case 3
                    'ファイル名
                    CntFP.mcntFPstrMsg = "振替ＣＳＶ取込定義ファイル以外が、選択されました。"
                    CntFP.cntsubFP_Disp(5)
                    Fnc定義検索処理_Main = False

            End Select

        End With

    End Function

    ''' <summary>
    ''' Returns 0, 1 or 3 like the save side, but a name that doesn't match is rejected outright
    ''' rather than given a prefix. On success it stores the full path and the file's creation time.
    ''' </summary>
    Private Function fnc定義_Read_File_Get() As Integer

        Dim intP As Integer
        Dim strpath As String
        Dim strDD As String

        fnc定義_Read_File_Get = 0

        With gobjReadFD

            .Title = gobjCommDB.mstrCSV_Read_Title
            .InitialDirectory = gobjCommDB.mstrCSV_Read_Path
            ' The dialog refuses names of files that don't exist.
            .CheckFileExists = True
            .FilterIndex = 2
            If gobjCommDB.mstrCSV_Raed_Name = Nothing Then
                .Filter = "定義ファイル(H0492MT_*.xml)|H0492MT_*.Xml"
                .FileName = ""
            Else
                .Filter = "ファイル(" & gobjCommDB.mstrCSV_Raed_Name & ")|" & gobjCommDB.mstrCSV_Raed_Name 'Template.Xml"
                ' Pre-fills the name box with the pattern itself.
                .FileName = gobjCommDB.mstrCSV_Raed_Name 'Template
            End If

            .ShowReadOnly = True
            .ReadOnlyChecked = True
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strpath = System.IO.Path.GetFileNameWithoutExtension(.FileName)

                '固定指定がある時は、規定にあったファイル名か？

                If gobjCommDB.mstrCSV_Raed_Name = Nothing Then

                Else

                    intP = .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar)
                    strDD = .FileName.Substring(intP + 1)

                    If strDD.ToUpper Like gobjCommDB.mstrCSV_Raed_Name.ToUpper Then
                        gobjCommDB.mstrCSV_Read_File_Name = .FileName
                        gobjCommDB.mstrCSV_Raed_File_DateTime = System.IO.File.GetCreationTime(.FileName)
                    Else
                        MsgBox("振替ＣＳＶ取込定義ファイル以外 : " & strDD & " が選択されました。")
                        fnc定義_Read_File_Get = 3
                        Exit Function
                    End If

                End If

            Else
                '(ファイル指定エラー)キャンセル時は、処理中断
                fnc定義_Read_File_Get = 1
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns True both after a successful load and when the file doesn't exist, in which case
    ''' nothing changes. When reading fails, it shows message 90, closes the form and returns False.
    ''' </summary>
    Private Function Fnc定義_File_Read(ByVal strFile As String) As Boolean

        Fnc定義_File_Read = True

        mstrXml画面定義_File = strFile

        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Dim objReader As New System.IO.StreamReader _
            (mstrXml画面定義_File, Shift_JIS)

            Try
                mXml画面定義 = DirectCast _
                (serializer.Deserialize(objReader), FrmH0492MH_変更.XmlData)

                objReader.Close()

                ' The item table has to be filled from the loaded XML before sub定義_Disp reads it
                ' to redraw the rows.
                Call subXml_to_項目Data()
                Call sub定義_Disp()


            Catch objE As Exception

                If gobjCommDB.FncGET_MSG(90, 90) = True Then
                    MsgBox(gobjCommDB.mstrMsg_1)
                End If

                ' The reader is closed here as well, because an exception from Deserialize skips
                ' the Close above.
                objReader.Close()
                Me.Close()
                Fnc定義_File_Read = False

            End Try
        Else
            ' A missing file leaves the screen unchanged and keeps the result True.
            Exit Function
        End If


    End Function

End Class

End Namespace

' Copies rows of the import buffer gudtIDOTZ into the detail array gudtM and fills the shared key
' gudtKEY, then hands both to gudtIDOT for insertion. It also resets the import screen and removes
' old dated backup files. subIDOTZ_Set runs once per row, and the caller advances gintWriteLine
' between calls. FncIDOTZWrite then reads gudtM and gudtKEY as the last of those calls left them.
' sub画面初期化 fills the form from the global file paths and flags, and resets counters, function keys
' and the progress display.
Imports System.IO

Namespace H0492MH
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    ' 機能      : ファイルからのデータをＩＤＯＴＺへ書き込む
    Private Sub subIDOTZ_Set(ByVal intLine As Integer)


        ' Grows gudtM so index gintWriteLine exists while keeping earlier rows. This method never
        ' advances gintWriteLine, so the caller must, or the next row overwrites this slot.
        ReDim Preserve gudtM(gintWriteLine)
        With gudtIDOTZ(intLine)
            gudtM(gintWriteLine).intLine = .mintGYO
            gudtM(gintWriteLine).lngTANTO = .mlngTANTO
            gudtM(gintWriteLine).intSIIRE = .mintSIIRE
            gudtM(gintWriteLine).intMAKER = .mintMaker
            gudtM(gintWriteLine).intBUMON = .mintBUMON
            gudtM(gintWriteLine).intABUMON = .mintABUMON
            gudtM(gintWriteLine).lngJAN = .mlngJAN
            gudtM(gintWriteLine).intITAK = .mintITAK
            gudtM(gintWriteLine).intTAXKUBN = .mintTAXKUBN
            gudtM(gintWriteLine).decKOSU = .mdecKOSU
            gudtM(gintWriteLine).decDKIN = .mdecDKIN
            gudtM(gintWriteLine).decDKINS = .mdecDKINS
            gudtM(gintWriteLine).decUKIN = .mdecUKIN
            gudtM(gintWriteLine).decUKINS = .mdecUKINS
            gudtM(gintWriteLine).decDKEI = .mdecDKEI
            gudtM(gintWriteLine).decDKEIS = .mdecDKEIS
            gudtM(gintWriteLine).decUKEI = .mdecUKEI
            gudtM(gintWriteLine).decUKEIS = .mdecUKEIS

            gudtM(gintWriteLine).decDKEI = .mdecDKEI
            gudtM(gintWriteLine).decDKEIS = .mdecDKEIS

            gudtM(gintWriteLine).intFRKUBN = .mintFRKUBN
            ' Every row written here gets the fixed value 4 in intSKUBN, whatever the source row
            ' holds.
            gudtM(gintWriteLine).intSKUBN = 4
            gudtM(gintWriteLine).strMEMO = .mstrBIKOU

            gudtM(gintWriteLine).intZKOSIN = .mintZKOUSIN
            gudtM(gintWriteLine).intNDATE = .mintNDATE
            gudtM(gintWriteLine).strHINBAN = .mstrHINBAN
            gudtM(gintWriteLine).intCOLONO = .mintCOLONO
            gudtM(gintWriteLine).intSIZENO = .mintSIZENO
            gudtM(gintWriteLine).intKISETU = .mintKISETU
            gudtM(gintWriteLine).strCOLONAME = .mstrCOLOR
            gudtM(gintWriteLine).strSIZENAME = .mstrSSIZE
            ' Only rows with mintERR = 1 get the 99999999 marker; otherwise intERR keeps whatever
            ' the slot already held.
            If .mintERR = 1 Then
                gudtM(gintWriteLine).intERR = 99999999
            End If
            'キーのセット
            gudtKEY.intKAISYA = gintIni会社
            ' gudtKEY is a single shared key overwritten on each call, so FncIDOTZWrite uses the
            ' key values of the most recently set row.
            gudtKEY.intS_DATE = .mintSDATE
            gudtKEY.intTENPO = .mintTENPO
            gudtKEY.intATEN = .mintATEN
            gudtKEY.intKUBN = .mintKUBN
            gudtKEY.intDDATE = .mintDDATE
            gudtKEY.intDENP = .mintDENP
            gudtKEY.intNDATE = .mintNDATE

            ' Counts registered rows; it goes up once per call, whether or not the row carries the
            ' error flag.
            gintTouroku_Co = gintTouroku_Co + 1

        End With

        Return


    End Sub
    ' 機能      : ファイルからのデータをＩＤＯＴＺへ書き込む
    '
    ' 返り値    : True  － 成功
    '             False － 失敗
    Private Function FncIDOTZWrite() As Boolean
        Dim Ret As Boolean
        Dim strMSG As String
        Dim I As Integer

        Ret = True
        ' Highest index of gudtM, passed on as the row maximum: three rows (indexes 0 to 2) give
        ' 2.
        I = gudtM.Length - 1

        strMSG = ""

        ReDim gudtIDOT.mudtM(gudtM.Length)

        ' gudtIDOT receives the detail rows built by subIDOTZ_Set together with the key set by the
        ' last of those calls.
        gudtIDOT.mudtM = gudtM

        gudtIDOT.mintM_udt_Max = I
        gudtIDOT.mudtKey = gudtKEY


        ' The insert result alone decides the return value; the message text built afterwards does
        ' not affect it.
        Ret = gudtIDOT.FncIdotz_Insert_Syori

        ' Labels the key's processing date (digits grouped 4/2/2), store, kind and slip number
        ' into strMSG.
        strMSG = "処理日:" & Format(gudtKEY.intS_DATE, "0000/00/00") & ","
        strMSG = strMSG & "店舗:" & Format(gudtKEY.intTENPO, "#0") & ","
        strMSG = strMSG & "区分:" & Format(gudtKEY.intKUBN, "#0") & ","
        strMSG = strMSG & "伝票番号:" & Format(gudtKEY.intDENP, "#0") & ","

        Return Ret

    End Function

    ''' <summary>
    ''' 初期化
    ''' </summary>
    Public Sub sub画面初期化()

        ' Shows the file paths held in globals; nothing here chooses or checks them.
        txtRead_File.Text = gstrReadFile
        txtOK_File.Text = gstrOKFile
        txtNG_File.Text = gstrNGFile

        lblRead_Co.Text = ""
        OkCountLabel.Text = ""
        lblOKNG_Co.Text = ""
        NgCountLabel.Text = ""
        lblSyori_Co.Text = ""
        ErrorOnRadioButton.Checked = True

        ' An existing NG file means an earlier run left error rows, so the user is warned to check
        ' them.
        If File.Exists(gstrNGFile) = True Then
            lblERR_Memo.Text = "エラーデーターがあります。確認してください。"
        Else
            lblERR_Memo.Text = ""
        End If

        ' gint1LineFlag = 1 means the file starts with a kind line; the kind text is added only
        ' when gstr種別 is non-empty.
        If gint1LineFlag = 1 Then
            If gstr種別 = "" Then
                lbl種別.Text = "ファイル種別の行があります。"
            Else
                lbl種別.Text = "ファイル種別の行があります。種別は : " & gstr種別 & " :です。 "
            End If


        Else
            lbl種別.Text = "種別の行はありません。"
        End If

        If gint2LineFlag = 1 Then
            lblヘッド.Text = "ヘダーの行があります。"
        Else
            lblヘッド.Text = "ヘダーの行はありません。"
        End If

        lblTouroku_Co.Text = ""
        ' Resets the shared store-selection form to its free setting and clears all of its
        ' selections.
        gFrm店舗選択.mstr名称 = "対象店舗自由"
        gFrm店舗選択.subProc_Ｇ全解除()

        ' Fkey holds the enabled state of each function key by number; subFkey_Function applies
        ' them, so it must run after these assignments.
        Fkey(1) = True          '一覧
        Fkey(3) = True          '詳細
        Fkey(5) = False          '確定
        Fkey(6) = False         '取消
        Fkey(7) = False          '削除
        Fkey(8) = False          '新規
        Fkey(10) = True         '終了
        Fkey(9) = True          '戻る
        Fkey(11) = True         '項目戻
        Fkey(12) = False         '項目次
        Fkey(13) = True          '前頁
        Fkey(17) = True
        Fkey(21) = True

        subFkey_Function()

        With CntFP

            .mcntFPstrMsg = ""
            ' Clears the progress message and sets both progress-bar values to 0 between calls to
            ' cntsubFP_Disp with modes 5 and 6.
            .cntsubFP_Disp(5)
            .mcntFPintPbar(0) = 0
            .mcntFPintPbar(1) = 0
            .cntsubFP_Disp(6)

        End With

    End Sub

    ''' <summary>
    ''' Removes the backup files of earlier runs (name_yyyyMMdd.csv in the folder of entry 202) dated
    ''' more days before today than that entry's third field gives; 0 keeps them all.
    ''' </summary>
    Private Sub SubOK_FIle_Delete()
        Dim intDays As Integer = gudt項目Data(202).intFlag
        Dim dtmFile As Date

        ' Nothing is removed when the day count is 0 or the folder does not exist.
        If intDays = 0 OrElse Directory.Exists(gudt項目Data(202).strDummy) = False Then Exit Sub
        For Each strFile As String In Directory.GetFiles(gudt項目Data(202).strDummy, gudt項目Data(202).strName & "_*.csv")
            ' Parses the last eight characters of the name without its extension. Files whose tail
            ' is not a valid yyyyMMdd date are skipped, not deleted.
            If Date.TryParseExact(Strings.Right(Path.GetFileNameWithoutExtension(strFile), 8), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtmFile) Then
                ' The comparison is strict: with intDays = 7, a file dated exactly seven days ago
                ' equals the cutoff and stays, while one dated eight days ago is removed.
                If dtmFile < Today.AddDays(-intDays) Then File.Delete(strFile)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Plain container of string values, one per slip item plus title, header, file paths and
    ''' printer; it holds no logic of its own.
    ''' </summary>
    Public Structure XmlData

        Dim Xml名称 As String                    '名称
        Dim Xmlタイトル As String                '帳票のタイトル
        Dim Xml種別 As String
        Dim Xmlヘダー As String
        Dim Xml処理日付 As String
        Dim Xml店舗 As String
        Dim Xml移動店舗 As String
        Dim Xml区分 As String
        Dim Xml伝票日付 As String
        Dim Xml伝票番号 As String
        Dim Xml行番号 As String
        Dim Xml担当者 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml部門 As String
        Dim Xml移動部門 As String
        Dim Xml商品 As String
        Dim Xml委託 As String
        Dim Xml税区分 As String
        Dim Xml数量 As String
        Dim Xml原価 As String
        Dim Xml原価S As String
        Dim Xml売価 As String
        Dim Xml売価S As String
        Dim Xml原価合計 As String
        Dim Xml原価合計S As String
        Dim Xml売価合計 As String
        Dim Xml売価合計S As String
        Dim Xml振替区分 As String
        Dim Xml備考 As String
        Dim Xml入荷日付 As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xmlカラー名称 As String
        Dim Xmlサイズ名称 As String
        Dim Xml在庫更新 As String
        Dim Xml振替種別 As String
        Dim Xml読込ファイル As String
        Dim Xml正常ファイル As String
        Dim Xmlエラーファイル As String
        Dim Xml帳票ヘッダーA As String
        Dim Xmlプリンター As String

    End Structure


End Class
End Namespace

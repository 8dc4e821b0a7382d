' Supports a CSV import run: master lookups that check codes, product and department lookups that
' fill line fields and tax, grouping of lines into slips for writing, and post-processing that
' sorts each input line into an OK or NG result file and then deletes the input file. Fnc実行処理_Main
' walks gudtIDOTZ in line order, and FncWrite_Item_main decides per line whether the pending group
' is flushed through FncIDOTZWrite before SubData_New resets it and SubIDOTZ_Syori extends it.
' State is shared through globals such as gudtIDOTZ, gintWriteLine and the gintBack_ keys, so
' lines must be handled in order. The master tables need their key columns before the Fnc..._Check
' lookups run.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.IO.StreamReader
Imports Microsoft.VisualBasic
Imports System.Text

Namespace H0492MH
Partial Public Class CsvImportForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the MAKER and HINBAN key columns and the composite primary key before filling, so
    ''' FncHinban_Check can use Rows.Find; calling this twice on the same table would fail because
    ''' Columns.Add rejects a duplicate column name.
    ''' </summary>
    Private Sub SubDataTable_Hinban()
        Dim KEYS(1) As DataColumn
        KEYS(0) = gdtbHinban.Columns.Add("MAKER", GetType(Integer))
        KEYS(1) = gdtbHinban.Columns.Add("HINBAN", GetType(String))
        gdtbHinban.PrimaryKey = KEYS

        With gobjHinban
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbHinban)
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as SubDataTable_Hinban with a single Long key CD, matching the Long key
    ''' FncTanto_Check passes to Rows.Find.
    ''' </summary>
    Private Sub SubDataTable_Tanto()
        Dim KEYS(0) As DataColumn
        KEYS(0) = gdtbTanto.Columns.Add("CD", GetType(Long))
        gdtbTanto.PrimaryKey = KEYS
        With gobjTanto
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTanto)
        End With
    End Sub

    ''' <summary>
    ''' Builds a two-part key of Main and Sub so FncSName_Check can look up a pair of integers.
    ''' </summary>
    Private Sub SubDataTable_Sname()
        Dim KEYS(1) As DataColumn
        KEYS(0) = gdtbSname.Columns.Add("Main", GetType(Integer))
        KEYS(1) = gdtbSname.Columns.Add("Sub", GetType(Integer))
        gdtbSname.PrimaryKey = KEYS
        With gobjSname
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSname)
        End With
    End Sub

    ''' <summary>
    ''' Returns True for code 0, which is treated as not given, and otherwise only when gdtbTenpo
    ''' holds a row with that key; Rows.Find needs gdtbTenpo to have a one-column primary key.
    ''' </summary>
    Private Function FncTenpo_Check(ByVal intCD As Integer) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncTenpo_Check = True

        If intCD = 0 Then Exit Function

        KEYS(0) = intCD
        drwRtn = gdtbTenpo.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncTenpo_Check = False
        End If
    End Function

    ''' <summary>
    ''' Same rule as FncTenpo_Check against gdtbBumon: 0 passes, any other code must exist.
    ''' </summary>
    Private Function FncBumon_Check(ByVal intCD As Integer) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncBumon_Check = True

        If intCD = 0 Then Exit Function

        KEYS(0) = intCD
        drwRtn = gdtbBumon.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncBumon_Check = False
        End If
    End Function

    ''' <summary>
    ''' Same rule against gdtbMaker: 0 passes, any other code must exist.
    ''' </summary>
    Private Function FncMaker_Check(ByVal intCD As Integer) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncMaker_Check = True

        If intCD = 0 Then Exit Function

        KEYS(0) = intCD
        drwRtn = gdtbMaker.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncMaker_Check = False
        End If
    End Function

    ''' <summary>
    ''' Same rule against gdtbClass: 0 passes, any other code must exist.
    ''' </summary>
    Private Function FncClass_Check(ByVal intCD As Integer) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncClass_Check = True

        If intCD = 0 Then Exit Function

        KEYS(0) = intCD
        drwRtn = gdtbClass.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncClass_Check = False
        End If
    End Function

    ''' <summary>
    ''' Same rule against gdtbSiire: 0 passes, any other code must exist.
    ''' </summary>
    Private Function FncSiire_Check(ByVal intCD As Integer) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncSiire_Check = True

        If intCD = 0 Then Exit Function

        KEYS(0) = intCD
        drwRtn = gdtbSiire.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncSiire_Check = False
        End If
    End Function

    ''' <summary>
    ''' A blank or all-space part number passes without a lookup; otherwise the trimmed part number
    ''' is looked up together with the maker, so maker 0 is looked up like any other maker.
    ''' </summary>
    Private Function FncHinban_Check(ByVal intMaker As Integer, ByVal strHinban As String) As Boolean
        Dim KEYS(1) As Object
        Dim drwRtn As System.Data.DataRow
        FncHinban_Check = True

        If Trim(strHinban) = ("") Then Exit Function

        KEYS(0) = intMaker
        KEYS(1) = Trim(strHinban)
        drwRtn = gdtbHinban.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncHinban_Check = False
        End If
    End Function

    ''' <summary>
    ''' Same rule as the integer checks but with a Long code, matching the Long CD column of
    ''' gdtbTanto.
    ''' </summary>
    Private Function FncTanto_Check(ByVal lngCD As Long) As Boolean
        Dim KEYS(0) As Object
        Dim drwRtn As System.Data.DataRow
        FncTanto_Check = True

        If lngCD = 0 Then Exit Function

        KEYS(0) = lngCD
        drwRtn = gdtbTanto.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncTanto_Check = False
        End If
    End Function

    ''' <summary>
    ''' Only intSub decides the skip: a pair with Sub 0 passes whatever Main is, and any other pair
    ''' must exist as a Main and Sub key in gdtbSname.
    ''' </summary>
    Private Function FncSName_Check(ByVal intMain As Integer, ByVal intSub As Integer) As Boolean
        Dim KEYS(1) As Object
        Dim drwRtn As System.Data.DataRow
        FncSName_Check = True

        If intSub = 0 Then Exit Function

        KEYS(0) = intMain
        KEYS(1) = intSub
        drwRtn = gdtbSname.Rows.Find(KEYS)
        If drwRtn Is Nothing Then
            FncSName_Check = False
        End If
    End Function

    ''' <summary>
    ''' When the line's department is found, its mintTAXKUBN is replaced by the department's
    ''' mintSIRTAX in both branches, whether or not it was 9; when the lookup fails, the value read
    ''' from the CSV is kept.
    ''' </summary>
    Private Sub subBUMON_Data_GET(ByVal intline As Integer)
        Dim BUMON As Integer
        BUMON = gudtIDOTZ(intline).mintBUMON

        With gobjBumon
            .sub部門_Clear_All()
            .mudtBUMON(0).mintKAISYA = gintIni会社
            .mudtBUMON(0).mintCD = BUMON
            If .fnc部門_get() = True Then
                If gudtIDOTZ(intline).mintTAXKUBN = 9 Then
                    gudtIDOTZ(intline).mintTAXKUBN = .mudtBUMON(0).mintSIRTAX
                Else
                    gudtIDOTZ(intline).mintTAXKUBN = .mudtBUMON(0).mintSIRTAX
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Looks the product up by the line's store and JAN first, then again with store 0; for example
    ''' store 12 with no row of its own falls back to the store 0 row, and if neither exists the
    ''' line is left unchanged.
    ''' </summary>
    Private Sub subSyohn_Data_GET(ByVal intLine As Integer)
        Dim intTenpo As Integer
        Dim lngJAN As Long
        intTenpo = gudtIDOTZ(intLine).mintTENPO
        lngJAN = gudtIDOTZ(intLine).mlngJAN

        With gobjSyohn
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTenpo
            .mudtSYOHN(0).mlngCD = lngJAN
            If .fnc商品_get() = False Then
                .mudtSYOHN(0).mintTENPO = 0
                If .fnc商品_get() = False Then
                    'データ無し
                Else
                    Call subSyohn_Data_Set(intLine)
                End If
            Else
                Call subSyohn_Data_Set(intLine)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Relies on gobjSyohn.mudtSYOHN(0) still holding the row just found by subSyohn_Data_GET, so
    ''' it must only be called right after a successful fnc商品_get.
    ''' </summary>
    Private Sub subSyohn_Data_Set(ByVal intline As Integer)
        With gudtIDOTZ(intline)
            ' Only fields whose item flag is 0 are filled from the product master; any other flag
            ' keeps the CSV value. A nonzero gintKoteiSiire keeps the supplier as read unless item 13's
            ' flag is 0.
            If gintKoteiSiire = 0 Then
                If gudt項目Data(6).intFlag = 0 Then
                    .mintSIIRE = gobjSyohn.mudtSYOHN(0).mintSIIRE
                End If
            End If
            If gudt項目Data(12).intFlag = 0 Then
                .mlngTANTO = gobjSyohn.mudtSYOHN(0).mlngTANTO
            End If
            If gudt項目Data(13).intFlag = 0 Then
                .mintSIIRE = gobjSyohn.mudtSYOHN(0).mintSIIRE
            End If
            If gudt項目Data(14).intFlag = 0 Then
                .mintMaker = gobjSyohn.mudtSYOHN(0).mintMAKER
            End If
            If gudt項目Data(15).intFlag = 0 Then
                .mintBUMON = gobjSyohn.mudtSYOHN(0).mintBUMON
            End If
            If gudt項目Data(16).intFlag = 0 Then
                .mintBUMON = gobjSyohn.mudtSYOHN(0).mintBUMON
            End If
            If gudt項目Data(18).intFlag = 0 Then
                .mintITAK = gobjSyohn.mudtSYOHN(0).mintITAK
            End If
            If gudt項目Data(19).intFlag = 0 Then
                .mintTAXKUBN = gobjSyohn.mudtSYOHN(0).mintURITAX
            End If
            If gudt項目Data(41).intFlag = 0 Then
                .mstrHINBAN = gobjSyohn.mudtSYOHN(0).mstrHINBAN
            End If
            If gudt項目Data(42).intFlag = 0 Then
                .mintCOLONO = gobjSyohn.mudtSYOHN(0).mintCOLONO
            End If
            If gudt項目Data(43).intFlag = 0 Then
                .mintSIZENO = gobjSyohn.mudtSYOHN(0).mintSIZENO
            End If
            If gudt項目Data(44).intFlag = 0 Then
                .mintKISETU = gobjSyohn.mudtSYOHN(0).mintKISETU
            End If
            If gudt項目Data(55).intFlag = 0 Then
                .mstrCOLOR = gobjSyohn.mudtSYOHN(0).mstrCOLOR
            End If
            If gudt項目Data(56).intFlag = 0 Then
                .mstrSSIZE = gobjSyohn.mudtSYOHN(0).mstrSSIZE
            End If
        End With
    End Sub
    ''' <summary>
    ''' Zero counts as no date and passes; any other value is written as digits with slashes and
    ''' tested by IsDate, so 12345678 becomes 1234/56/78 and fails because 56 is no month.
    ''' </summary>
    Private Function FncDate_check(ByVal intdate As Integer) As Boolean
        FncDate_check = True
        If intdate = 0 Then
            Exit Function
        End If

        If IsDate(Format(intdate, "0000/00/00")) = True Then
        Else
            FncDate_check = False
        End If

    End Function

    ''' <summary>
    ''' Looks up the department to get its tax number, falling back to 1 when the department is not
    ''' found; a tax kubun of 9 is replaced by the department's mintSIRTAX only when the department
    ''' exists, then the amount goes to FncTaxSyori with blnTAX passed on as the inside-tax flag.
    ''' </summary>
    Private Function FncTAX_Comp(ByVal decSou As Decimal, ByVal blnTAX As Boolean, ByVal intBUMON As Integer, ByVal intTAXKUBN As Integer, ByVal intDATE As Integer) As Decimal
        Dim intTaxNo As Integer
        FncTAX_Comp = 0
        gobj共通TAX.mintInKeta() = 2 'H29/07/24

        With gobjBumon
            .sub部門_Clear_All()
            .mudtBUMON(0).mintKAISYA = gintIni会社
            .mudtBUMON(0).mintCD = intBUMON
            If .fnc部門_get() = True Then
                intTaxNo = .mudtBUMON(0).mintTAXNO
                If intTAXKUBN = 9 Then
                    intTAXKUBN = .mudtBUMON(0).mintSIRTAX
                End If
            Else
                intTaxNo = 1
            End If
        End With

        If blnTAX = True Then '内税
            FncTAX_Comp = FncTaxSyori(intDATE, intTaxNo, intTAXKUBN, mintHasu, True, decSou)
        Else
            FncTAX_Comp = FncTaxSyori(intDATE, intTaxNo, intTAXKUBN, mintHasu, False, decSou)
        End If
    End Function

    ''' <summary>
    ''' Returns the input amount unchanged when the kubun is 2 or when fncTAXMF_Check fails for the
    ''' tax number; otherwise it picks a rate by date and lets gobj共通TAX convert the amount with the
    ''' rounding mode intHasu.
    ''' </summary>
    Private Function FncTaxSyori(ByVal intDate As Integer, ByVal intTaxNo As Integer, _
                                 ByVal intTaxKubn As Integer, ByVal intHasu As Integer, _
                                 ByVal blnIN As Boolean, ByVal decSouData As Decimal) As Decimal
        Dim decTAX As Decimal
        Dim decTmpData As Decimal
        FncTaxSyori = decSouData
        If intTaxKubn = 2 Then Exit Function    '外税無し

        With gobjTaxMF
            .mintKAISYA = gintIni会社
            .mintCD = intTaxNo
            If .fncTAXMF_Check() = True Then
                ' A zero switch date, or one later than the slip date, keeps the first rate; a
                ' slip date on or after mintZDATE takes the second rate.
                If (.mintZDATE = 0) Or (.mintZDATE > intDate) Then   'シーク
                    decTAX = .mdecRITU1                                     '１ページ目
                Else
                    decTAX = .mdecRITU2                                     '２ページ目
                End If

                If blnIN = True Then    '１が内税    '外税額の計算
                    With gobj共通TAX
                        .mdecTAXOutData = decSouData
                        .mintInType = intHasu '0:四捨五入 1:切り捨て 2:切り上げ
                        .mintTAX = decTAX
                        .subTAXIN()
                        decTmpData = .mdecTAXInData() '内税額
                    End With
                Else
                    With gobj共通TAX
                        .mdecTAXInData = decSouData
                        .mintInType = intHasu
                        .mintTAX = decTAX
                        .subTAXOut()
                        decTmpData = .mdecTAXOutData '外税額
                    End With
                End If
                FncTaxSyori = decTmpData
            End If

        End With

    End Function

    ''' <summary>
    ''' Selects the whole text of the clicked box; the sender must be a TextBox, or the cast throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub subTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Debug.Print(Now & Space(1) & "subTextBox_MouseClick:" & CType(sender, System.Windows.Forms.TextBox).Name)
        CType(sender, System.Windows.Forms.TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' The three streams are closed before post-processing, so the input file is not held open
    ''' through Fs_READ when Fnc実行後処理_Go reopens it and it is then deleted.
    ''' </summary>
    Private Function Fnc実行後処理() As Boolean
        Fnc実行後処理 = True

        If gblnRead_File_Lock = True Then
            Fs_READ.Close()
            gblnRead_File_Lock = False
        End If

        If gblnOK_File_Lock = True Then
            Fs_OK.Close()
            gblnOK_File_Lock = False
        End If

        If gblnNG_File_Lock = True Then
            Fs_NG.Close()
            gblnNG_File_Lock = False
        End If

        ' Fnc実行後処理_Go sets its result to True and never changes it, so the input file is deleted
        ' whenever that pass ends without an exception.
        If Fnc実行後処理_Go() = True Then
            Dim cFile As System.IO.FileInfo
            cFile = New System.IO.FileInfo(gstrReadFile)
            cFile.Delete()
        Else
            Fnc実行後処理 = False
        End If

    End Function

    ''' <summary>
    ''' Rereads the input file line by line and writes each data line, prefixed with a status label
    ''' and its line number, to the OK file or the NG file, matching line n to gudtIDOTZ(n).
    ''' </summary>
    Private Function Fnc実行後処理_Go() As Boolean
        Fnc実行後処理_Go = True

        Dim Fs_READ As StreamReader
        Dim strRead_WK As String
        Dim intWriteLine As Integer
        intWriteLine = 0

        Fs_READ = New StreamReader(gstrReadFile, System.Text.Encoding.Default)

        'CntFP情報表示（後処理中）
        CntFP.mcntFPstrMsg = "後処理中です。"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        CntFP.mcntFPintPbar(0) = Trim(lblRead_Co.Text)
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.Refresh()

        ' Header lines are skipped by starting the counter below zero: with both header flags set
        ' the first two lines read get -1 and 0 and are skipped, so the third line read gets 1 and
        ' is matched to gudtIDOTZ(1).
        If gint1LineFlag > 0 And gint2LineFlag > 0 Then     '20170628
            intWriteLine = -2
        ElseIf gint1LineFlag > 0 Or gint2LineFlag > 0 Then
            intWriteLine = -1
        End If

        Do Until Fs_READ.Peek = -1 '最終行になるまでループする

            strRead_WK = Fs_READ.ReadLine()
            intWriteLine = intWriteLine + 1

            If intWriteLine > 0 Then

                ' An OK line also carries the stored processing date and time; a time of 93005 is
                ' written as 00093005 by the eight-digit format.
                If gudtIDOTZ(intWriteLine).mintERR = 0 Then

                    ' かわりファイル出力
                    gobjCommDB.mstrCSV_Write_File_Name = gstrOKFile

                    strRead_WK = "正常," & Format(intWriteLine, "#0") & "," & Format(gudtIDOTZ(intWriteLine).mintSyoriDate, "00000000") & "," & Format(gudtIDOTZ(intWriteLine).mintSyoriTime, "00000000") & "," & strRead_WK
                    gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strRead_WK)

                Else

                    ' かわりファイル出力
                    gobjCommDB.mstrCSV_Write_File_Name = gstrNGFile

                    ' Commas are removed from the error text so the added field does not shift the
                    ' CSV columns that follow it.
                    If gudtIDOTZ(intWriteLine).mintERR = 9 Then
                        strRead_WK = "未処理エラー," & Format(intWriteLine, "#0") & "," & Replace(gudtIDOTZ(intWriteLine).mstrErr, ",", "") & "," & strRead_WK
                    Else
                        strRead_WK = "処理エラー," & Format(intWriteLine, "#0") & "," & Replace(gudtIDOTZ(intWriteLine).mstrErr, ",", "") & "," & strRead_WK
                    End If

                    gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strRead_WK)

                End If

                'CntFP情報表示（後処理中）
                CntFP.mcntFPintPbar(1) = intWriteLine
                CntFP.cntsubFP_Disp(6)

            End If

        Loop

        ' ﾘｰﾄﾞファイルを閉じる
        Fs_READ.Close()
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

    End Function


    ''' <summary>
    ''' Fills in the title, folder, default file name and .PDF filter for gobjCommDB's save step,
    ''' with full-width and half-width spaces stripped from gHeaderTitle, then shows the message
    ''' that matches the status and returns that status to the caller.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer
        Dim strCSV_WFile As String
        Dim intCSV_W_St As Integer

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"      'ﾀｲﾄﾙ
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"      '初期ﾌｧｲﾙ名
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()
        strCSV_WFile = gobjCommDB.mstrCSV_Write_File_Name
        intCSV_W_St = gobjCommDB.mintCSV_Write_Status


        ' Status 0, 1 and 2 each map to their own message number (29, 21, 22) and any other status
        ' to message 20; the message text is only replaced when FncGET_MSG succeeds.
        If intCSV_W_St = 0 Then
            If gobjCommDB.FncGET_MSG(29, 29) = True Then                        '処理を中止しました
                CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If

            CntFP.cntsubFP_Disp(5)
        ElseIf intCSV_W_St = 1 Then                                         '無し
            If gobjCommDB.FncGET_MSG(21, 21) = True Then
                CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP.cntsubFP_Disp(5)

        ElseIf intCSV_W_St = 2 Then                                         '無し
            If gobjCommDB.FncGET_MSG(22, 22) = True Then
                CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP.cntsubFP_Disp(5)

        Else                                                                '正常終了
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP.cntsubFP_Disp(5)
        End If

        subPDFFile_Out = intCSV_W_St

    End Function

    ''' <summary>
    ''' Only forwards the result of Fnc実行処理_Main, so the first assignment has no effect on the value
    ''' returned.
    ''' </summary>
    Private Function Fnc実行処理() As Boolean
        Fnc実行処理 = True
        Fnc実行処理 = Fnc実行処理_Main()
    End Function

    Private Function Fnc実行処理_Main() As Boolean
        Fnc実行処理_Main = True

        Dim intRtn As Integer
        Dim lngMaxCnt As Integer
        Dim intWork As Integer

        ' The loop bound is the count shown in lblRead_Co, and gudtIDOTZ must hold an entry for
        ' every index from 1 to that count.
        lngMaxCnt = lblRead_Co.Text
        gintWrite_Co = 0
        gintTouroku_Co = 0

        gobjCommDB.psbログ出力("実行処理開始しました。")

        CntFP.mcntFPstrMsg = "実行処理中です。"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        CntFP.mcntFPintPbar(0) = lngMaxCnt
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)

        ' These header fields are set once per run, before any group is written.
        gudtIDOT.mintKaisya = gintIni会社
        gudtIDOT.mlngTANTO = CntHP.mcntHP_NAME(8)
        gudtIDOT.mstrPGMID = gstrPGMID
        gudtIDOT.mintTNMTNO = gintIni端末

        Call SubData_New()

        For intWork = 1 To lngMaxCnt
            ' Lines with an error value of 9 or more are skipped here; they later go to the NG
            ' file with the unprocessed label, while lower values are still written.
            If gudtIDOTZ(intWork).mintERR < 9 Then
                intRtn = FncWrite_Item_main(intWork)
                ' The first failed write stops the loop, so later lines keep no processing date
                ' and time.
                If intRtn = True Then
                    gudtIDOTZ(intWork).mintSyoriDate = Format(Now, "yyyyMMdd")
                    gudtIDOTZ(intWork).mintSyoriTime = Format(Now, "HHmmss")
                Else
                    Fnc実行処理_Main = False
                    Exit For
                End If
            End If
            ' The counters are redrawn only when they are a multiple of 100, which includes 0; the
            ' exact totals are written after the loop.
            If gintWrite_Co Mod 100 = 0 Then
                lblSyori_Co.Text = Format(gintWrite_Co, "#,##0")
                lblSyori_Co.Refresh()
            End If

            If gintTouroku_Co Mod 100 = 0 Then
                lblTouroku_Co.Text = Format(gintTouroku_Co, "#,##0")
                lblTouroku_Co.Refresh()
            End If

            CntFP.mcntFPintPbar(1) = intWork
            CntFP.cntsubFP_Disp(6)

        Next

        ' This writes the last group, which never meets a slip change or the size limit inside the
        ' loop, unless a write in the loop failed.
        If gintWriteLine > 0 And Fnc実行処理_Main = True Then
            Fnc実行処理_Main = FncIDOTZWrite()
            Call SubData_New()

        End If

        lblSyori_Co.Text = Format(gintWrite_Co, "#,##0")
        lblTouroku_Co.Text = Format(gintTouroku_Co, "#,##0")

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ' Post-processing, which writes the result files and deletes the input file, runs only
        ' when every write succeeded.
        If Fnc実行処理_Main = True Then
            Fnc実行処理_Main = Fnc実行後処理()
        End If

        If Fnc実行処理_Main = True Then
            ' In auto-run mode no message box is shown; the Shown handler logs the end and closes
            ' the form, whose closing releases gobjCommDB.
            If gblnAutoRun <> True Then                'ADD 2021/12/01
                MsgBox("実行処理を終了しました。")                              'H13/07/12
                gobjCommDB.psbログ出力("実行処理を終了しました。")
            Else
                gobjCommDB.psbログ出力("実行処理を終了しました。")
            End If

        Else
            If gblnAutoRun = False Then
                MsgBox("実行中にエラーが発生しました。")                              'H13/07/12
                gobjCommDB.psbログ出力("実行中にエラーが発生しました。")
            Else
                gobjCommDB.psbログ出力("実行中にエラーが発生しました。")
            End If
        End If

        ' Clears function key 12 before subFkey_Function applies the key settings after the run.
        Fkey(12) = False
        Call subFkey_Function()

    End Function

    ''' <summary>
    ''' Copies the line's slip keys into globals, then either appends the line to the pending group
    ''' or first flushes that group through FncIDOTZWrite and starts a new one with this line.
    ''' </summary>
    Private Function FncWrite_Item_main(ByVal intLine As Integer) As Boolean
        FncWrite_Item_main = True

        'ｷｰ項目の取得
        With gudtIDOTZ(intLine)
            gintGYO = .mintGYO
            gintData_SDATE = .mintSDATE            'データ伝票日付

            gintData_TENPO = .mintTENPO               '伝票に対しての店舗
            gintData_KUBN = .mintKUBN                      '伝票に対しての区分
            gintData_DENP = .mintDENP                      '伝票に対しての伝票番号

        End With

        ' A group is flushed when it already holds gintIDODENGYO lines; for example with
        ' gintIDODENGYO 3 and gintWriteLine 3, the test 3 > 2 flushes before the fourth line is
        ' added.
        If gintWriteLine > (gintIDODENGYO - 1) Then                           'IDOTのMAXｾｯﾄｲﾝｸﾞﾙｰﾌﾟの取得 20140416
            FncWrite_Item_main = FncIDOTZWrite()
            Call SubData_New()
            Call SubIDOTZ_Syori(intLine)
        Else

            If intLine > 1 Then '2行目以降なら

                ' Any change in slip date, store, kubun or slip number ends the group; skipped
                ' error lines do not update the gintBack_ keys, so the comparison is with the last
                ' line that was processed.
                If Not (gintData_SDATE = gintBack_SDATE) Or _
                   Not (gintData_TENPO = gintBack_TENPO) Or _
                   Not (gintData_KUBN = gintBack_KUBN) Or _
                   Not (gintData_DENP = gintBack_DENP) _
                  Then
                    ' When the write fails the current line is still added to the new group, but
                    ' False makes Fnc実行処理_Main stop and skip the final write.
                    FncWrite_Item_main = FncIDOTZWrite()
                    Call SubData_New()
                    Call SubIDOTZ_Syori(intLine)
                Else
                    Call SubIDOTZ_Syori(intLine)
                End If
            Else                '１行目なら
                Call SubIDOTZ_Syori(intLine)
            End If
        End If

    End Function

    ''' <summary>
    ''' Resets the pending group: the line count goes to 0, gudtM becomes an empty array, and the
    ''' key is cleared except for the company.
    ''' </summary>
    Private Sub SubData_New()                                               'ADD START 20140416

        gintWriteLine = 0                                           '出力行数

        ReDim gudtM(-1)
        gudtKEY.intKAISYA = gintIni会社
        gudtKEY.intS_DATE = 0                             '伝票日付

        gudtKEY.intTENPO = 0                                    '伝票に対しての店舗
        gudtKEY.intDENP = 0                                     '伝票に対しての伝票番号
        gudtKEY.intSEQ = 0                                      'SEQ 
        gudtKEY.intKUBN = 0                                     '伝票に対しての区分

    End Sub                                                                 'ADD  E N D 20140416

    ''' <summary>
    ''' gintWriteLine is incremented before subIDOTZ_Set is called, so during that call it already
    ''' counts the current line; the stored keys are what the next line is compared with.
    ''' </summary>
    Private Sub SubIDOTZ_Syori(ByVal intLine As Integer)                            'UP 20140410
        gintWriteLine = gintWriteLine + 1
        Call subIDOTZ_Set(intLine)
        gintBack_SDATE = gintData_SDATE             'データ伝票日付

        gintBack_TENPO = gintData_TENPO             '店舗コード
        gintBack_KUBN = gintData_KUBN               '区分コード
        gintBack_DENP = gintData_DENP               '伝票番号

    End Sub

End Class
End Namespace

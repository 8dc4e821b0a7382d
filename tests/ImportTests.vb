''' <summary>
''' Drives the import screen from file choice through reading (F10) and execution (F12). It checks
''' the counts on screen, the rows held in gudtIDOTZ, the IDOTZ table, and the backup, error and log
''' files. Each test prepares a fresh folder, sometimes with SQL or definition edits, writes its
''' input with Row, then queues key presses and dialog answers on a Drive before Run plays them. In
''' every test, reading comes before execution. gudtIDOTZ is read from index 1, so its first data
''' row is entry 1.
''' </summary>
Public Class ImportTests
    ''' <summary>A row of the default definition's eleven columns.</summary>
    Private Shared Function Row(ByVal intDenp As Integer, Optional ByVal strKosu As String = "3", Optional ByVal strTenpo As String = "1",
                                Optional ByVal strDate As String = "20261215", Optional ByVal strJAN As String = "4901234567894",
                                Optional ByVal strKubn As String = "11") As String
        ' strDate fills both the process date (column 1) and the slip date (column 5), so a bad
        ' date flags both fields. The fixed 1000 and 2000 sit in columns 9 and 10.
        Return String.Join(",", strDate, strTenpo, "2", strKubn, strDate, intDenp, strJAN, strKosu, "1000", "2000", "1")
    End Function

    <Fact>
    Public Sub SearchTakesTheChosenCsvAndRefusesAnotherName()
        Dim strDir As String = Drive.Prepare()
        Dim strCsv As String = Path.Combine(strDir, "OTHER.CSV")
        Dim strShown As String = Nothing
        Dim strCount As String = Nothing
        File.WriteAllLines(strCsv, {Drive.Head, Row(1001)})
        Dim d As New Drive
        ' The first F11 is answered with a .txt name and the refusal message is closed. The second
        ' F11 picks a CSV that is not named FURIKAE.CSV, and F10 then reads that chosen file,
        ' giving an OK count of 1.
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.F11)).AnswerFile(Path.Combine(strDir, "x.txt")).Answer() _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.F11)).AnswerFile(strCsv) _
         .OnMain(Sub(frm)
                     strShown = frm.txtRead_File.Text
                     Drive.Press(frm, Keys.F10)
                     strCount = frm.OkCountLabel.Text
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal({"対象外のファイル : x.txt が選択されました。"}, d.Messages)
        Assert.Equal(strCsv, strShown)
        Assert.Equal("1", strCount)
    End Sub

    <Fact>
    Public Sub ReadAndExecuteRegistersSlipsAndWritesBackupAndErrorFiles()
        Dim strDir As String = Drive.Prepare()
        Dim strRead As String = Path.Combine(strDir, "READ", "FURIKAE.CSV")
        Dim strCounts As String = Nothing
        ' The last row is too short for the slip date, so the lock-period check leaves it to the row checks.
        File.WriteAllLines(strRead, {Drive.Head, Row(1001, "3"), Row(1001, "2"), Row(1002, "2", "9"), "20261215,1,2,11"})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     ' The labels hold rows read, OK rows, kind-1 errors and kind-9 errors. Of the
                     ' 4 rows, both 1001 rows pass, while the store-9 row and the four-field row
                     ' fail as kind 9, giving 4/2/0/2. After F12, the label for registered rows
                     ' reads 2.
                     strCounts = frm.lblRead_Co.Text & "/" & frm.OkCountLabel.Text & "/" & frm.lblOKNG_Co.Text & "/" & frm.NgCountLabel.Text
                     Drive.Press(frm, Keys.F12)
                 End Sub).Answer() _
         .OnMain(Sub(frm)
                     strCounts &= "/" & frm.lblTouroku_Co.Text
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal("4/2/0/2/2", strCounts)
        Assert.Equal({"実行処理を終了しました。"}, d.Messages)
        Assert.False(File.Exists(strRead))
        ' Both rows share SEQ 1 as one slip. The sale totals are the count times 2000 (3 gives
        ' 6000, 2 gives 4000), and each tax-included value here is 1.1 times its base.
        Assert.Equal({"1,1001,3,1000,1100,6000,6600,0", "1,1001,2,1000,1100,4000,4400,0"},
                     Drive.Query("SELECT SEQ, DENP, KOSU, DKIN, DKINS, UKEI, UKEIS, ERR FROM IDOTZ ORDER BY rowid"))
        Dim strOK() As String = File.ReadAllLines(Path.Combine(strDir, "OK", "OK_振替File_" & Format(Today, "yyyyMMdd") & ".csv"))
        Assert.Equal(2, strOK.Length)
        Assert.StartsWith("正常,2," & Format(Today, "yyyyMMdd") & ",", strOK(1))
        Assert.EndsWith("," & Row(1001, "2"), strOK(1))
        ' Error rows go to the undated error file as label, line number, fault text and the raw
        ' row. The short row shows 全体長(4), which is its field count.
        Assert.Equal({"未処理エラー,3,移動元店舗(9)," & Row(1002, "2", "9"), "未処理エラー,4,全体長(4),20261215,1,2,11"},
                     File.ReadAllLines(Path.Combine(strDir, "NG", "NG_振替File.csv")))
    End Sub

    <Fact>
    Public Sub AFailedSlipWriteEndsTheRunInErrorAndKeepsTheInputFile()
        ' The trigger aborts only the insert of slip 1002. Slip 1001 is therefore already stored
        ' when the run fails, 1003 is never written, and the input file is not removed.
        Dim strDir As String = Drive.Prepare("CREATE TRIGGER REFUSE BEFORE INSERT ON IDOTZ WHEN NEW.DENP = 1002 BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Dim strRead As String = Path.Combine(strDir, "READ", "FURIKAE.CSV")
        File.WriteAllLines(strRead, {Drive.Head, Row(1001), Row(1002), Row(1003)})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     Drive.Press(frm, Keys.F12)
                 End Sub).Answer().OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.Equal({"実行中にエラーが発生しました。"}, d.Messages)
        Assert.True(File.Exists(strRead))
        Assert.Equal({"1001"}, Drive.Query("SELECT DENP FROM IDOTZ"))
    End Sub

    <Fact>
    Public Sub AutoRunReadsExecutesLogsAndCloses()
        Dim strDir As String = Drive.Prepare()
        Dim strRead As String = Path.Combine(strDir, "READ", "FURIKAE.CSV")
        Dim strLog As String = Path.Combine(Drive.Bin, "LOG", "LOG_" & Format(Today, "yyyyMMdd") & ".txt")
        File.Delete(strLog)
        File.WriteAllLines(strRead, {Drive.Head, Row(1001)})
        Dim d As New Drive
        ' Run with the argument 1 queues no steps: the window reads, executes, writes the log and
        ' closes by itself.
        d.Run("1")
        Assert.False(File.Exists(strRead))
        Assert.Single(Drive.Query("SELECT * FROM IDOTZ"))
        ' Substring(20) drops the first 20 characters of each log line, leaving the messages. The
        ' log was deleted first, so only this run's lines are compared.
        Assert.Equal({"自動実行開始しました。", "読込処理開始しました。", "読込処理正常件数 ,1件", "読込処理処理エラー件数 ,0件",
                      "読込処理未処理エラー件数 ,0件", "実行処理開始しました。", "実行処理を終了しました。", "自動実行終了しました。"},
                     File.ReadAllLines(strLog).Select(Function(s) s.Substring(20)))
    End Sub

    <Fact>
    Public Sub ReadRefusesAMissingFileRowsOutsideTheLockPeriodAndAnotherKind()
        Dim strDir As String = Drive.Prepare()
        Dim strRead As String = Path.Combine(strDir, "READ", "FURIKAE.CSV")
        Dim strCount As String = Nothing
        ' After this edit, the first line of each file below decides the kind: 移動データ goes on to
        ' the period check, while 別データ gives the wrong-kind message.
        Drive.EditDefinition("移動データ,0000", "移動データ,0001")
        Dim d As New Drive
        ' This first F10 comes before any file is written, so it ends with the no-target message.
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.F10)).Answer() _
         .OnMain(Sub(frm)
                     ' Slip 1002, dated 20261130, lies outside the lock period. Although slip 1001
                     ' is valid, the whole file is refused and the OK count stays 0.
                     File.WriteAllLines(strRead, {"移動データ", Drive.Head, Row(1001), Row(1002, strDate:="20261130")})
                     Drive.Press(frm, Keys.F10)
                 End Sub).Answer() _
         .OnMain(Sub(frm)
                     File.WriteAllLines(strRead, {"別データ", Drive.Head, Row(1001)})
                     Drive.Press(frm, Keys.F10)
                 End Sub).Answer() _
         .OnMain(Sub(frm)
                     strCount = frm.OkCountLabel.Text
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal("処理対象はありませんでした。", d.Messages(0))
        Assert.StartsWith("仕入ロック日 ", d.Messages(1))
        Assert.EndsWith(" ～ 2026/12/31 以外のデータが含まれています。取り込みできません。", d.Messages(1))
        Assert.Equal("ファイルの種別が違います。", d.Messages(2))
        Assert.Equal("0", strCount)
    End Sub

    <Fact>
    Public Sub RowChecksMarkEachFaultWithItsItemAndKind()
        Dim strDir As String = Drive.Prepare("UPDATE SNAME SET VALUE1 = 1, VALUE2 = 1 WHERE Main = 999 AND Sub = 179")
        Dim strCounts As String = Nothing
        Dim lstErr As List(Of String) = Nothing
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {Drive.Head,
            "20261215,1,2,11,20261215,1001", Row(1002, "abc"), Row(1003, "0"), Row(1004, strTenpo:="123456"),
            Row(1005, strDate:=""), Row(1006, strTenpo:="9"), Row(1007, strKubn:="13"), Row(1008, strJAN:="4901234567890"),
            Row(1009, strJAN:="4900000000009"), Row(1010, strDate:="20261232"), Row(1011)})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     strCounts = frm.OkCountLabel.Text & "/" & frm.lblOKNG_Co.Text & "/" & frm.NgCountLabel.Text
                     lstErr = gudtIDOTZ.Skip(1).Select(Function(r) r.mintERR & r.mstrErr).ToList()
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        ' Each entry is the kind followed by the faults. Kind 9 marks the six-field row, store 9
        ' and kind 13; kind 1 marks the other faults; 0 marks the good last row. The empty and
        ' 20261232 dates flag both date fields because Row puts strDate in both. Counting gives 1
        ' OK row, 7 of kind 1 and 3 of kind 9, hence 1/7/3.
        Assert.Equal({"9,全体長(6)", "1,数量(N)", "1,数量(Z)", "1,移動元店舗(B)", "1,処理日付(Nu),伝票日付(Nu)", "9,移動元店舗(9)",
                      "9,移動区分(C)", "1,商品(4901234567890)", "1,商品(4900000000009)", "1,処理日付(DATE),伝票日付(DATE)", "0"}, lstErr)
        Assert.Equal("1/7/3", strCounts)
    End Sub

    <Fact>
    Public Sub PricesComeFromTheProductAndTaxMastersRoundedByTheSystemMaster()
        Dim strDir As String = Drive.Prepare("UPDATE SYSTM SET HASU = 1", "UPDATE TAXMF SET ZDATE = 20270101")
        Dim objRow As udtIDOTZ = Nothing
        Dim objNoTax As udtIDOTZ = Nothing
        Drive.EditDefinition("原価税抜,0001", "原価税抜,0000")
        ' These edits read the tax-included cost from column 9, the maker from column 12 and the
        ' tax division from column 13. The sale price is not read from the file: column 10 holds
        ' 5, yet the sale price comes out as 2000.
        Drive.EditDefinition("原価税込,0000,000", "原価税込,0001,009")
        Drive.EditDefinition("売価税抜,0001", "売価税抜,0000")
        Drive.EditDefinition("メーカー,0000,000", "メーカー,0001,012")
        Drive.EditDefinition("税区分,0000,000", "税区分,0001,013")
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {Drive.Head, "20261215,1,2,11,20261215,1001,4901234567894,2,1079.99,5,1,200,1",
                                                                         "20261215,1,2,11,20261215,1001,4901234567894,2,1079.99,5,1,200,2"})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     objRow = gudtIDOTZ(1)
                     objNoTax = gudtIDOTZ(2)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        ' The tax-included cost 1079.99 is reduced to 999.99 without tax. Each total is the count
        ' of 2 times its unit value, for example 999.99 × 2 = 1999.98 and 1079.99 × 2 = 2159.98.
        Assert.Equal({999.99D, 1079.99D, 1999.98D, 2159.98D}, {objRow.mdecDKIN, objRow.mdecDKINS, objRow.mdecDKEI, objRow.mdecDKEIS})
        Assert.Equal({2000D, 2200D, 4000D, 4400D}, {objRow.mdecUKIN, objRow.mdecUKINS, objRow.mdecUKEI, objRow.mdecUKEIS})
        ' The maker read from the file stays; the supplier comes from the product.
        Assert.Equal({200, 100}, {objRow.mintMaker, objRow.mintSIIRE})
        ' Tax division 2 takes no tax.
        Assert.Equal({1079.99D, 1079.99D}, {objNoTax.mdecDKIN, objNoTax.mdecDKINS})
    End Sub

    <Fact>
    Public Sub ACountOfZeroBesideATotalFromTheFileKeepsTheMasterPrice()
        Dim strDir As String = Drive.Prepare()
        Dim objRow As udtIDOTZ = Nothing
        Drive.EditDefinition("数量,0001,008,00000,001,0001", "数量,0001,008,00000,001,0000")
        ' These edits stop reading the unit cost from column 9 and read the cost total without tax
        ' from column 12, where Row's line is extended with 500.
        Drive.EditDefinition("原価税抜,0001,009", "原価税抜,0000,000")
        Drive.EditDefinition("原価合計税抜,0000,000,00001", "原価合計税抜,0001,012,00000")
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {Drive.Head, Row(1001, "0") & ",500"})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     objRow = gudtIDOTZ(1)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        ' With a count of 0 the row stays kind 0, unlike the 数量(Z) fault in the row-check test.
        ' The unit cost stays 1000 instead of being derived from the total, and the total 500 is
        ' kept from the file.
        Assert.Equal({0D, 1000D, 500D}, {objRow.mintERR, objRow.mdecDKIN, objRow.mdecDKEI})
    End Sub

    <Fact>
    Public Sub SlipsAreWrittenPerDateStoreKindAndNumberWithinTheLineLimit()
        Dim strDir As String = Drive.Prepare("UPDATE SYSTM SET IDDENGYO = 2")
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {Drive.Head, Row(1001), Row(1001), Row(1001), Row(1002), Row(1001, strTenpo:="2")})
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     Drive.Press(frm, Keys.F10)
                     Drive.Press(frm, Keys.F12)
                 End Sub).Answer().OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        ' With IDDENGYO at 2, the first two 1001 rows share SEQ 1 and the third starts SEQ 2. Slip
        ' 1002 takes SEQ 3, and slip 1001 of store 2 takes SEQ 4 because its store differs.
        Assert.Equal({"1,1,1001", "1,1,1001", "2,1,1001", "3,1,1002", "4,2,1001"}, Drive.Query("SELECT SEQ, TENPO, DENP FROM IDOTZ ORDER BY rowid"))
    End Sub
End Class

''' <summary>
''' Checks the four outputs of the error rows left by a read on the main window: F8 writes them to a
''' chosen CSV, F5 shows them in a report preview form, F6 prints them to a spool file and F7 saves
''' them as a PDF. Each test starts from ReadWithErrors and chains key presses and dialog answers on
''' the Drive it returns. Values are captured inside the steps and asserted only after Run has
''' played every step in order.
''' </summary>
Public Class ErrorOutputTests
    ''' <summary>Reads a file of one good row and two error rows (unknown store, bad JAN), then runs
    ''' the steps on the main window.</summary>
    Private Shared Function ReadWithErrors() As Drive
        Dim strDir As String = Drive.Prepare()
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {Drive.Head,
            "20261215,1,2,11,20261215,1001,4901234567894,3,1000,2000,1",
            "20261215,9,2,11,20261215,1002,4901234567894,3,1000,2000,1",
            "20261215,1,2,11,20261215,1003,4901234567890,3,1000,2000,1"})
        Return New Drive().OnMain(Sub(frm) Drive.Press(frm, Keys.F10))
    End Function

    Private Shared Sub AssertErrorRows(ByVal strText As String)
        ' Columns are separated by two spaces. The fault text starts with a comma because each
        ' fault is appended as a comma plus the item with its value in brackets. The store fault
        ' gets the kind-9 label, while the product fault gets the kind-1 label, matching the kinds
        ' in the row-check test.
        Assert.Contains("2  20261215  11  9  0  1002  0  4901234567894  未処理エラー  ,移動元店舗(9)", strText)
        Assert.Contains("3  20261215  11  1  0  1003  0  4901234567890  処理エラー  ,商品(4901234567890)", strText)
        Assert.DoesNotContain("1001", strText)
    End Sub

    <Fact>
    Public Sub F8WritesTheErrorRowsToTheChosenCsvAndTellsCancelAndWrongExtension()
        Dim strOut As String = Path.Combine(Drive.Temp, Guid.NewGuid().ToString("N") & ".csv")
        Dim lstMsg As New List(Of String)
        ' Three F8 presses are answered in turn with no file, a name ending in .txt and the wanted
        ' .csv. The message is taken after each answer, so the three entries of lstMsg line up
        ' with those answers.
        ReadWithErrors().OnMain(Sub(frm) Drive.Press(frm, Keys.F8)).AnswerFile(Nothing) _
            .OnMain(Sub(frm)
                        lstMsg.Add(frm.CntFP.mcntFPstrMsg)
                        Drive.Press(frm, Keys.F8)
                    End Sub).AnswerFile(strOut & ".txt") _
            .OnMain(Sub(frm)
                        lstMsg.Add(frm.CntFP.mcntFPstrMsg)
                        Drive.Press(frm, Keys.F8)
                    End Sub).AnswerFile(strOut) _
            .OnMain(Sub(frm)
                        lstMsg.Add(frm.CntFP.mcntFPstrMsg)
                        Drive.Press(frm, Keys.F1)
                    End Sub).Run()
        Assert.Equal({"ファイルの指定が取り消されました。", "ファイルの出力を中止しました。", "エラーＣＳＶを出力しました。"}, lstMsg)
        Assert.Equal({"振替ＣＳＶ取込処理(H0492MH)", "", "ライン,処理日,区分,店舗,先店舗,伝票番号,行,商品,",
                      "2,20261215,9,0,1002,0,4901234567894,未処理エラー,,移動元店舗(9),",
                      "3,20261215,1,0,1003,0,4901234567890,処理エラー,,商品(4901234567890),"}, File.ReadAllLines(strOut))
        ' After the write succeeds, the folder of the chosen file, Drive.Temp, is stored as the
        ' last write path in Settings.xml.
        Assert.Contains("<XmlCSV_WRITE_PATHLast>" & Drive.Temp & "</XmlCSV_WRITE_PATHLast>",
                        File.ReadAllText(Path.Combine(Drive.Bin, "INI", "Settings.xml")))
    End Sub

    <Fact>
    Public Sub F5ShowsTheErrorList()
        Dim strShown As String = Nothing
        ReadWithErrors().OnMain(Sub(frm) Drive.Press(frm, Keys.F5)) _
            .OnForm(Of mFrmRptPrint)(Sub(frm)
                                         strShown = frm.Viewer1.Controls(0).Text
                                         frm.Close()
                                     End Sub) _
            .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.StartsWith("振替ＣＳＶ取込処理_H0492MH" & vbCrLf & "ライン  処理日  区分  店舗  先店舗  伝票番号  行  商品  エラータイプ  エラー内容", strShown)
        AssertErrorRows(strShown)
    End Sub

    <Fact>
    Public Sub F6PrintsTheErrorList()
        Dim strSpool As String = Path.Combine(Path.GetTempPath(), "振替ＣＳＶ取込処理_H0492MH.prn")
        Dim strMsg As String = Nothing
        ' The spool name follows the report heading with .prn added. Deleting it first keeps a
        ' leftover from an earlier run from satisfying the assertions.
        File.Delete(strSpool)
        ReadWithErrors().OnMain(Sub(frm)
                                    Drive.Press(frm, Keys.F6)
                                    strMsg = frm.CntFP.mcntFPstrMsg
                                    Drive.Press(frm, Keys.F1)
                                End Sub).Run()
        Assert.Equal("エラーリストを印刷しました。", strMsg)
        AssertErrorRows(File.ReadAllText(strSpool))
    End Sub

    <Fact>
    Public Sub F7SavesTheErrorListAsPdf()
        Dim strPdf As String = Path.Combine(Drive.Temp, Guid.NewGuid().ToString("N") & ".PDF")
        ReadWithErrors().OnMain(Sub(frm) Drive.Press(frm, Keys.F7)).AnswerFile(strPdf) _
            .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Dim strPdfText As String = File.ReadAllText(strPdf)
        Assert.StartsWith("%PDF-1.4", strPdfText)
        ' Each line is shown as hex UTF-16 codes.
        Assert.Contains(String.Concat(",移動元店舗(9)".Select(Function(c) AscW(c).ToString("X4"))), strPdfText)
        Assert.Contains(String.Concat(",商品(4901234567890)".Select(Function(c) AscW(c).ToString("X4"))), strPdfText)
    End Sub
End Class

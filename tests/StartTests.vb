Public Class StartTests
    <Fact>
    Public Sub StartShowsStaffFromDatabaseAndWritesDefaultDefinition()
        Dim strDef As String = Path.Combine(Drive.Bin, "INI", "H0492MT_振替CSV取込.xml")
        Dim strHeader As String = Nothing
        Drive.Prepare()
        File.Delete(strDef)
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     strHeader = frm.CntHP.mcntHP_NAME(8) & " " & frm.CntHP.mcntHP_NAME(9)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal("1 山田 太郎", strHeader)
        Assert.True(File.Exists(strDef))
    End Sub

    <Fact>
    Public Sub StartRemovesBackupFilesOlderThanTheDaysOfTheDefinition()
        Dim strOK As String = Path.Combine(Drive.Prepare(), "OK")
        Dim strOld As String = Path.Combine(strOK, "OK_振替File_" & Format(Today.AddDays(-31), "yyyyMMdd") & ".csv")
        Dim strRecent As String = Path.Combine(strOK, "OK_振替File_" & Format(Today.AddDays(-30), "yyyyMMdd") & ".csv")
        File.WriteAllText(strOld, "")
        File.WriteAllText(strRecent, "")
        Dim d As New Drive
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.False(File.Exists(strOld))
        Assert.True(File.Exists(strRecent))
    End Sub
End Class

''' <summary>
''' Checks what the main window does when it opens and under a few keys. It shows the staff from the
''' settings file, writes a missing definition file and removes old backup files. It also lets the
''' staff be changed with Shift+F1 behind a password, and F3 clears the screen. Several tests
''' compare header slots 8 and 9 of CntHP, which together give the staff code and name.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsStaffFromDatabaseAndWritesDefaultDefinition()
        Dim strHeader As String = Nothing
        Drive.Prepare()
        ' Deleting the definition first shows that opening the window writes a new one.
        File.Delete(Drive.Definition)
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     strHeader = frm.CntHP.mcntHP_NAME(8) & " " & frm.CntHP.mcntHP_NAME(9)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal("1 山田 太郎", strHeader)
        Assert.True(File.Exists(Drive.Definition))
    End Sub

    <Fact>
    Public Sub StartRemovesBackupFilesOlderThanTheDaysOfTheDefinition()
        Dim strOK As String = Path.Combine(Drive.Prepare(), "OK")
        ' Both files are empty and differ only in the date in their names: the file from 31 days
        ' back is removed, and the file from 30 days back is kept.
        Dim strOld As String = Path.Combine(strOK, "OK_振替File_" & Format(Today.AddDays(-31), "yyyyMMdd") & ".csv")
        Dim strRecent As String = Path.Combine(strOK, "OK_振替File_" & Format(Today.AddDays(-30), "yyyyMMdd") & ".csv")
        File.WriteAllText(strOld, "")
        File.WriteAllText(strRecent, "")
        Dim d As New Drive
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.False(File.Exists(strOld))
        Assert.True(File.Exists(strRecent))
    End Sub
    <Fact>
    Public Sub ShiftF1PicksStaffBehindTheirPasswordAndCloseWritesThemBack()
        Dim strHeader As String = Nothing
        Dim subPick As Action(Of frmMASTER_GET.mfrmMASTER_GET) = Sub(frm)
                                                                     ' Items(1) is the second entry of the lookup list,
                                                                     ' and Enter accepts it.
                                                                     frm.Controls.OfType(Of ListView)().First().Items(1).Selected = True
                                                                     Drive.Press(frm, Keys.Enter)
                                                                 End Sub
        Drive.Prepare()
        Dim d As New Drive
        ' The first pick is answered with a wrong password and its message is closed, so the
        ' lookup opens again. The second pick, with the right password, changes the staff. Closing
        ' with F1 then writes the new code to Settings.xml.
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.ShiftKey, Keys.F1 Or Keys.Shift)) _
         .OnForm(subPick).AnswerPassword("1").Answer() _
         .OnForm(subPick).AnswerPassword("1234") _
         .OnMain(Sub(frm)
                     strHeader = frm.CntHP.mcntHP_NAME(8) & " " & frm.CntHP.mcntHP_NAME(9)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal({"パスワードが違います。担当者入力できません"}, d.Messages)
        ' The picked staff code keeps its leading zeros, while the start-up header in the other
        ' tests shows 1.
        Assert.Equal("00002 佐藤 花子", strHeader)
        Assert.Contains("<Xml担当者>00002</Xml担当者>", File.ReadAllText(Path.Combine(Drive.Bin, "INI", "Settings.xml")))
    End Sub
    <Fact>
    Public Sub F3ResetsTheScreen()
        Dim blnReset As Boolean
        Drive.Prepare()
        Dim d As New Drive
        d.OnMain(Sub(frm)
                     frm.rbnERROff.Checked = True
                     frm.lblRead_Co.Text = "9"
                     Drive.Press(frm, Keys.F3)
                     ' F3 must undo both the radio change and the count text.
                     blnReset = frm.ErrorOnRadioButton.Checked AndAlso frm.lblRead_Co.Text = ""
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.True(blnReset)
    End Sub
    <Fact>
    Public Sub StartWithStaffUnknownToTheDatabaseOpensTheLookup()
        Dim strSettings As String = Path.Combine(Drive.Bin, "INI", "Settings.xml")
        Dim strHeader As String = Nothing
        Drive.Prepare()
        ' A staff code unknown to the database makes the lookup open at start. Pressing Enter
        ' there without making a pick leaves staff code 1 in the header.
        File.WriteAllText(strSettings, File.ReadAllText(strSettings).Replace("<Xml担当者>00001<", "<Xml担当者>00099<"))
        Dim d As New Drive
        d.OnForm(Sub(frm As frmMASTER_GET.mfrmMASTER_GET) Drive.Press(frm, Keys.Enter)) _
         .OnMain(Sub(frm)
                     strHeader = frm.CntHP.mcntHP_NAME(8) & " " & frm.CntHP.mcntHP_NAME(9)
                     Drive.Press(frm, Keys.F1)
                 End Sub).Run()
        Assert.Equal("1 山田 太郎", strHeader)
    End Sub
End Class

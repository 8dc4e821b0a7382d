''' <summary>
''' Tests the definition edit screen and the settings screen while the program runs. Each test
''' prepares fresh files, queues Drive steps on the main window, the forms and the message boxes,
''' then asserts on values captured inside the steps or on the message texts Drive recorded.
''' Shift+F9 on the main window opens the edit screen, and a step on it waits for row 2's label to
''' be filled. Every test ends with F1 on each open window so that the message loop ends and Run
''' returns.
''' </summary>
Public Class DefinitionTests
    ''' <summary>The edit screen is ready once its rows show their names.</summary>
    Private Shared ReadOnly Shown As Func(Of FrmH0492MH_変更, Boolean) = Function(frm) glblM(2).Text <> ""

    ''' <summary>
    ''' Shift+F9 is given as ShiftKey then F9 with the Shift modifier, the pair Press needs for a
    ''' combination.
    ''' </summary>
    Private Shared Function OpenForEdit() As Drive
        Return New Drive().OnMain(Sub(frm) Drive.Press(frm, Keys.ShiftKey, Keys.F9 Or Keys.Shift))
    End Function

    <Fact>
    Public Sub F9ShowsTheDefinitionReadOnlyWithOnlyF1()
        Dim strRow As String = Nothing
        Drive.Prepare()
        Dim d As New Drive
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.F9)) _
         .OnForm(Sub(frm As FrmH0492MH_変更)
                     ' The row's label, column, checkbox and whether its column can be edited are
                     ' joined, so the assertion below checks all four in one string.
                     strRow = glblM(16).Text & gtxtC(16).Text & gChkT(16).Checked & gtxtC(16).Enabled
                     ' The next step waits for this form to be on top, so if F8, F9 or F12 opened
                     ' a window here, the run would stall and fail at the 20-second limit.
                     Drive.Press(frm, Keys.F8)
                     Drive.Press(frm, Keys.F9)
                     Drive.Press(frm, Keys.F12)
                 End Sub, Shown) _
         .OnForm(Sub(frm As FrmH0492MH_変更) Drive.Press(frm, Keys.F1)) _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.Equal("数量 :8TrueFalse", strRow)
    End Sub

    <Fact>
    Public Sub ConfirmChangesTheColumnTheNextReadUses()
        Dim strDir As String = Drive.Prepare()
        Dim decKosu As Decimal
        ' With the default definition, 数量 is the eighth field (3) and the third field is 2.
        File.WriteAllLines(Path.Combine(strDir, "READ", "FURIKAE.CSV"), {"見出し", "20261215,1,2,11,20261215,1001,4901234567894,3,1000,2000,1"})
        ' Row 35 (振替種別) left empty is told as column 0 and ignored.
        OpenForEdit().OnForm(Sub(frm As FrmH0492MH_変更)
                                 ' Row 16 (数量) now takes the third field, so the read below must
                                 ' give 2, not 3.
                                 gtxtC(16).Text = "3"
                                 gtxtC(35).Text = ""
                                 ' The Answer after this step dismisses the zero-column notice for
                                 ' row 35.
                                 Drive.Press(frm, Keys.F12)
                             End Sub, Shown).Answer() _
            .OnMain(Sub(frm)
                        ' F10 reads the CSV, and element 1 of gudtIDOTZ holds its first data row.
                        Drive.Press(frm, Keys.F10)
                        decKosu = gudtIDOTZ(1).mdecKOSU
                        Drive.Press(frm, Keys.F1)
                    End Sub).Run()
        Assert.Equal(2D, decKosu)
    End Sub

    <Fact>
    Public Sub WrittenDefinitionReadsBackAndAnotherExtensionIsRefused()
        Dim strIni As String = Path.Combine(Drive.Bin, "INI")
        Dim strRead As String = Nothing
        Drive.Prepare()
        ' The file is deleted first so that the read at the end can only find the copy written in
        ' this run.
        File.Delete(Path.Combine(strIni, "H0492MT_test.xml"))
        Dim d As Drive = OpenForEdit()
        d.OnForm(Sub(frm As FrmH0492MH_変更) Drive.Press(frm, Keys.F9), Shown).AnswerFile(Path.Combine(strIni, "abc.txt")).Answer(DialogResult.Yes).Answer() _
         .OnForm(Sub(frm As FrmH0492MH_変更)
                     gtxtC(16).Text = "12"
                     gChkT(26).Checked = True
                     ' Fourteen full-width characters: the 27-byte name keeps thirteen.
                     frm.txtName.Text = "振替ＣＳＶ取込定義ファイル一"
                     Drive.Press(frm, Keys.F9)
                 End Sub).AnswerFile(Path.Combine(strIni, "test.xml")).Answer(DialogResult.Yes).Answer() _
         .OnForm(Sub(frm As FrmH0492MH_変更)
                     ' F5 clears the columns (shown for rows 2 to 6 in the next test), so the 12
                     ' read back must come from the file that F8 loads.
                     Drive.Press(frm, Keys.F5)
                     Drive.Press(frm, Keys.F8)
                 End Sub).AnswerFile(Path.Combine(strIni, "H0492MT_test.xml")) _
         .OnForm(Sub(frm As FrmH0492MH_変更)
                     strRead = gtxtC(16).Text & gChkT(16).Checked & gChkT(26).Checked & gtxtC(17).Text & frm.txtName.Text
                     Drive.Press(frm, Keys.F1)
                 End Sub) _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        ' Only abc.txt was typed, but the message names H0492MT_abc.txt, so the prefix is added to
        ' the chosen name.
        Assert.Contains("振替ＣＳＶ取込定義ファイル以外 : H0492MT_abc.txt が選択されました。", d.Messages)
        Assert.Contains("振替ＣＳＶ取込定義ファイル" & vbCrLf & vbCrLf & Path.Combine(strIni, "H0492MT_test.xml") & " を登録しました。　", d.Messages)
        Assert.Equal("12TrueTrue9振替ＣＳＶ取込定義ファイル", strRead)
    End Sub
    <Fact>
    Public Sub InitialiseKeepsDateStoreAndKindAndArrowsAndEnterMoveBetweenColumns()
        Dim strRows As String = Nothing
        Dim lstFocus As New List(Of String)
        Drive.Prepare()
        OpenForEdit().OnForm(Sub(frm As FrmH0492MH_変更)
                                 ' The key labelled F10 sits in slot 5 of the panel.
                                 Drive.Press(frm, Keys.F5)
                                 ' Rows 2 to 6 each give their 有効 checkbox, column and second
                                 ' checkbox.
                                 strRows = String.Join(",", Enumerable.Range(2, 5).Select(Function(i) gChkT(i).Checked & gtxtC(i).Text & gchkM(i).Checked))
                                 gtxtC(2).Focus()
                                 ' Down and Up move one row, and Enter moves forward like Down.
                                 For Each k As Keys In {Keys.Down, Keys.Up, Keys.Enter}
                                     Drive.Press(frm, k)
                                     lstFocus.Add(frm.ActiveControl.Name)
                                 Next
                                 Drive.Press(frm, Keys.F1)
                             End Sub, Shown) _
            .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.Equal("True0True,True0True,False0False,True0True,False0False", strRows)
        Assert.Equal({"TxtC3", "TxtC2", "TxtC3"}, lstFocus)
    End Sub

    <Fact>
    Public Sub ConfirmTellsZeroColumnsAndRefusesDuplicateColumns()
        Drive.Prepare()
        Dim d As Drive = OpenForEdit()
        d.OnForm(Sub(frm As FrmH0492MH_変更)
                     ' Column 7 is already the one 商品 uses, so 数量 now duplicates it.
                     gtxtC(16).Text = "7"
                     gChkT(7).Checked = True
                     ' F12 brings three boxes in order: OK on the notice for row 7, Cancel on the
                     ' duplicate message, then OK on the error.
                     Drive.Press(frm, Keys.F12)
                 End Sub, Shown).Answer().Answer(DialogResult.Cancel).Answer() _
         .OnForm(Sub(frm As FrmH0492MH_変更) Drive.Press(frm, Keys.F1)) _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.Equal({"行番号 : 列 ０ は、無視されます。", "商品 : と 数量 :が、同一列を参照しています。", "定義エラーの為、確定できません。"}, d.Messages)
    End Sub

    <Fact>
    Public Sub ShiftF5OpensTheSettingsOnlyWithTheSupervisorPassword()
        Drive.Prepare()
        Dim d As New Drive
        ' A wrong password brings a message and nothing opens, while 9999 opens the settings form
        ' with no message, so only one text is recorded.
        d.OnMain(Sub(frm) Drive.Press(frm, Keys.ShiftKey, Keys.F5 Or Keys.Shift)).AnswerPassword("1").Answer() _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.ShiftKey, Keys.F5 Or Keys.Shift)).AnswerPassword("9999") _
         .OnForm(Sub(frm As FrmH0492MH_設定) Drive.Press(frm, Keys.F1)) _
         .OnMain(Sub(frm) Drive.Press(frm, Keys.F1)).Run()
        Assert.Equal({"パスワードが違います。処理を終了します。"}, d.Messages)
    End Sub
End Class

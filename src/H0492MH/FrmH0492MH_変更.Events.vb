Option Explicit On

Namespace H0492MH
Partial Public Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

#Region " 手動処理 "
    '************************************************************************************************
    '*　手動処理
    '************************************************************************************************
    Private Sub FrmMT0391_変更_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '項目定義用配列の設定

        glblM(1) = ItemLabel01 : glblM(2) = ItemLabel02 : glblM(3) = ItemLabel03 : glblM(4) = ItemLabel04 : glblM(5) = ItemLabel05
        ' Every control array here is filled from index 1 to 80 and index 0 is left empty. Other
        ' code reads a field's row by its Tag, so a control's number in its name must match its
        ' index.
        glblM(6) = ItemLabel06 : glblM(7) = ItemLabel07 : glblM(8) = ItemLabel08 : glblM(9) = ItemLabel09 : glblM(10) = ItemLabel10
        glblM(11) = ItemLabel11 : glblM(C_F確定) = ItemLabel12 : glblM(13) = ItemLabel13 : glblM(14) = ItemLabel14 : glblM(15) = ItemLabel15
        glblM(16) = ItemLabel16 : glblM(17) = ItemLabel17 : glblM(18) = ItemLabel18 : glblM(19) = ItemLabel19 : glblM(20) = ItemLabel20
        glblM(21) = ItemLabel21 : glblM(22) = ItemLabel22 : glblM(23) = ItemLabel23 : glblM(24) = ItemLabel24 : glblM(25) = ItemLabel25
        glblM(26) = ItemLabel26 : glblM(27) = ItemLabel27 : glblM(28) = ItemLabel28 : glblM(29) = ItemLabel29 : glblM(30) = ItemLabel30
        glblM(31) = ItemLabel31 : glblM(32) = ItemLabel32 : glblM(33) = ItemLabel33 : glblM(34) = ItemLabel34 : glblM(35) = ItemLabel35
        glblM(36) = ItemLabel36 : glblM(37) = ItemLabel37 : glblM(38) = ItemLabel38 : glblM(39) = ItemLabel39 : glblM(40) = ItemLabel40
        glblM(41) = ItemLabel41 : glblM(42) = ItemLabel42 : glblM(43) = ItemLabel43 : glblM(44) = ItemLabel44 : glblM(45) = ItemLabel45
        glblM(46) = ItemLabel46 : glblM(47) = ItemLabel47 : glblM(48) = ItemLabel48 : glblM(49) = ItemLabel49 : glblM(50) = ItemLabel50
        glblM(51) = ItemLabel51 : glblM(52) = ItemLabel52 : glblM(53) = ItemLabel53 : glblM(54) = ItemLabel54 : glblM(55) = ItemLabel55
        glblM(56) = ItemLabel56 : glblM(57) = ItemLabel57 : glblM(58) = ItemLabel58 : glblM(59) = ItemLabel59 : glblM(60) = ItemLabel60
        glblM(61) = ItemLabel61 : glblM(62) = CaptionLabel62 : glblM(63) = CaptionLabel63 : glblM(64) = CaptionLabel64 : glblM(65) = CaptionLabel65
        glblM(66) = CaptionLabel66 : glblM(67) = CaptionLabel67 : glblM(68) = CaptionLabel68 : glblM(69) = CaptionLabel69 : glblM(70) = CaptionLabel70
        glblM(71) = CaptionLabel71 : glblM(72) = CaptionLabel72 : glblM(73) = CaptionLabel73 : glblM(74) = CaptionLabel74 : glblM(75) = CaptionLabel75
        glblM(76) = CaptionLabel76 : glblM(77) = CaptionLabel77 : glblM(78) = CaptionLabel78 : glblM(79) = ItemLabel79 : glblM(80) = ItemLabel80

        gChkT(1) = TagCheckBox01 : gChkT(2) = GroupBCheckBox02 : gChkT(3) = GroupBCheckBox03 : gChkT(4) = GroupBCheckBox04 : gChkT(5) = GroupBCheckBox05
        gChkT(6) = GroupBCheckBox06 : gChkT(7) = GroupBCheckBox07 : gChkT(8) = GroupBCheckBox08 : gChkT(9) = GroupBCheckBox09 : gChkT(10) = GroupBCheckBox10
        gChkT(11) = GroupBCheckBox11 : gChkT(C_F確定) = GroupBCheckBox12 : gChkT(13) = GroupBCheckBox13 : gChkT(14) = GroupBCheckBox14 : gChkT(15) = GroupBCheckBox15
        gChkT(16) = GroupBCheckBox16 : gChkT(17) = GroupBCheckBox17 : gChkT(18) = GroupBCheckBox18 : gChkT(19) = GroupBCheckBox19 : gChkT(20) = GroupBCheckBox20
        gChkT(21) = TagCheckBox21 : gChkT(22) = CheckBoxT22 : gChkT(23) = CheckBoxT23 : gChkT(24) = CheckBoxT24 : gChkT(25) = CheckBoxT25
        gChkT(26) = CheckBoxT26 : gChkT(27) = GroupBCheckBox27 : gChkT(28) = GroupBCheckBox28 : gChkT(29) = GroupBCheckBox29 : gChkT(30) = GroupBCheckBox30
        gChkT(31) = GroupBCheckBox31 : gChkT(32) = GroupBCheckBox32 : gChkT(33) = GroupBCheckBox33 : gChkT(34) = GroupBCheckBox34 : gChkT(35) = GroupBCheckBox35
        gChkT(36) = GroupBCheckBox36 : gChkT(37) = GroupBCheckBox37 : gChkT(38) = GroupBCheckBox38 : gChkT(39) = GroupBCheckBox39 : gChkT(40) = GroupBCheckBox40
        gChkT(41) = TagCheckBox41 : gChkT(42) = CheckBoxT42 : gChkT(43) = CheckBoxT43 : gChkT(44) = CheckBoxT44 : gChkT(45) = CheckBoxT45
        gChkT(46) = CheckBoxT46 : gChkT(47) = CheckBoxT47 : gChkT(48) = CheckBoxT48 : gChkT(49) = CheckBoxT49 : gChkT(50) = CheckBoxT50
        gChkT(51) = CheckBoxT51 : gChkT(52) = CheckBoxT52 : gChkT(53) = CheckBoxT53 : gChkT(54) = CheckBoxT54 : gChkT(55) = CheckBoxT55
        gChkT(56) = CheckBoxT56 : gChkT(57) = CheckBoxT57 : gChkT(58) = CheckBoxT58 : gChkT(59) = CheckBoxT59 : gChkT(60) = CheckBoxT60
        gChkT(61) = TagCheckBox61 : gChkT(62) = ChkT62 : gChkT(63) = ChkT63 : gChkT(64) = CheckBoxT64 : gChkT(65) = CheckBoxT65
        gChkT(66) = CheckBoxT66 : gChkT(67) = CheckBoxT67 : gChkT(68) = CheckBoxT68 : gChkT(69) = CheckBoxT69 : gChkT(70) = CheckBoxT70
        gChkT(71) = CheckBoxT71 : gChkT(72) = CheckBoxT72 : gChkT(73) = CheckBoxT73 : gChkT(74) = CheckBoxT74 : gChkT(75) = CheckBoxT75
        gChkT(76) = CheckBoxT76 : gChkT(77) = CheckBoxT77 : gChkT(78) = CheckBoxT78 : gChkT(79) = CheckBoxT79 : gChkT(80) = CheckBoxT80

        gtxtC(1) = TxtC01 : gtxtC(2) = TxtC02 : gtxtC(3) = TxtC03 : gtxtC(4) = TxtC04 : gtxtC(5) = TxtC05
        gtxtC(6) = TxtC06 : gtxtC(7) = TxtC07 : gtxtC(8) = TxtC08 : gtxtC(9) = TxtC09 : gtxtC(10) = TxtC10
        gtxtC(11) = TxtC11 : gtxtC(C_F確定) = TxtC12 : gtxtC(13) = TxtC13 : gtxtC(14) = TxtC14 : gtxtC(15) = TxtC15
        gtxtC(16) = TxtC16 : gtxtC(17) = TxtC17 : gtxtC(18) = TxtC18 : gtxtC(19) = TxtC19 : gtxtC(20) = TxtC20
        gtxtC(21) = TxtC21 : gtxtC(22) = TxtC22 : gtxtC(23) = TxtC23 : gtxtC(24) = TxtC24 : gtxtC(25) = TxtC25
        gtxtC(26) = TxtC26 : gtxtC(27) = TxtC27 : gtxtC(28) = TxtC28 : gtxtC(29) = TxtC29 : gtxtC(30) = TxtC30
        gtxtC(31) = TxtC31 : gtxtC(32) = TxtC32 : gtxtC(33) = TxtC33 : gtxtC(34) = TxtC34 : gtxtC(35) = TxtC35
        gtxtC(36) = TxtC36 : gtxtC(37) = TxtC37 : gtxtC(38) = TxtC38 : gtxtC(39) = TxtC39 : gtxtC(40) = TxtC40
        gtxtC(41) = TxtC41 : gtxtC(42) = TxtC42 : gtxtC(43) = TxtC43 : gtxtC(44) = TxtC44 : gtxtC(45) = TxtC45
        gtxtC(46) = TxtC46 : gtxtC(47) = TxtC47 : gtxtC(48) = TxtC48 : gtxtC(49) = TxtC49 : gtxtC(50) = TxtC50
        gtxtC(51) = TxtC51 : gtxtC(52) = TxtC52 : gtxtC(53) = TxtC53 : gtxtC(54) = TxtC54 : gtxtC(55) = TxtC55
        gtxtC(56) = TxtC56 : gtxtC(57) = TxtC57 : gtxtC(58) = TxtC58 : gtxtC(59) = TxtC59 : gtxtC(60) = TxtC60
        ' Rows 61 to 66 take their column from ValueBox controls, not TxtC controls, but they are
        ' used the same way through gtxtC.
        gtxtC(61) = ValueBox61 : gtxtC(62) = ValueBox62 : gtxtC(63) = ValueBox63 : gtxtC(64) = ValueBox64 : gtxtC(65) = ValueBox65
        gtxtC(66) = ValueBox66 : gtxtC(67) = TxtC67 : gtxtC(68) = TxtC68 : gtxtC(69) = TxtC69 : gtxtC(70) = TxtC70
        gtxtC(71) = TxtC71 : gtxtC(72) = TxtC72 : gtxtC(73) = TxtC73 : gtxtC(74) = TxtC74 : gtxtC(75) = TxtC75
        gtxtC(76) = TxtC76 : gtxtC(77) = TxtC77 : gtxtC(78) = TxtC78 : gtxtC(79) = TxtC79 : gtxtC(80) = TxtC80

        gchkM(1) = ItemCheckBox01 : gchkM(2) = GroupACheckBox02 : gchkM(3) = GroupACheckBox03 : gchkM(4) = GroupACheckBox04 : gchkM(5) = GroupACheckBox05
        gchkM(6) = GroupACheckBox06 : gchkM(7) = GroupACheckBox07 : gchkM(8) = GroupACheckBox08 : gchkM(9) = GroupACheckBox09 : gchkM(10) = GroupACheckBox10
        gchkM(11) = GroupACheckBox11 : gchkM(C_F確定) = GroupACheckBox12 : gchkM(13) = GroupACheckBox13 : gchkM(14) = GroupACheckBox14 : gchkM(15) = GroupACheckBox15
        gchkM(16) = GroupACheckBox16 : gchkM(17) = GroupACheckBox17 : gchkM(18) = GroupACheckBox18 : gchkM(19) = GroupACheckBox19 : gchkM(20) = GroupACheckBox20
        gchkM(21) = ItemCheckBox21 : gchkM(22) = CheckBoxM22 : gchkM(23) = CheckBoxM23 : gchkM(24) = CheckBoxM24 : gchkM(25) = CheckBoxM25
        gchkM(26) = CheckBoxM26 : gchkM(27) = GroupACheckBox27 : gchkM(28) = CheckBox28 : gchkM(29) = GroupACheckBox29 : gchkM(30) = GroupACheckBox30
        gchkM(31) = GroupACheckBox31 : gchkM(32) = GroupACheckBox32 : gchkM(33) = GroupACheckBox33 : gchkM(34) = GroupACheckBox34 : gchkM(35) = GroupACheckBox35
        gchkM(36) = GroupACheckBox36 : gchkM(37) = GroupACheckBox37 : gchkM(38) = GroupACheckBox38 : gchkM(39) = GroupACheckBox39 : gchkM(40) = GroupACheckBox40
        gchkM(41) = ItemCheckBox41 : gchkM(42) = CheckBoxM42 : gchkM(43) = CheckBoxM43 : gchkM(44) = CheckBoxM44 : gchkM(45) = CheckBoxM45
        gchkM(46) = CheckBoxM46 : gchkM(47) = CheckBoxM47 : gchkM(48) = CheckBoxM48 : gchkM(49) = CheckBoxM49 : gchkM(50) = CheckBoxM50
        gchkM(51) = CheckBoxM51 : gchkM(52) = CheckBoxM52 : gchkM(53) = CheckBoxM53 : gchkM(54) = CheckBoxM54 : gchkM(55) = CheckBoxM55
        gchkM(56) = CheckBoxM56 : gchkM(57) = CheckBoxM57 : gchkM(58) = CheckBoxM58 : gchkM(59) = CheckBoxM59 : gchkM(60) = CheckBoxM60
        gchkM(61) = ItemCheckBox61 : gchkM(62) = ChkM62 : gchkM(63) = CheckBoxM63 : gchkM(64) = CheckBoxM64 : gchkM(65) = CheckBoxM65
        gchkM(66) = CheckBoxM66 : gchkM(67) = CheckBoxM67 : gchkM(68) = CheckBoxM68 : gchkM(69) = CheckBoxM69 : gchkM(70) = CheckBoxM70
        gchkM(71) = CheckBoxM71 : gchkM(72) = CheckBoxM72 : gchkM(73) = CheckBoxM73 : gchkM(74) = CheckBoxM74 : gchkM(75) = CheckBoxM75
        gchkM(76) = CheckBoxM76 : gchkM(77) = CheckBoxM77 : gchkM(78) = CheckBoxM78 : gchkM(79) = CheckBoxM79 : gchkM(80) = CheckBoxM80

    End Sub

    Private Sub FrmMT0391_変更_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        '初期処理
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        CntHP.mcntHP_NAME(0) = "ＣＳＶ取込定義　設定"
        CntHP.mcntHP_Disp()


        ' Slot 0 is enabled along with the visible function key slots.
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(1) = True
        CntFP.mcntFPstrL_NAME(1) = "F1"
        CntFP.mcntFPstrB_NAME(1) = "戻る"
        CntFP.mcntFPcolBColor(1) = Color.LightCoral
        CntFP.mcntFPcolFColor(1) = Color.Black

        CntFP.mcntFPintF_FUNC(3) = True
        CntFP.mcntFPstrL_NAME(3) = "F3"
        CntFP.mcntFPstrB_NAME(3) = "中止"
        CntFP.mcntFPcolBColor(3) = Color.LightPink
        CntFP.mcntFPcolFColor(3) = Color.Red

        CntFP.mcntFPintF_FUNC(8) = True
        CntFP.mcntFPstrL_NAME(8) = "F8"
        CntFP.mcntFPstrB_NAME(8) = "読込"
        CntFP.mcntFPcolBColor(8) = gcolB新規
        CntFP.mcntFPcolFColor(8) = gcolF新規

        CntFP.mcntFPintF_FUNC(9) = True
        CntFP.mcntFPstrL_NAME(9) = "F9"
        CntFP.mcntFPstrB_NAME(9) = "書出"
        CntFP.mcntFPcolBColor(9) = gcolB削除
        CntFP.mcntFPcolFColor(9) = gcolF削除

        ' The button labelled F10 is kept in panel slot 5, so it is handled as Case 5 in the
        ' function key handler, not as 10.
        CntFP.mcntFPintF_FUNC(5) = True
        CntFP.mcntFPstrL_NAME(5) = "F10"
        CntFP.mcntFPstrB_NAME(5) = "初期化"
        CntFP.mcntFPcolBColor(5) = Color.LightGray
        CntFP.mcntFPcolFColor(5) = Color.Black

        ' The F12 confirm button sits in slot C_F確定, and the load arrays also use C_F確定 in place
        ' of index 12. If that constant were anything but 12, index 12 of all four arrays would
        ' stay unset and another index would be overwritten.
        CntFP.mcntFPintF_FUNC(C_F確定) = True
        CntFP.mcntFPstrL_NAME(C_F確定) = "F12"
        CntFP.mcntFPstrB_NAME(C_F確定) = "確定"
        CntFP.mcntFPcolBColor(C_F確定) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(C_F確定) = Color.DarkGreen

        Dim i As Integer
        ' Copies the enabled flags of slots 1 to 24 into Fkey. It has to run after every slot
        ' above is set, or a button would be missing from Fkey.
        For i = 1 To 24
            Fkey(i) = CntFP.mcntFPintF_FUNC(i)
        Next i

        CntFP.cntsubFP_Disp(1)

        ''####################################################################################################
        ''　初期処理
        ''####################################################################################################
        sub処理開始()

    End Sub

    Private Sub FrmMT0391_変更_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            ' Keys.F1 is 112, so subtracting 111 turns F1 through F12 into 1 through 12 (F8 gives
            ' 8, F12 gives 12). Other keys never reach this line.
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

        ElseIf e.KeyCode = Keys.Up Then
            ' Tag must hold a number from 0 to 80, because it indexes gtxtC. Up from Tag 2 or
            ' lower wraps to 74.
            If CInt(Me.ActiveControl.Tag) > 2 Then
                gtxtC(CInt(Me.ActiveControl.Tag) - 1).Focus()
            Else
                gtxtC(74).Focus()
            End If

        ElseIf e.KeyCode = Keys.Down Then
            ' Down from Tag 74 or higher wraps to 2, so the arrow keys only cycle through 2 to 74
            ' and never land on box 1.
            If CInt(Me.ActiveControl.Tag) < 74 Then
                gtxtC(CInt(Me.ActiveControl.Tag) + 1).Focus()
            Else
                gtxtC(2).Focus()
            End If

        ElseIf e.KeyCode = Keys.Enter Then
            ' Controls whose Tag is 0 or empty are left alone by Enter.
            If CInt(Me.ActiveControl.Tag) > 0 Then
                ' When the field's use check box is visible, focus moves twice, so Enter skips a
                ' control in the tab order.
                If gchkM(CInt(Me.ActiveControl.Tag)).Visible = True Then
                    Me.SelectNextControl(ActiveControl, True, True, True, True)
                End If
                Me.SelectNextControl(ActiveControl, True, True, True, True)
            End If
        End If

    End Sub
    Private Sub FrmMT0391_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub
#End Region

#Region "ファンクションキー"
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Dim ret As Boolean
        Select Case (e)
            Case 1                          'F1  閉じる
                ' False tells the caller that this definition was not confirmed. The flag is set
                ' before Close so it is already in place when the form closes.
                gblnSetFlag = False
                Me.Close()
            Case 3                          'F3
                ' Cancel only redisplays the definition. The form stays open and gblnSetFlag is
                ' not changed.
                Call sub定義_Disp()
            Case 8                          'F8
                ret = Fnc定義検索処理_Main()
                Me.Refresh()
            Case 9                          'F9
                ret = Fnc定義書出処理_Main()
                Me.Refresh()
            Case 5                          'F10
                Call sub初期化_Disp()
                Me.Refresh()
            Case 12                         'F12
                ' The definition is saved and the form closed only when the check passes.
                ' Otherwise a message is shown and the form stays open for correction.
                If Fnc設定_Check() = True Then
                    Sub確定処理()
                    ' Set only after Sub確定処理 has run, so True always means the confirmed
                    ' definition was written.
                    gblnSetFlag = True
                    Me.Close()
                Else
                    MsgBox("定義エラーの為、確定できません。")
                End If
        End Select

    End Sub
#End Region

#Region "画面上項目較正"
    ''' <summary>
    ''' 画面上項目初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sub初期化_Disp()

        Dim i As Integer

        ' Only entries 1 to 74 are reset. Entries 75 to 80 keep their current check marks and
        ' text.
        For i = 1 To 74
            gChkT(i).Checked = False
            ' "0" is the column value written for every field on reset.
            gtxtC(i).Text = "0"

            gchkM(i).Checked = False
        Next

        ' After a reset, only fields 2, 3 and 5 are enabled by default, with both check boxes set.
        gChkT(2).Checked = True
        gchkM(2).Checked = True

        gChkT(3).Checked = True
        gchkM(3).Checked = True

        gChkT(5).Checked = True
        gchkM(5).Checked = True

        Me.Refresh()     ' 強制再表示
    End Sub

#End Region
End Class
End Namespace

Namespace H0492MH
Partial Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChkT63 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM62 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT62 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHeder As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSyobetu As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtName As NnsTextBox.NnsTextBox
    Friend WithEvents txtSyubetu_Nm As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC21 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC22 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC24 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC23 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC28 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC27 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC26 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC25 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC30 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC29 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC40 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC39 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC38 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC37 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC36 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC35 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC34 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC33 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC32 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC31 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC60 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC59 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC58 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC57 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC56 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC55 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC54 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC53 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC52 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC51 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC50 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC49 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC48 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC47 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC46 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC45 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC44 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC43 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC42 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC41 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC20 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC19 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC18 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC17 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC16 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC15 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC14 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC13 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC12 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC11 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC10 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC09 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC08 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC07 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC06 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC05 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC04 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC03 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC02 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC01 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC80 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC79 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC78 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC77 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC76 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC75 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC74 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC73 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC72 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC71 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC70 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC69 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC68 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC67 As NnsTextBox.NnsTextBox

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.CntHP = New cntHaedPanel.cntHeadPanel With {.Name = "CntHP", .Bounds = New Rectangle(0, 0, 1012, 84), .TabStop = False}
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel With {.Name = "CntFP", .Bounds = New Rectangle(0, 620, 1012, 100), .TabStop = False}
        Me.HeaderLabel = New Label With {.Name = "HeaderLabel", .Text = "名称", .Bounds = New Rectangle(8, 94, 50, 20)}
        Me.txtName = New NnsTextBox.NnsTextBox With {.Name = "txtName", .TabIndex = 0, .Bounds = New Rectangle(60, 90, 280, 20)}
        Me.ChkSyobetu = New CheckBox With {.Name = "ChkSyobetu", .TabIndex = 0, .Text = "種別の行", .Bounds = New Rectangle(360, 90, 90, 22)}
        Me.Label1 = New Label With {.Name = "Label1", .Text = "種別", .Bounds = New Rectangle(452, 94, 40, 20)}
        Me.txtSyubetu_Nm = New NnsTextBox.NnsTextBox With {.Name = "txtSyubetu_Nm", .TabIndex = 0, .Bounds = New Rectangle(494, 90, 200, 20)}
        Me.ChkHeder = New CheckBox With {.Name = "ChkHeder", .TabIndex = 0, .Text = "ヘダーの行", .Bounds = New Rectangle(714, 90, 100, 22)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "ＣＳＶ項目", .Bounds = New Rectangle(8, 122, 120, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "使用：取り込む項目　列：ＣＳＶの列番号　確認：マスター確認", .Bounds = New Rectangle(260, 122, 500, 20)}
        Me.Controls.AddRange({Me.CntHP, Me.CntFP, Me.HeaderLabel, Me.txtName, Me.ChkSyobetu, Me.Label1, Me.txtSyubetu_Nm, Me.ChkHeder, Me.Label2, Me.Label3})
        subCaption(0, Label23, Label24, Label25)
        subCaption(1, Label26, Label27, Label28)
        subCaption(2, Label30, Label31, Label32)
        subCaption(3, Label34, Label35, Label36)
        subRow(1, ItemLabel01, TagCheckBox01, TxtC01, ItemCheckBox01)
        subRow(2, ItemLabel02, GroupBCheckBox02, TxtC02, GroupACheckBox02)
        subRow(3, ItemLabel03, GroupBCheckBox03, TxtC03, GroupACheckBox03)
        subRow(4, ItemLabel04, GroupBCheckBox04, TxtC04, GroupACheckBox04)
        subRow(5, ItemLabel05, GroupBCheckBox05, TxtC05, GroupACheckBox05)
        subRow(6, ItemLabel06, GroupBCheckBox06, TxtC06, GroupACheckBox06)
        subRow(7, ItemLabel07, GroupBCheckBox07, TxtC07, GroupACheckBox07)
        subRow(8, ItemLabel08, GroupBCheckBox08, TxtC08, GroupACheckBox08)
        subRow(9, ItemLabel09, GroupBCheckBox09, TxtC09, GroupACheckBox09)
        subRow(10, ItemLabel10, GroupBCheckBox10, TxtC10, GroupACheckBox10)
        subRow(11, ItemLabel11, GroupBCheckBox11, TxtC11, GroupACheckBox11)
        subRow(12, ItemLabel12, GroupBCheckBox12, TxtC12, GroupACheckBox12)
        subRow(13, ItemLabel13, GroupBCheckBox13, TxtC13, GroupACheckBox13)
        subRow(14, ItemLabel14, GroupBCheckBox14, TxtC14, GroupACheckBox14)
        subRow(15, ItemLabel15, GroupBCheckBox15, TxtC15, GroupACheckBox15)
        subRow(16, ItemLabel16, GroupBCheckBox16, TxtC16, GroupACheckBox16)
        subRow(17, ItemLabel17, GroupBCheckBox17, TxtC17, GroupACheckBox17)
        subRow(18, ItemLabel18, GroupBCheckBox18, TxtC18, GroupACheckBox18)
        subRow(19, ItemLabel19, GroupBCheckBox19, TxtC19, GroupACheckBox19)
        subRow(20, ItemLabel20, GroupBCheckBox20, TxtC20, GroupACheckBox20)
        subRow(21, ItemLabel21, TagCheckBox21, TxtC21, ItemCheckBox21)
        subRow(22, ItemLabel22, CheckBoxT22, TxtC22, CheckBoxM22)
        subRow(23, ItemLabel23, CheckBoxT23, TxtC23, CheckBoxM23)
        subRow(24, ItemLabel24, CheckBoxT24, TxtC24, CheckBoxM24)
        subRow(25, ItemLabel25, CheckBoxT25, TxtC25, CheckBoxM25)
        subRow(26, ItemLabel26, CheckBoxT26, TxtC26, CheckBoxM26)
        subRow(27, ItemLabel27, GroupBCheckBox27, TxtC27, GroupACheckBox27)
        subRow(28, ItemLabel28, GroupBCheckBox28, TxtC28, CheckBox28)
        subRow(29, ItemLabel29, GroupBCheckBox29, TxtC29, GroupACheckBox29)
        subRow(30, ItemLabel30, GroupBCheckBox30, TxtC30, GroupACheckBox30)
        subRow(31, ItemLabel31, GroupBCheckBox31, TxtC31, GroupACheckBox31)
        subRow(32, ItemLabel32, GroupBCheckBox32, TxtC32, GroupACheckBox32)
        subRow(33, ItemLabel33, GroupBCheckBox33, TxtC33, GroupACheckBox33)
        subRow(34, ItemLabel34, GroupBCheckBox34, TxtC34, GroupACheckBox34)
        subRow(35, ItemLabel35, GroupBCheckBox35, TxtC35, GroupACheckBox35)
        subRow(36, ItemLabel36, GroupBCheckBox36, TxtC36, GroupACheckBox36)
        subRow(37, ItemLabel37, GroupBCheckBox37, TxtC37, GroupACheckBox37)
        subRow(38, ItemLabel38, GroupBCheckBox38, TxtC38, GroupACheckBox38)
        subRow(39, ItemLabel39, GroupBCheckBox39, TxtC39, GroupACheckBox39)
        subRow(40, ItemLabel40, GroupBCheckBox40, TxtC40, GroupACheckBox40)
        subRow(41, ItemLabel41, TagCheckBox41, TxtC41, ItemCheckBox41)
        subRow(42, ItemLabel42, CheckBoxT42, TxtC42, CheckBoxM42)
        subRow(43, ItemLabel43, CheckBoxT43, TxtC43, CheckBoxM43)
        subRow(44, ItemLabel44, CheckBoxT44, TxtC44, CheckBoxM44)
        subRow(45, ItemLabel45, CheckBoxT45, TxtC45, CheckBoxM45)
        subRow(46, ItemLabel46, CheckBoxT46, TxtC46, CheckBoxM46)
        subRow(47, ItemLabel47, CheckBoxT47, TxtC47, CheckBoxM47)
        subRow(48, ItemLabel48, CheckBoxT48, TxtC48, CheckBoxM48)
        subRow(49, ItemLabel49, CheckBoxT49, TxtC49, CheckBoxM49)
        subRow(50, ItemLabel50, CheckBoxT50, TxtC50, CheckBoxM50)
        subRow(51, ItemLabel51, CheckBoxT51, TxtC51, CheckBoxM51)
        subRow(52, ItemLabel52, CheckBoxT52, TxtC52, CheckBoxM52)
        subRow(53, ItemLabel53, CheckBoxT53, TxtC53, CheckBoxM53)
        subRow(54, ItemLabel54, CheckBoxT54, TxtC54, CheckBoxM54)
        subRow(55, ItemLabel55, CheckBoxT55, TxtC55, CheckBoxM55)
        subRow(56, ItemLabel56, CheckBoxT56, TxtC56, CheckBoxM56)
        subRow(57, ItemLabel57, CheckBoxT57, TxtC57, CheckBoxM57)
        subRow(58, ItemLabel58, CheckBoxT58, TxtC58, CheckBoxM58)
        subRow(59, ItemLabel59, CheckBoxT59, TxtC59, CheckBoxM59)
        subRow(60, ItemLabel60, CheckBoxT60, TxtC60, CheckBoxM60)
        subRow(61, ItemLabel61, TagCheckBox61, ValueBox61, ItemCheckBox61)
        subRow(62, CaptionLabel62, ChkT62, ValueBox62, ChkM62)
        subRow(63, CaptionLabel63, ChkT63, ValueBox63, CheckBoxM63)
        subRow(64, CaptionLabel64, CheckBoxT64, ValueBox64, CheckBoxM64)
        subRow(65, CaptionLabel65, CheckBoxT65, ValueBox65, CheckBoxM65)
        subRow(66, CaptionLabel66, CheckBoxT66, ValueBox66, CheckBoxM66)
        subRow(67, CaptionLabel67, CheckBoxT67, TxtC67, CheckBoxM67)
        subRow(68, CaptionLabel68, CheckBoxT68, TxtC68, CheckBoxM68)
        subRow(69, CaptionLabel69, CheckBoxT69, TxtC69, CheckBoxM69)
        subRow(70, CaptionLabel70, CheckBoxT70, TxtC70, CheckBoxM70)
        subRow(71, CaptionLabel71, CheckBoxT71, TxtC71, CheckBoxM71)
        subRow(72, CaptionLabel72, CheckBoxT72, TxtC72, CheckBoxM72)
        subRow(73, CaptionLabel73, CheckBoxT73, TxtC73, CheckBoxM73)
        subRow(74, CaptionLabel74, CheckBoxT74, TxtC74, CheckBoxM74)
        subRow(75, CaptionLabel75, CheckBoxT75, TxtC75, CheckBoxM75)
        subRow(76, CaptionLabel76, CheckBoxT76, TxtC76, CheckBoxM76)
        subRow(77, CaptionLabel77, CheckBoxT77, TxtC77, CheckBoxM77)
        subRow(78, CaptionLabel78, CheckBoxT78, TxtC78, CheckBoxM78)
        subRow(79, ItemLabel79, CheckBoxT79, TxtC79, CheckBoxM79)
        subRow(80, ItemLabel80, CheckBoxT80, TxtC80, CheckBoxM80)
        Me.AutoScaleMode = AutoScaleMode.None
        Me.ClientSize = New Size(1012, 720)
        Me.ControlBox = False
        Me.KeyPreview = True
        Me.Name = "FrmH0492MH_変更"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = " "
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The captions over the use, column and check boxes of block intB (0 to 3).</summary>
    Private Sub subCaption(ByVal intB As Integer, ByRef lblT As Label, ByRef lblC As Label, ByRef lblM As Label)
        lblT = New Label With {.Text = "使用", .Bounds = New Rectangle(intB * 250 + 128, 144, 34, 16)}
        lblC = New Label With {.Text = "列", .Bounds = New Rectangle(intB * 250 + 162, 144, 40, 16)}
        lblM = New Label With {.Text = "確認", .Bounds = New Rectangle(intB * 250 + 204, 144, 34, 16)}
        Me.Controls.AddRange({lblT, lblC, lblM})
    End Sub

    ''' <summary>Row intI (1 to 80) in four blocks of twenty: name, use box, column box (Tag = row,
    ''' Text "0") and check box. The column box and the check box are the tab stops of a row.</summary>
    Private Sub subRow(ByVal intI As Integer, ByRef lblM As Label, ByRef chkT As CheckBox, ByRef txtC As NnsTextBox.NnsTextBox, ByRef chkM As CheckBox)
        Dim intX As Integer = ((intI - 1) \ 20) * 250 + 4
        Dim intY As Integer = ((intI - 1) Mod 20) * 23 + 162
        lblM = New Label With {.Name = "lblM" & intI, .Bounds = New Rectangle(intX, intY + 2, 124, 20), .TextAlign = ContentAlignment.MiddleRight}
        chkT = New CheckBox With {.Name = "ChkT" & intI, .Bounds = New Rectangle(intX + 132, intY, 20, 22), .TabStop = False}
        txtC = New NnsTextBox.NnsTextBox With {.Name = "TxtC" & intI, .Bounds = New Rectangle(intX + 158, intY, 40, 20), .Tag = intI, .Text = "0", .TabIndex = intI}
        chkM = New CheckBox With {.Name = "ChkM" & intI, .Bounds = New Rectangle(intX + 208, intY, 20, 22), .TabIndex = intI}
        Me.Controls.AddRange({lblM, chkT, txtC, chkM})
    End Sub
End Class
End Namespace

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
        subRow(1, LblM01, ChkT01, TxtC01, ChkM01)
        subRow(2, LblM02, ChkT02, TxtC02, ChkM02)
        subRow(3, LblM03, ChkT03, TxtC03, ChkM03)
        subRow(4, LblM04, ChkT04, TxtC04, ChkM04)
        subRow(5, LblM05, ChkT05, TxtC05, ChkM05)
        subRow(6, LblM06, ChkT06, TxtC06, ChkM06)
        subRow(7, LblM07, ChkT07, TxtC07, ChkM07)
        subRow(8, LblM08, ChkT08, TxtC08, ChkM08)
        subRow(9, LblM09, ChkT09, TxtC09, ChkM09)
        subRow(10, LblM10, ChkT10, TxtC10, ChkM10)
        subRow(11, LblM11, ChkT11, TxtC11, ChkM11)
        subRow(12, LblM12, ChkT12, TxtC12, ChkM12)
        subRow(13, LblM13, ChkT13, TxtC13, ChkM13)
        subRow(14, LblM14, ChkT14, TxtC14, ChkM14)
        subRow(15, LblM15, ChkT15, TxtC15, ChkM15)
        subRow(16, LblM16, ChkT16, TxtC16, ChkM16)
        subRow(17, LblM17, ChkT17, TxtC17, ChkM17)
        subRow(18, LblM18, ChkT18, TxtC18, ChkM18)
        subRow(19, LblM19, ChkT19, TxtC19, ChkM19)
        subRow(20, LblM20, ChkT20, TxtC20, ChkM20)
        subRow(21, LblM21, ChkT21, TxtC21, ChkM21)
        subRow(22, LblM22, ChkT22, TxtC22, ChkM22)
        subRow(23, LblM23, ChkT23, TxtC23, ChkM23)
        subRow(24, LblM24, ChkT24, TxtC24, ChkM24)
        subRow(25, LblM25, ChkT25, TxtC25, ChkM25)
        subRow(26, LblM26, ChkT26, TxtC26, ChkM26)
        subRow(27, LblM27, ChkT27, TxtC27, ChkM27)
        subRow(28, LblM28, ChkT28, TxtC28, ChkM28)
        subRow(29, LblM29, ChkT29, TxtC29, ChkM29)
        subRow(30, LblM30, ChkT30, TxtC30, ChkM30)
        subRow(31, LblM31, ChkT31, TxtC31, ChkM31)
        subRow(32, LblM32, ChkT32, TxtC32, ChkM32)
        subRow(33, LblM33, ChkT33, TxtC33, ChkM33)
        subRow(34, LblM34, ChkT34, TxtC34, ChkM34)
        subRow(35, LblM35, ChkT35, TxtC35, ChkM35)
        subRow(36, LblM36, ChkT36, TxtC36, ChkM36)
        subRow(37, LblM37, ChkT37, TxtC37, ChkM37)
        subRow(38, LblM38, ChkT38, TxtC38, ChkM38)
        subRow(39, LblM39, ChkT39, TxtC39, ChkM39)
        subRow(40, LblM40, ChkT40, TxtC40, ChkM40)
        subRow(41, LblM41, ChkT41, TxtC41, ChkM41)
        subRow(42, LblM42, ChkT42, TxtC42, ChkM42)
        subRow(43, LblM43, ChkT43, TxtC43, ChkM43)
        subRow(44, LblM44, ChkT44, TxtC44, ChkM44)
        subRow(45, LblM45, ChkT45, TxtC45, ChkM45)
        subRow(46, LblM46, ChkT46, TxtC46, ChkM46)
        subRow(47, LblM47, ChkT47, TxtC47, ChkM47)
        subRow(48, LblM48, ChkT48, TxtC48, ChkM48)
        subRow(49, LblM49, ChkT49, TxtC49, ChkM49)
        subRow(50, LblM50, ChkT50, TxtC50, ChkM50)
        subRow(51, LblM51, ChkT51, TxtC51, ChkM51)
        subRow(52, LblM52, ChkT52, TxtC52, ChkM52)
        subRow(53, LblM53, ChkT53, TxtC53, ChkM53)
        subRow(54, LblM54, ChkT54, TxtC54, ChkM54)
        subRow(55, LblM55, ChkT55, TxtC55, ChkM55)
        subRow(56, LblM56, ChkT56, TxtC56, ChkM56)
        subRow(57, LblM57, ChkT57, TxtC57, ChkM57)
        subRow(58, LblM58, ChkT58, TxtC58, ChkM58)
        subRow(59, LblM59, ChkT59, TxtC59, ChkM59)
        subRow(60, LblM60, ChkT60, TxtC60, ChkM60)
        subRow(61, LblM61, ChkT61, TxtC61, ChkM61)
        subRow(62, LblM62, ChkT62, TxtC62, ChkM62)
        subRow(63, LblM63, ChkT63, TxtC63, ChkM63)
        subRow(64, LblM64, ChkT64, TxtC64, ChkM64)
        subRow(65, LblM65, ChkT65, TxtC65, ChkM65)
        subRow(66, LblM66, ChkT66, TxtC66, ChkM66)
        subRow(67, LblM67, ChkT67, TxtC67, ChkM67)
        subRow(68, LblM68, ChkT68, TxtC68, ChkM68)
        subRow(69, LblM69, ChkT69, TxtC69, ChkM69)
        subRow(70, LblM70, ChkT70, TxtC70, ChkM70)
        subRow(71, LblM71, ChkT71, TxtC71, ChkM71)
        subRow(72, LblM72, ChkT72, TxtC72, ChkM72)
        subRow(73, LblM73, ChkT73, TxtC73, ChkM73)
        subRow(74, LblM74, ChkT74, TxtC74, ChkM74)
        subRow(75, LblM75, ChkT75, TxtC75, ChkM75)
        subRow(76, LblM76, ChkT76, TxtC76, ChkM76)
        subRow(77, LblM77, ChkT77, TxtC77, ChkM77)
        subRow(78, LblM78, ChkT78, TxtC78, ChkM78)
        subRow(79, LblM79, ChkT79, TxtC79, ChkM79)
        subRow(80, LblM80, ChkT80, TxtC80, ChkM80)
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

Imports System.Xml.Serialization

Namespace H0492MH
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    ''' <summary>
    ''' Every control is declared WithEvents, so Handles clauses in this class name these exact
    ''' fields. Renaming one breaks those clauses at compile time.
    ''' </summary>
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel02 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel01 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel04 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel03 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel08 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel07 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel06 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel05 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel16 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel15 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel14 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel13 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel12 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel11 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel10 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel09 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel20 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel19 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel18 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Rows are numbered 01 to 80 in four blocks of twenty, starting at 01, 21, 41 and 61. Only the
    ''' first row of each block has an Item/Tag check box pair. The other rows carry two check boxes
    ''' with the row number under differing prefixes.
    ''' </summary>
    Friend WithEvents TagCheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents ItemCheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ItemCheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents TagCheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents ItemLabel21 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ItemCheckBox61 As System.Windows.Forms.CheckBox
    Friend WithEvents TagCheckBox61 As System.Windows.Forms.CheckBox
    Friend WithEvents ItemLabel61 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ItemCheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents TagCheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents ItemLabel41 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel40 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel39 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel38 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel37 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel36 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel35 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel34 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel33 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel32 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel31 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel30 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel29 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel28 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel27 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel26 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel25 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel24 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel23 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel22 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel60 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel59 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel58 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel57 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel56 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel55 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel54 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel53 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel52 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel51 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel50 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel49 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel48 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel47 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel46 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel45 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel44 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel43 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel42 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel80 As System.Windows.Forms.Label
    Friend WithEvents ItemLabel79 As System.Windows.Forms.Label
    ''' <summary>
    ''' Rows 62 to 78 are CaptionLabel while 79 and 80 are ItemLabel. A name built from a row number
    ''' must follow this split.
    ''' </summary>
    Friend WithEvents CaptionLabel78 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel77 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel76 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel75 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel74 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel73 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel72 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel71 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel70 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel69 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel68 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel67 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel66 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel65 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel64 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel63 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel62 As System.Windows.Forms.Label
    Friend WithEvents GroupACheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox04 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox04 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox03 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox03 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox08 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox08 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox07 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox07 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox06 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox06 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox05 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox05 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox09 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox09 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox36 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox36 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox35 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox35 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox34 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox34 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox29 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Prefixes vary inside one family (CheckBox28 beside GroupBCheckBox28, CheckBoxM26, ChkT63,
    ''' ChkM62). Code that builds a control name from a row number has to match each declared name
    ''' exactly.
    ''' </summary>
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupACheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBCheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM60 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT60 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM59 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT59 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM58 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT58 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM57 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT57 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM56 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT56 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM55 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT55 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM54 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT54 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM53 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT53 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM52 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT52 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM51 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT51 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM50 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT50 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM49 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT49 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM48 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT48 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM47 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT47 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM46 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT46 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM45 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT45 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM43 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT43 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM80 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT80 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM79 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT79 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM78 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT78 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM77 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT77 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM76 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT76 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM75 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT75 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM74 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT74 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM73 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT73 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM72 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT72 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM71 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT71 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM70 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT70 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM69 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT69 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM68 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT68 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM67 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT67 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM66 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT66 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM65 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT65 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM64 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxT64 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxM63 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Rows 61 to 66 are ValueBox and the rest are TxtC, so the same exact-name rule applies to
    ''' these text boxes.
    ''' </summary>
    Friend WithEvents ValueBox66 As NnsTextBox.NnsTextBox
    Friend WithEvents ValueBox65 As NnsTextBox.NnsTextBox
    Friend WithEvents ValueBox64 As NnsTextBox.NnsTextBox
    Friend WithEvents ValueBox63 As NnsTextBox.NnsTextBox
    Friend WithEvents ValueBox62 As NnsTextBox.NnsTextBox
    Friend WithEvents ValueBox61 As NnsTextBox.NnsTextBox
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel

    Public gblnSetFlag As Boolean   'コピー処理用



    'Fkey使用用（メニューで選択したメニューの状態に変更するので参考にしてください）
    Private Const C_F戻る As Integer = 1    'Fkeyの戻るのキーの位置で使用
    Private Const C_F中止 As Integer = 3    'Fkeyの中止のキーの位置で使用
    Private Const C_F初期化 As Integer = 5  'Fkeyの初期化のキーの位置で使用
    Private Const C_F読込 As Integer = 8    'Fkeyの読込のキーの位置で使用
    Private Const C_F書出 As Integer = 9   'Fkeyの書出のキーの位置で使用


End Class
End Namespace

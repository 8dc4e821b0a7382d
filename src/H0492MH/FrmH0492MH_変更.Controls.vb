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
    ''' <summary>
    ''' The numbered rows are reached by index, not by field name: sub定義_Disp, Sub確定処理, Fnc設定_Check
    ''' and SubXml書出し_Set work through glblM, gChkT, gtxtC and gchkM. The label, tick box, column
    ''' box and second tick box at one index together form one row.
    ''' </summary>
    Friend WithEvents LblM02 As System.Windows.Forms.Label
    ''' <summary>
    ''' sub定義_Disp sets a row label to the trimmed item name followed by " :". Fnc設定_Check quotes
    ''' that label text in its messages, so the colon appears there as well.
    ''' </summary>
    Friend WithEvents LblM01 As System.Windows.Forms.Label
    Friend WithEvents LblM04 As System.Windows.Forms.Label
    Friend WithEvents LblM03 As System.Windows.Forms.Label
    Friend WithEvents LblM08 As System.Windows.Forms.Label
    Friend WithEvents LblM07 As System.Windows.Forms.Label
    Friend WithEvents LblM06 As System.Windows.Forms.Label
    Friend WithEvents LblM05 As System.Windows.Forms.Label
    Friend WithEvents LblM16 As System.Windows.Forms.Label
    Friend WithEvents LblM15 As System.Windows.Forms.Label
    Friend WithEvents LblM14 As System.Windows.Forms.Label
    Friend WithEvents LblM13 As System.Windows.Forms.Label
    Friend WithEvents LblM12 As System.Windows.Forms.Label
    Friend WithEvents LblM11 As System.Windows.Forms.Label
    Friend WithEvents LblM10 As System.Windows.Forms.Label
    Friend WithEvents LblM09 As System.Windows.Forms.Label
    Friend WithEvents LblM20 As System.Windows.Forms.Label
    Friend WithEvents LblM19 As System.Windows.Forms.Label
    Friend WithEvents LblM18 As System.Windows.Forms.Label
    Friend WithEvents LblM17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Every row loop in the routines that use gChkT and gchkM starts at index 2. Entries at index
    ''' 1 of those collections are never filled, saved or checked by them.
    ''' </summary>
    Friend WithEvents ChkT01 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM01 As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ChkM21 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT21 As System.Windows.Forms.CheckBox
    Friend WithEvents LblM21 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ChkM61 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT61 As System.Windows.Forms.CheckBox
    Friend WithEvents LblM61 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ChkM41 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT41 As System.Windows.Forms.CheckBox
    Friend WithEvents LblM41 As System.Windows.Forms.Label
    Friend WithEvents LblM40 As System.Windows.Forms.Label
    Friend WithEvents LblM39 As System.Windows.Forms.Label
    Friend WithEvents LblM38 As System.Windows.Forms.Label
    Friend WithEvents LblM37 As System.Windows.Forms.Label
    Friend WithEvents LblM36 As System.Windows.Forms.Label
    Friend WithEvents LblM35 As System.Windows.Forms.Label
    Friend WithEvents LblM34 As System.Windows.Forms.Label
    Friend WithEvents LblM33 As System.Windows.Forms.Label
    Friend WithEvents LblM32 As System.Windows.Forms.Label
    Friend WithEvents LblM31 As System.Windows.Forms.Label
    Friend WithEvents LblM30 As System.Windows.Forms.Label
    Friend WithEvents LblM29 As System.Windows.Forms.Label
    Friend WithEvents LblM28 As System.Windows.Forms.Label
    Friend WithEvents LblM27 As System.Windows.Forms.Label
    Friend WithEvents LblM26 As System.Windows.Forms.Label
    Friend WithEvents LblM25 As System.Windows.Forms.Label
    Friend WithEvents LblM24 As System.Windows.Forms.Label
    Friend WithEvents LblM23 As System.Windows.Forms.Label
    Friend WithEvents LblM22 As System.Windows.Forms.Label
    Friend WithEvents LblM60 As System.Windows.Forms.Label
    Friend WithEvents LblM59 As System.Windows.Forms.Label
    Friend WithEvents LblM58 As System.Windows.Forms.Label
    Friend WithEvents LblM57 As System.Windows.Forms.Label
    Friend WithEvents LblM56 As System.Windows.Forms.Label
    Friend WithEvents LblM55 As System.Windows.Forms.Label
    Friend WithEvents LblM54 As System.Windows.Forms.Label
    Friend WithEvents LblM53 As System.Windows.Forms.Label
    Friend WithEvents LblM52 As System.Windows.Forms.Label
    Friend WithEvents LblM51 As System.Windows.Forms.Label
    Friend WithEvents LblM50 As System.Windows.Forms.Label
    Friend WithEvents LblM49 As System.Windows.Forms.Label
    Friend WithEvents LblM48 As System.Windows.Forms.Label
    Friend WithEvents LblM47 As System.Windows.Forms.Label
    Friend WithEvents LblM46 As System.Windows.Forms.Label
    Friend WithEvents LblM45 As System.Windows.Forms.Label
    Friend WithEvents LblM44 As System.Windows.Forms.Label
    Friend WithEvents LblM43 As System.Windows.Forms.Label
    Friend WithEvents LblM42 As System.Windows.Forms.Label
    Friend WithEvents LblM80 As System.Windows.Forms.Label
    Friend WithEvents LblM79 As System.Windows.Forms.Label
    Friend WithEvents LblM78 As System.Windows.Forms.Label
    Friend WithEvents LblM77 As System.Windows.Forms.Label
    Friend WithEvents LblM76 As System.Windows.Forms.Label
    Friend WithEvents LblM75 As System.Windows.Forms.Label
    Friend WithEvents LblM74 As System.Windows.Forms.Label
    Friend WithEvents LblM73 As System.Windows.Forms.Label
    Friend WithEvents LblM72 As System.Windows.Forms.Label
    Friend WithEvents LblM71 As System.Windows.Forms.Label
    Friend WithEvents LblM70 As System.Windows.Forms.Label
    Friend WithEvents LblM69 As System.Windows.Forms.Label
    Friend WithEvents LblM68 As System.Windows.Forms.Label
    Friend WithEvents LblM67 As System.Windows.Forms.Label
    Friend WithEvents LblM66 As System.Windows.Forms.Label
    Friend WithEvents LblM65 As System.Windows.Forms.Label
    Friend WithEvents LblM64 As System.Windows.Forms.Label
    Friend WithEvents LblM63 As System.Windows.Forms.Label
    Friend WithEvents LblM62 As System.Windows.Forms.Label
    Friend WithEvents ChkM02 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT02 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM04 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT04 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM03 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT03 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM08 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT08 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM07 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT07 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM06 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT06 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM05 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT05 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM16 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT16 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM15 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT15 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM14 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT14 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM13 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT13 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM12 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT12 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM11 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT11 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM10 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT10 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM09 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT09 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM20 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT20 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM19 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT19 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM18 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT18 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM17 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT17 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM40 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT40 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM39 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT39 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM38 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT38 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM37 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT37 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM36 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT36 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM35 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT35 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM34 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT34 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM33 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT33 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM32 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT32 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM31 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT31 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM30 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT30 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM29 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT29 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM28 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT28 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM27 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT27 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM26 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT26 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM25 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT25 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM24 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT24 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM23 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT23 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM22 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT22 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM59 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT59 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM58 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT58 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM57 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT57 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM56 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT56 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM55 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT55 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM54 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT54 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM53 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT53 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM52 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT52 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM51 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT51 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM50 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT50 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM49 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT49 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM48 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT48 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM47 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT47 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM46 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT46 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM45 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT45 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM44 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT44 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM43 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT43 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM42 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT42 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM80 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT80 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM79 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT79 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM78 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT78 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM77 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT77 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM76 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT76 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM75 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT75 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM74 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT74 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM73 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT73 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM72 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT72 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM71 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT71 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM70 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT70 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM69 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT69 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM68 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT68 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM67 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT67 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM66 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT66 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM65 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT65 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM64 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkT64 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkM63 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' A column box carries two values. Text is the column number, read with Val, so empty or
    ''' non-numeric text counts as 0. Tag is the gudt項目Data index that sub定義_Disp assigns. For
    ''' example, if entry 2 is named, entries 3 and 4 have no name, and entry 5 is named, then row 2
    ''' gets Tag 2 and row 3 gets Tag 5. Sub確定処理 and SubXML_1line_Item follow Tag back to those
    ''' entries.
    ''' </summary>
    Friend WithEvents TxtC66 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC65 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC64 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC63 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC62 As NnsTextBox.NnsTextBox
    Friend WithEvents TxtC61 As NnsTextBox.NnsTextBox
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel

    Public gblnSetFlag As Boolean   'コピー処理用



    'Fkey使用用（メニューで選択したメニューの状態に変更するので参考にしてください）
    Private Const C_F戻る As Integer = 1    'Fkeyの戻るのキーの位置で使用
    ''' <summary>
    ''' Each key position is an index into Fkey. subFkey_Function copies Fkey(1) to Fkey(24) into
    ''' CntFP, so any position used here must stay within 1 to 24.
    ''' </summary>
    Private Const C_F中止 As Integer = 3    'Fkeyの中止のキーの位置で使用
    ''' <summary>
    ''' sub処理開始 switches this key on when gblnRead_only is False and off when it is True, together
    ''' with keys 3, 8, 9 and 12.
    ''' </summary>
    Private Const C_F初期化 As Integer = 5  'Fkeyの初期化のキーの位置で使用
    Private Const C_F読込 As Integer = 8    'Fkeyの読込のキーの位置で使用
    Private Const C_F書出 As Integer = 9   'Fkeyの書出のキーの位置で使用


End Class
End Namespace

' Windows Forms import form holding its labelled controls, a file-name text box for reading, OK
' and NG output, error on/off radio buttons and count labels, alongside form-level flags and an
' XML screen-definition setup. The XML side pairs a definition file path with a Shift_JIS encoding
' and an XmlSerializer bound to XmlData, so definitions can be read into mXml画面定義. The constructor
' builds the controls and Dispose releases the component container.
Imports System.Xml
Imports System.Xml.Serialization
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export
Imports System.Runtime.InteropServices
Imports System.Text

Namespace H0492MH
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that event handlers can attach with Handles clauses.
    ''' </summary>
    Friend WithEvents lblTouroku_Co As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOK_File As System.Windows.Forms.TextBox
    Friend WithEvents lblERR_Memo As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNG_File As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRead_File As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorOnRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents rbnERROff As System.Windows.Forms.RadioButton
    Friend WithEvents lblヘッド As System.Windows.Forms.Label
    Friend WithEvents lbl種別 As System.Windows.Forms.Label
    Friend WithEvents NgCountLabel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

#Region " グローバル変数 "
    ''' <summary>DBオープンフラグ</summary>
    ''' <remarks>DBオープンしている時 True を格納します。</remarks>
    Private mblnDBOpen As Boolean
    Private mstrCommand As String            'ＳＱＬステートメント

    ''' <summary>
    ''' VB upper bound 24 gives 25 elements, indices 0 through 24.
    ''' </summary>
    Private Fkey(24) As Boolean               'ファンクションキー
    Private mblnChk_Cancel As Boolean          'Fキーの制御フラグ
    Private mblnERR_On As Boolean
    Private mblnFButton_On As Boolean
    Private mconCONTROL As New Control
    Private mlbl処理区分 As New Label
    Private mintBumon As Integer
    Private mintHasu As Integer
#End Region

#Region "XMLファイルをマップーする"
    ''' <summary>
    ''' Stays Nothing until a definition is loaded, so readers must check it first.
    ''' </summary>
    Public mXml画面定義 As XmlData = Nothing
    Public mstr画面定義_File As String = "\INI\H0492MT_振替CSV取込.xml"
    Public mstrXml画面定義_File As String '読み込むxmlファイル
    Public Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Public serializer As New XmlSerializer(GetType(XmlData))

#End Region

    ''' <summary>
    ''' Field initializers above run before InitializeComponent, so the encoding and serializer
    ''' already exist when controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer
        ' path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace

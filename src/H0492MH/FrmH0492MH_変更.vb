' Partial form that disposes its designer components and holds screen-definition state: an XmlData
' object, its relative file path, a Shift_JIS encoding, an XmlData serializer and a Boolean flag
' array.
Option Strict Off
Option Explicit On

Namespace H0492MH
Partial Public Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public mXml画面定義 As XmlData = Nothing
    Public mstr画面定義_File As String = "\INI\H0492MT_振替CSV取込.xml"
    Public Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Public serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Upper bound 24 gives 25 elements, indices 0 through 24, all False initially.
    ''' </summary>
    Private Fkey(24) As Boolean

End Class
End Namespace

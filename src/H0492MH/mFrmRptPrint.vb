Imports GrapeCity.ActiveReports

Namespace H0492MH
''' <summary>
''' The error list: the rows of gudtIDOTZ whose mintERR is not 0, under the header names of
''' gudt帳票ヘッダー項目Data(0). gintPrintType 1 shows it, 2 prints it, 3 writes the PDF to
''' gobjCommDB.mstrCSV_Write_File_Name.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled only when gintPrintType is 1; for 2 and 3 the form closes without showing the viewer.
    ''' </summary>
    Friend WithEvents Viewer1 As New Viewer.Win.Viewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.ClientSize = New Size(1012, 713)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = gHeaderTitle & " エラーリスト"
        Me.Controls.Add(Viewer1)
    End Sub

    Private Sub mFrmRptPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim rpt As New SectionReport
        Dim dtb As New DataTable
        Dim intI As Integer

        With gudt帳票ヘッダー項目Data(0)
            ' The ten header names become ten columns in this order, so the ten values added per
            ' row below must stay in the same order.
            For Each strName As String In {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4, .mstrHeaderNm5,
                                           .mstrHeaderNm6, .mstrHeaderNm7, .mstrHeaderNm8, .mstrHeaderNm9, .mstrHeaderNm10}
                dtb.Columns.Add(strName)
            Next
        End With
        ' Index 0 is skipped, and the row's first value is the array index, not a stored field.
        For intI = 1 To gudtIDOTZ.Length - 1
            With gudtIDOTZ(intI)
                If .mintERR <> 0 Then
                    ' An mintERR of 9 gives 未処理エラー; any other nonzero value, for example 3, gives
                    ' 処理エラー.
                    dtb.Rows.Add(intI, .mintSDATE, .mintKUBN, .mintTENPO, .mintATEN, .mintDENP, .mintGYO, .mlngJAN,
                                 If(.mintERR = 9, "未処理エラー", "処理エラー"), .mstrErr)
                End If
            End With
        Next

        rpt.Document.Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID
        rpt.DataSource = dtb
        ' Run renders the pages, so it must come before the document is shown, printed or
        ' exported.
        rpt.Run()

        ' Any other value leaves the form open with an empty viewer.
        Select Case gintPrintType
            Case 1
                Viewer1.Document = rpt.Document
            Case 2
                rpt.Document.Print(False, False, False)
                Me.Close()
            Case 3
                Dim pdf As New Export.Pdf.Section.PdfExport
                pdf.Export(rpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                Me.Close()
        End Select
    End Sub

End Class
End Namespace

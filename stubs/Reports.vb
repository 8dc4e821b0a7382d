' Stand-in for the reporting library that the print form uses (no registry serves it): only the
' members the program calls, under their real names. A report's rows are laid out as lines of text;
' the PDF export writes a small text PDF, and printing, a device, writes the page text to a spool
' file in the temp folder.
Imports System.Text

Namespace GrapeCity.ActiveReports
    Public Class SectionReport
        ''' <summary>A DataTable: its column names make the heading line, each row one line.</summary>
        Public Property DataSource As Object
        Public ReadOnly Property Document As New Document.SectionDocument

        Public Sub Run()
            Dim dt As DataTable = CType(DataSource, DataTable)
            Document.mlstLines.Clear()
            Document.mlstLines.Add(Document.Name)
            Document.mlstLines.Add(String.Join("  ", dt.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName)))
            For Each row As DataRow In dt.Rows
                Document.mlstLines.Add(String.Join("  ", row.ItemArray))
            Next
        End Sub
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.Document
    Public Class SectionDocument
        Public Property Name As String = "Report"
        Friend ReadOnly mlstLines As New List(Of String)

        ''' <summary>Writes the page text to Name.prn in the temp folder.</summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean, ByVal usePrintingThread As Boolean) As Boolean
            File.WriteAllLines(Path.Combine(Path.GetTempPath(), Name & ".prn"), mlstLines)
            Return True
        End Function
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.Viewer.Win
    Public Class Viewer
        Inherits UserControl
        Private ReadOnly txtPage As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill}
        Private mobjDocument As Document.SectionDocument

        Public Sub New()
            Controls.Add(txtPage)
        End Sub

        Public Property Document As Document.SectionDocument
            Get
                Return mobjDocument
            End Get
            Set(value As Document.SectionDocument)
                mobjDocument = value
                txtPage.Text = String.Join(vbCrLf, value.mlstLines)
            End Set
        End Property
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.Export.Pdf.Section
    Public Class PdfExport
        Private Const LinesPerPage As Integer = 60

        ''' <summary>One A4 page per 60 lines; the text is shown in a CID font whose codes are the
        ''' UTF-16 units, with a ToUnicode map so that text extraction gives the characters back.</summary>
        Public Sub Export(ByVal document As Document.SectionDocument, ByVal filePath As String)
            Dim lstLines As List(Of String) = document.mlstLines
            Dim intPages As Integer = Math.Max(1, (lstLines.Count + LinesPerPage - 1) \ LinesPerPage)
            Dim lstObjects As New List(Of String)
            Dim strKids As New StringBuilder
            ' Objects 1 catalog, 2 pages, 3 font, 4 CID font, 5 descriptor, 6 ToUnicode; then page and content pairs.
            For intP As Integer = 0 To intPages - 1
                strKids.Append(7 + intP * 2 & " 0 R ")
            Next
            lstObjects.Add("<< /Type /Catalog /Pages 2 0 R >>")
            lstObjects.Add("<< /Type /Pages /Kids [" & strKids.ToString() & "] /Count " & intPages & " >>")
            lstObjects.Add("<< /Type /Font /Subtype /Type0 /BaseFont /MS-Gothic /Encoding /Identity-H /DescendantFonts [4 0 R] /ToUnicode 6 0 R >>")
            lstObjects.Add("<< /Type /Font /Subtype /CIDFontType2 /BaseFont /MS-Gothic /CIDSystemInfo << /Registry (Adobe) /Ordering (Identity) /Supplement 0 >> /FontDescriptor 5 0 R /DW 1000 /W [32 126 500 65377 65439 500] >>")
            lstObjects.Add("<< /Type /FontDescriptor /FontName /MS-Gothic /Flags 4 /FontBBox [0 -140 1000 880] /ItalicAngle 0 /Ascent 880 /Descent -120 /CapHeight 700 /StemV 80 >>")
            Dim strMap As New StringBuilder("/CIDInit /ProcSet findresource begin 12 dict begin begincmap /CIDSystemInfo << /Registry (Adobe) /Ordering (UCS) /Supplement 0 >> def /CMapName /Adobe-Identity-UCS def /CMapType 2 def" & vbLf & "1 begincodespacerange <0000> <FFFF> endcodespacerange" & vbLf)
            Dim lstChars As List(Of Char) = String.Concat(lstLines).Distinct().ToList()
            For intC As Integer = 0 To lstChars.Count - 1 Step 100
                Dim lstBlock = lstChars.Skip(intC).Take(100).ToList()
                strMap.Append(lstBlock.Count & " beginbfchar" & vbLf)
                For Each chrC As Char In lstBlock
                    strMap.Append("<" & AscW(chrC).ToString("X4") & "> <" & AscW(chrC).ToString("X4") & ">" & vbLf)
                Next
                strMap.Append("endbfchar" & vbLf)
            Next
            strMap.Append("endcmap CMapName currentdict /CMap defineresource pop end end")
            lstObjects.Add(fncStream(strMap.ToString()))
            For intP As Integer = 0 To intPages - 1
                Dim strText As New StringBuilder("BT /F1 9 Tf 12 TL 36 806 Td")
                For Each strLine As String In lstLines.Skip(intP * LinesPerPage).Take(LinesPerPage)
                    strText.Append(" <" & String.Concat(strLine.Select(Function(chrC) AscW(chrC).ToString("X4"))) & "> Tj T*")
                Next
                strText.Append(" ET")
                lstObjects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & 8 + intP * 2 & " 0 R >>")
                lstObjects.Add(fncStream(strText.ToString()))
            Next

            Dim strPdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim lstOffsets As New List(Of Integer)
            For intI As Integer = 0 To lstObjects.Count - 1
                lstOffsets.Add(strPdf.Length)
                strPdf.Append(intI + 1 & " 0 obj" & vbLf & lstObjects(intI) & vbLf & "endobj" & vbLf)
            Next
            Dim intXref As Integer = strPdf.Length
            strPdf.Append("xref" & vbLf & "0 " & lstObjects.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each intOffset As Integer In lstOffsets
                strPdf.Append(intOffset.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            strPdf.Append("trailer" & vbLf & "<< /Size " & lstObjects.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & intXref & vbLf & "%%EOF" & vbLf)
            File.WriteAllText(filePath, strPdf.ToString(), Encoding.ASCII)
        End Sub

        Private Shared Function fncStream(ByVal strData As String) As String
            Return "<< /Length " & strData.Length & " >>" & vbLf & "stream" & vbLf & strData & vbLf & "endstream"
        End Function
    End Class
End Namespace

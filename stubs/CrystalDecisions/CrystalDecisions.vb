' Stand-in for Crystal Reports, a report renderer that no registry serves and that needs Windows.
' It holds only the members that the report page calls. A layout (.rpt) is a plain text file
' listing its parameter fields, one a line; the PDF is a single page of plain Helvetica text.

Namespace CrystalDecisions.Shared
    Public Enum ExportFormatType
        PortableDocFormat
    End Enum
End Namespace

Namespace CrystalDecisions.Web
    Public Class CrystalReportViewer
        Inherits System.Web.UI.Control
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Private LayoutName As String
        Private Fields As String()
        Private Rows As DataTable
        Private Values As New Dictionary(Of String, Object)

        ''' <summary>Reads the layout; a missing file or an empty path throws.</summary>
        Public Sub Load(ByVal filename As String)
            Fields = IO.File.ReadAllLines(filename)
            LayoutName = IO.Path.GetFileName(filename)
        End Sub

        ''' <summary>Releases the layout, the rows and the parameter values.</summary>
        Public Sub Close()
            Fields = Nothing
            Rows = Nothing
            Values.Clear()
        End Sub

        Public Sub SetDataSource(ByVal dataSource As DataTable)
            Rows = dataSource
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal value As Object)
            If Array.IndexOf(Fields, name) < 0 Then Throw New ArgumentException("The layout " & LayoutName & " has no parameter field " & name)
            Values(name) = value
        End Sub

        ''' <summary>Writes the layout's name, its parameter values in its order and a line a row as a PDF, then ends the response.</summary>
        Public Sub ExportToHttpResponse(ByVal formatType As CrystalDecisions.Shared.ExportFormatType, ByVal response As System.Web.HttpResponse, ByVal asAttachment As Boolean, ByVal attachmentName As String)
            Dim Lines As New List(Of String) From {LayoutName}
            For Each Field In Fields
                Lines.Add(Values(Field))
            Next
            If Rows IsNot Nothing Then
                For Each Row As DataRow In Rows.Rows
                    Lines.Add(String.Join("  ", Row.ItemArray))
                Next
            End If
            Dim Text As New System.Text.StringBuilder("BT /F1 10 Tf 14 TL 40 810 Td")
            For Each Line In Lines
                Text.Append(" (" & Line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '")
            Next
            Text.Append(" ET")
            Dim Objects = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R]/Count 1>>",
                "<</Type/Page/Parent 2 0 R/MediaBox[0 0 595 842]/Resources<</Font<</F1 4 0 R>>>>/Contents 5 0 R>>",
                "<</Type/Font/Subtype/Type1/BaseFont/Helvetica/Encoding/WinAnsiEncoding>>",
                "<</Length " & Text.Length & ">>stream" & vbLf & Text.ToString() & vbLf & "endstream"}
            Dim Pdf As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
            Dim Xref As New System.Text.StringBuilder("0000000000 65535 f " & vbLf)
            For i = 0 To Objects.Length - 1
                Xref.Append(Pdf.Length.ToString("D10") & " 00000 n " & vbLf)
                Pdf.Append(i + 1 & " 0 obj" & vbLf & Objects(i) & vbLf & "endobj" & vbLf)
            Next
            Pdf.Append("xref" & vbLf & "0 " & Objects.Length + 1 & vbLf & Xref.ToString() & "trailer<</Size " & Objects.Length + 1 & "/Root 1 0 R>>" & vbLf & "startxref" & vbLf & Pdf.Length & vbLf & "%%EOF")
            response.Clear()
            response.ContentType = "application/pdf"
            response.AddHeader("Content-Disposition", If(asAttachment, "attachment", "inline") & "; filename=" & attachmentName & ".pdf")
            response.BinaryWrite(System.Text.Encoding.GetEncoding(28591).GetBytes(Pdf.ToString()))
            response.End()
        End Sub
    End Class
End Namespace

''' <summary>
''' The start: fills the session as the rest of the program does, from the posted rows (XML) and
''' the query string, then opens the report page.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Ds As New DataSet
        Ds.ReadXml(Request.InputStream)
        Session("GlReport") = Ds.Tables(0)
        For Each Key As String In Request.QueryString
            Session(Key) = Request.QueryString(Key)
        Next
        Response.Redirect("Reports/ShowReportCrystal.aspx")
    End Sub
End Class

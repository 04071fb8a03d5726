' Turns a session-stored DataTable into a PDF report sent straight to the browser. Page_Init reads
' the session values, picks the report file and title, binds the table to Grview and puts the path
' and header texts into labels. Page_Load then reads those same controls back, so it relies on
' Init having run earlier in the same request. It loads the chosen report, fills its data source
' and text parameters, and streams the result as a PDF.
Imports CrystalDecisions.Web
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports InventoryReportClass.ClsFunction
Imports System.Web.UI


Partial Class Reports_ShowReportCrystal
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Dim Dt As New DataTable
    Dim ClsFunc As New InventoryReportClass.ClsFunction
    ''' <summary>
    ''' Set only by the Select Case blocks in Page_Init, and each request starts with them unset.
    ''' </summary>
    Dim GlPath, ReportName As String
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Dt = Session("GlReport")
        ' CInt turns a missing session value into 0, which matches no case here, so ReportName
        ' stays unset.
        Select Case CInt(Session("SelectHeaderReport"))
            Case 3
                ReportName = " Receive "
            Case 2
                ReportName = "Receive By Purchase"
            Case 4
                ReportName = " Transfer IN "
            Case 5
                ReportName = " Transfer Out "
            Case 1
                ReportName = " Purchase "
            Case 6
                ReportName = " Reduce "
        End Select
        ' Each code names one .rpt file under Reports\crystal. A missing session value becomes 0
        ' and so selects CrReceiveByDate, while any code outside 0 to 18 leaves GlPath unset.
        Select Case CInt(Session("SelectCrReport"))
            Case 0
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveByDate.rpt")
            Case 1
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveByMaterial.rpt")
            Case 2
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveByDocument.rpt")
            Case 3
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveByVendorName.rpt")
            Case 4
                GlPath = Server.MapPath("..\Reports\crystal\CrTransInDate.rpt")
            Case 5
                GlPath = Server.MapPath("..\Reports\crystal\CrTransInMaterial.rpt")
            Case 6
                GlPath = Server.MapPath("..\Reports\crystal\CrTransInDocument.rpt")
            Case 7
                GlPath = Server.MapPath("..\Reports\crystal\CrTransInLocation.rpt")
            Case 15
                GlPath = Server.MapPath("..\Reports\crystal\CrTransOutDate.rpt")
            Case 16
                GlPath = Server.MapPath("..\Reports\crystal\CrTransOutMaterial.rpt")
            Case 17
                GlPath = Server.MapPath("..\Reports\crystal\CrTransOutDocument.rpt")
            Case 18
                GlPath = Server.MapPath("..\Reports\crystal\CrTransOutLocation.rpt")
            Case 8
                GlPath = Server.MapPath("..\Reports\crystal\CrReduceByDocument.rpt")
            Case 9
                GlPath = Server.MapPath("..\Reports\crystal\CrReduceByDate.rpt")
            Case 10
                GlPath = Server.MapPath("..\Reports\crystal\CrReduceByMaterial.rpt")
            Case 11
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveSumByVendorName.rpt")
            Case 12
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveSumByDocument.rpt")
            Case 13
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveSumByDate.rpt")
            Case 14
                GlPath = Server.MapPath("..\Reports\crystal\CrReceiveSumByMaterial.rpt")

        End Select
        ' Page_Load takes its data from Grview.DataSource rather than from the session. The
        ' DataSource is not kept between requests, so it is set again on every Init.
        Grview.DataSource = Dt
        Grview.DataBind()

        ' These labels carry the chosen path and header texts from Init to Load.
        LblPath.Text = GlPath
        LblHeader.Text = ReportName
        LblHead2.Text = "Date  " & Session("ReportStartDate") & " - " & Session("ReportEndDate")
        LblMember.Text = "By : " & Session("Member")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oRpt As New ReportDocument
        Try
            ' Formats the current server time as day, full month name and year separated by " / ".
            ' The month name follows the current culture.
            Dim Today As String = Format(System.DateTime.Now, "dd / MMMM / yyyy")
            oRpt.Load(LblPath.Text)

            oRpt.SetDataSource(Grview.DataSource)
            ' Every listed report gets these same four parameters, by these names.
            oRpt.SetParameterValue("TxtHeader1", LblHeader.Text)
            oRpt.SetParameterValue("TxtHeader2", LblHead2.Text)
            oRpt.SetParameterValue("TxtMember", LblMember.Text)
            oRpt.SetParameterValue("TxtFooter1", Today)
            ' False sends the PDF for display in the browser rather than as a download.
            ' "DocumentTransfer" is the file name it carries.
            oRpt.ExportToHttpResponse(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, Response, False, "DocumentTransfer")
        Finally
            ' The export ends the response by aborting the request, so the report is closed here.
            oRpt.Close()
            oRpt.Dispose()
        End Try

    End Sub
End Class

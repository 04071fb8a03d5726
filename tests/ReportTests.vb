''' <summary>
''' Each test posts two rows to the start page of the served site (./serve) with a fresh cookie
''' jar and follows its redirect to the report page, as the program hands the session on.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Sends the same two XML rows on every call, with the given query string, and returns the
    ''' answer after the redirect has been followed.
    ''' </summary>
    Private Shared Function Report(ByVal Query As String) As HttpResponseMessage
        ' Each row comes back in the PDF as its values joined by two spaces, for example "(TI-0001
        ' 120)".
        Dim Rows As New StringContent("<Rows><Row><DocNo>TI-0001</DocNo><Qty>120</Qty></Row><Row><DocNo>TI-0002</DocNo><Qty>35</Qty></Row></Rows>", Text.Encoding.UTF8, "text/xml")
        Return New HttpClient().PostAsync("http://127.0.0.1:8080/Default.aspx?" & Query, Rows).Result
    End Function

    Private Shared Function Body(ByVal Answer As HttpResponseMessage) As String
        Return Answer.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub TransferInReportIsAnInlinePdf()
        ' Header kind 4 gives " Transfer IN ", and layout number 7 gives CrTransInLocation, the
        ' eighth name in the list in the next test.
        Dim Answer = Report("SelectHeaderReport=4&SelectCrReport=7&ReportStartDate=01/12/2026&ReportEndDate=15/12/2026&Member=Anan")
        Assert.Equal("application/pdf", Answer.Content.Headers.ContentType.MediaType)
        Assert.Equal("inline", Answer.Content.Headers.ContentDisposition.DispositionType)
        Assert.Equal("DocumentTransfer.pdf", Answer.Content.Headers.ContentDisposition.FileName)
        Dim Pdf = Body(Answer)
        Assert.EndsWith("%%EOF", Pdf)
        ' Each expected value is a PDF text string in parentheses; the printed date is built from
        ' today's clock with the same day, month-name and year format.
        For Each Expected In {"(CrTransInLocation.rpt)", "( Transfer IN )", "(Date  01/12/2026 - 15/12/2026)", "(By : Anan)", "(" & Format(Now, "dd / MMMM / yyyy") & ")", "(TI-0001  120)", "(TI-0002  35)"}
            Assert.Contains(Expected, Pdf)
        Next
    End Sub

    <Fact>
    Public Sub EachLayoutNumberAndHeaderKindGivesItsOwn()
        Dim Layouts = {"CrReceiveByDate", "CrReceiveByMaterial", "CrReceiveByDocument", "CrReceiveByVendorName", "CrTransInDate", "CrTransInMaterial", "CrTransInDocument", "CrTransInLocation", "CrReduceByDocument", "CrReduceByDate", "CrReduceByMaterial", "CrReceiveSumByVendorName", "CrReceiveSumByDocument", "CrReceiveSumByDate", "CrReceiveSumByMaterial", "CrTransOutDate", "CrTransOutMaterial", "CrTransOutDocument", "CrTransOutLocation"}
        ' Layout numbers run from 0 to 18 and index the name list directly.
        For Number = 0 To 18
            Assert.Contains("(" & Layouts(Number) & ".rpt)", Body(Report("SelectCrReport=" & Number)))
        Next
        Dim Headers = {" Purchase ", "Receive By Purchase", " Receive ", " Transfer IN ", " Transfer Out ", " Reduce "}
        ' Header kinds start at 1, so Kind - 1 picks the matching array entry.
        For Kind = 1 To 6
            Assert.Contains("(" & Headers(Kind - 1) & ")", Body(Report("SelectHeaderReport=" & Kind)))
        Next
    End Sub

    <Fact>
    Public Sub MissingValuesFallBackAndAnUnlistedLayoutFails()
        ' An empty query falls back to layout 0, an empty header and empty dates, which gives
        ' "Date   - ".
        Assert.Contains("(CrReceiveByDate.rpt) ' () ' (Date   - )", Body(Report("")))
        ' Number 19 is one past the last listed layout, so the server answers with a 500 status
        ' and sends no PDF.
        Dim Answer = Report("SelectCrReport=19")
        Assert.Equal(HttpStatusCode.InternalServerError, Answer.StatusCode)
        Assert.DoesNotContain("%PDF", Body(Answer))
    End Sub
End Class

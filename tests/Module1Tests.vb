''' <summary>
''' Checks FT_Error_Report through its ByRef text: a failure status appends its description, while
''' FT_OK sets the text to Nothing.
''' </summary>
Public Class Module1Tests

    <Fact>
    Public Sub FT_Error_ReportHandsTheReportBack()
        Dim report As String = "Open"
        Module1.FT_Error_Report(report, FT_DEVICE_NOT_FOUND)
        Assert.Equal("Open - Device Not Found", report)

        report = "Open"
        Module1.FT_Error_Report(report, FT_OK)
        Assert.Null(report)
    End Sub

End Class

Imports PrintEnvelope.PrintEnvelope

Public Class EnvelopePrinterTests

    Private Shared Function Samples(count As Integer) As PrintEnvelopeData()
        Dim data(count - 1) As PrintEnvelopeData
        For i As Integer = 0 To count - 1
            data(i) = New PrintEnvelopeData()
            data(i).FillSampleData()
        Next
        Return data
    End Function

    <Fact>
    Public Sub DrawsOnePagePerEnvelope()
        Dim doc As New PrintDocument()
        ApplyEnvelopePaperSize(doc.DefaultPageSettings, EnvelopeSize.EnvelopeE65)
        Dim printer As New EnvelopePrinter(doc, Samples(2))
        Dim preview As New PreviewPrintController()
        doc.PrintController = preview
        doc.Print()
        Assert.Equal(2, preview.GetPreviewPageInfo().Length)
    End Sub

End Class

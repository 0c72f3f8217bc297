' Opens a print preview dialog for one or more envelopes, each carrying recipient and sender
' names, addresses and postal indexes. The parameterless overload takes the stored addresses from
' AppSettings, previews them and writes them back, while the other overloads preview data the
' caller supplies. Every path ends in ShowEnvelopePreviewDialog, which sets up a landscape
' PrintDocument with the selected envelope size and hands it to FormPrintPreview.
Imports System.Drawing.Printing
Public Module PrintEnvelope
    ''' <summary>
    ''' Positions must follow the EnvelopeSize values 0 to 5, because the enum value is used
    ''' directly as the array index; the sizes are in hundredths of an inch.
    ''' </summary>
    Public EnvelopePaperSizes As PaperSize() = New PaperSize() {New PaperSize("C6", 449, 638), New PaperSize("DL", 433, 866), New PaperSize("C5", 638, 902), New PaperSize("C4", 902, 1276), New PaperSize("B4", 984, 1390), New PaperSize("ф.119", 409, 583)}
    ''' <summary>
    ''' Holds the same object as element 5 of the array.
    ''' </summary>
    Public F119PaperSize As PaperSize = EnvelopePaperSizes(EnvelopeSize.Form119)

    Public Sub ShowPrintPreview(Optional c As IWin32Window = Nothing)
        Dim data As New PrintEnvelopeData()
        data.ToName = AppSettings.GetInstance().ToName
        data.ToAddr = AppSettings.GetInstance().ToAddr
        data.ToIndex = AppSettings.GetInstance().ToIndex
        data.FromName = AppSettings.GetInstance().FromName
        data.FromAddr = AppSettings.GetInstance().FromAddr
        data.FromIndex = AppSettings.GetInstance().FromIndex

        ' The six fields are copied back after the dialog closes and then saved, so any values the
        ' data holds by then replace the stored ones.
        PreviewSingleEnvelope(c, data)

        AppSettings.GetInstance().ToName = data.ToName
        AppSettings.GetInstance().ToAddr = data.ToAddr
        AppSettings.GetInstance().ToIndex = data.ToIndex
        AppSettings.GetInstance().FromName = data.FromName
        AppSettings.GetInstance().FromAddr = data.FromAddr
        AppSettings.GetInstance().FromIndex = data.FromIndex
        AppSettings.GetInstance().Save()
    End Sub

    Public Sub ShowPrintPreview(c As IWin32Window, data As PrintEnvelopeData)
        PreviewSingleEnvelope(c, data)
    End Sub

    Public Sub ShowPrintPreview(c As IWin32Window, data As PrintEnvelopeData())
        ShowEnvelopePreviewDialog(c, data)
    End Sub

    Friend Sub PreviewSingleEnvelope(c As IWin32Window, data As PrintEnvelopeData)
        ' Wraps the single envelope in a one-element array so one dialog method serves both cases.
        Dim da As PrintEnvelopeData() = New PrintEnvelopeData(0) {}
        da(0) = data
        ShowEnvelopePreviewDialog(c, da)
    End Sub

    Friend Sub ShowEnvelopePreviewDialog(c As IWin32Window, data As PrintEnvelopeData())
        Dim ppf As FormPrintPreview
        Dim doc As New PrintDocument()

        ApplyEnvelopePaperSize(doc.DefaultPageSettings, AppSettings.GetInstance().SelectedEnvelopeSize)

        Dim ppc As New EnvelopePrinter(doc, data)

        ppf = New FormPrintPreview()
        ppf.Document = doc
        ppf.DataArr = data

        Try
            ppf.ShowDialog(c)
        Finally
            ppf.Dispose()
            ppc = Nothing

            doc.Dispose()
            doc = Nothing
        End Try

        AppSettings.GetInstance().Save()
    End Sub

    Friend Sub ApplyEnvelopePaperSize(ps As PageSettings, size As EnvelopeSize)
        ps.Landscape = True
        Dim envelopePaper As PaperSize
        If size = EnvelopeSize.Form119 Then
            envelopePaper = F119PaperSize
        Else
            envelopePaper = EnvelopePaperSizes(size)
        End If
        ' Looks for a paper size the current printer offers that matches the envelope.
        Dim printerPaper As PaperSize = PrinterHelper.FindMatchingPaperSize(envelopePaper, ps.PrinterSettings.PaperSizes)

        ' When the printer has no match, the envelope's own size is used instead.
        ps.PaperSize = If(printerPaper, envelopePaper)
    End Sub

    Public Class PrintEnvelopeData

        Public Sub New()
        End Sub
        Public ToName As String = String.Empty
        Public ToAddr As String = String.Empty
        Public ToIndex As String = String.Empty
        Public FromName As String = String.Empty
        Public FromAddr As String = String.Empty
        Public FromIndex As String = String.Empty

        Public Sub FillSampleData()
            ToName = "Его имя"
            ToAddr = "Его адрес"
            ToIndex = "000000"
            FromName = "Мое имя"
            FromAddr = "Мой адрес"
            FromIndex = "888888"
        End Sub
    End Class

    ''' <summary>
    ''' These values index EnvelopePaperSizes, so adding a value needs a matching array entry.
    ''' </summary>
    Public Enum EnvelopeSize As Integer
        EnvelopeNone = -1
        EnvelopeC6 = 0
        EnvelopeE65 = 1
        EnvelopeC5 = 2
        EnvelopeC4 = 3
        EnvelopeB4 = 4
        Form119 = 5
    End Enum

End Module

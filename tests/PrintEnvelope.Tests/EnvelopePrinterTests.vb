Imports System.Reflection
Imports PrintEnvelope.PrintEnvelope

Public Class EnvelopePrinterTests

    Private ReadOnly settings As AppSettings = AppSettings.GetInstance()

    Public Sub New()
        settings.DrawFrames = True
        settings.DrawBigDigits = True
        settings.LineUp = AppSettings.LineUpMode.ModeUpLeft
    End Sub

    <Fact>
    Public Sub DrawsOnePagePerEnvelope()
        Assert.Equal(2, Ui.Render(Ui.NewDocument(EnvelopeSize.EnvelopeE65, Ui.Samples(2))).Length)
    End Sub

    <Fact>
    Public Sub NoticeFormTakesAFrontAndABackPagePerEnvelope()
        Dim pages() As Bitmap = Ui.Render(Ui.NewDocument(EnvelopeSize.Form119, Ui.Samples(2)))
        Assert.Equal(4, pages.Length)
        Assert.False(Ui.Same(pages(0), pages(1)))
        Assert.True(Ui.Same(pages(0), pages(2)))
        Assert.True(Ui.Same(pages(1), pages(3)))
    End Sub

    <Fact>
    Public Sub WritesTheEnvelopeSizeOfThePaperToTheSettings()
        Ui.Render(Ui.NewDocument(EnvelopeSize.EnvelopeC4, Ui.Samples(1)))
        Assert.Equal(EnvelopeSize.EnvelopeC4, settings.SelectedEnvelopeSize)
        Ui.Render(Ui.NewDocument(EnvelopeSize.Form119, Ui.Samples(1)))
        Assert.Equal(EnvelopeSize.EnvelopeC4, settings.SelectedEnvelopeSize)
        ' A sheet of no envelope size takes the envelope in the settings.
        Dim onA4 As PrintDocument = Ui.NewDocument(EnvelopeSize.EnvelopeC4, Ui.Samples(1))
        onA4.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
        Assert.Single(Ui.Render(onA4))
        Assert.Equal(EnvelopeSize.EnvelopeC4, settings.SelectedEnvelopeSize)
    End Sub

    <Fact>
    Public Sub DrawsNoBigDigitsForACodeOfOtherCharacters()
        Dim data() As PrintEnvelopeData = Ui.Samples(1)
        data(0).ToIndex = " 10100"
        Assert.Single(Ui.Render(Ui.NewDocument(EnvelopeSize.EnvelopeE65, data)))
    End Sub

    ''' <summary>Where the postcode stencil, the only black on an envelope without data, lands on the sheet, in mm.</summary>
    Private Function Stencil(size As EnvelopeSize, lineUp As AppSettings.LineUpMode) As PointF
        settings.LineUp = lineUp
        Dim found As Rectangle = Ui.Find(Ui.Render(Ui.NewDocument(size, {New PrintEnvelopeData()}, "PlainPDF"), True)(0), Color.Black)
        Return New PointF(CSng(Math.Round(found.X * 25.4 / 25)), CSng(Math.Round(found.Y * 25.4 / 25)))
    End Function

    <Fact>
    Public Sub LinesUpTheEnvelopeOnTheSheetWhenThePrinterLacksItsSize()
        ' DL is a size of the plain printer: the envelope is fed as it is, and the line-up is not used.
        Assert.Equal(New PointF(10, 85), Stencil(EnvelopeSize.EnvelopeE65, AppSettings.LineUpMode.ModeUpRight))
        ' C5 is not: the envelope lies against the right edge of a landscape A4 sheet, at its top,
        ' middle or bottom.
        Assert.Equal(New PointF(297 - 229 + 10, 137), Stencil(EnvelopeSize.EnvelopeC5, AppSettings.LineUpMode.ModeUpLeft))
        Assert.Equal(New PointF(297 - 229 + 10, 137 + 24), Stencil(EnvelopeSize.EnvelopeC5, AppSettings.LineUpMode.ModeUpCenter))
        Assert.Equal(New PointF(297 - 229 + 10, 137 + 48), Stencil(EnvelopeSize.EnvelopeC5, AppSettings.LineUpMode.ModeUpRight))
        ' C4 and B4 are wider than A4: they lie on a landscape A3 sheet.
        Assert.Equal(New PointF(420 - 324 + 10, 204), Stencil(EnvelopeSize.EnvelopeC4, AppSettings.LineUpMode.ModeUpLeft))
        Assert.Equal(New PointF(420 - 353 + 10, 225), Stencil(EnvelopeSize.EnvelopeB4, AppSettings.LineUpMode.ModeUpLeft))
    End Sub

    <Fact>
    Public Sub FindsOnlyAPaperOfTheSameWidthAndHeight()
        Dim sizes As PrinterSettings.PaperSizeCollection = Ui.NewDocument(EnvelopeSize.EnvelopeE65, Ui.Samples(1), "PlainPDF").PrinterSettings.PaperSizes
        Assert.Equal("Envelope DL", PrinterHelper.FindMatchingPaperSize(New PaperSize("DL", 433, 866), sizes).PaperName)
        Assert.Null(PrinterHelper.FindMatchingPaperSize(New PaperSize("DL", 866, 433), sizes))
        Assert.Null(PrinterHelper.FindMatchingPaperSize(New PaperSize("C5", 638, 902), sizes))
    End Sub

    <Fact>
    Public Sub BreaksAddressLinesAfterPunctuationAndAtLineEnds()
        Dim printer As New EnvelopePrinter(New PrintDocument(), Ui.Samples(1))
        Dim gr As Graphics = Graphics.FromImage(New Bitmap(10, 10))
        gr.PageUnit = GraphicsUnit.Millimeter
        Dim font As New Font("Verdana", 11, FontStyle.Regular, GraphicsUnit.Point)
        Dim fit As Func(Of Single, String, Integer) = Function(width, text) CInt(GetType(EnvelopePrinter).GetMethod("GetFittingLength", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(printer, {gr, font, width, text}))
        Assert.Equal(0, fit(100, ""))
        Assert.Equal(10, fit(100, "ул. Мира 5"))
        ' A word wider than the line is kept whole.
        Assert.Equal(15, fit(5, "Петропавловская улица"))
        ' A line ends at a line break.
        Assert.Equal(6, fit(100, "Москва" & vbCrLf & "Кремль"))
        ' Too wide: the line ends after the last punctuation that fits.
        Dim wide As Single = (gr.MeasureString("ab", font).Width + gr.MeasureString("ab, c", font).Width) / 2
        Assert.Equal(3, fit(wide, "ab, cd"))
    End Sub

End Class

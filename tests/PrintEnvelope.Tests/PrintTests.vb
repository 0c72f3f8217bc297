Imports PrintEnvelope.PrintEnvelope

Public Class PrintTests

    ''' <summary>
    ''' Reset because the settings are shared and a test may have left another size.
    ''' </summary>
    Public Sub New()
        AppSettings.GetInstance().SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
    End Sub

    ''' <summary>
    ''' The second envelope gets names that no sample contains, so the PDF text proves both
    ''' envelopes were printed.
    ''' </summary>
    Private Shared Function TwoAddresses() As PrintEnvelopeData()
        Dim data() As PrintEnvelopeData = Ui.Samples(2)
        data(1).ToName = "Петров Пётр"
        data(1).ToAddr = "Садовая улица"
        data(1).FromName = "Иванов Иван"
        data(1).FromAddr = "Тула"
        Return data
    End Function

    <Fact>
    Public Sub PrintNowPrintsEveryEnvelopeAndCloses()
        ' The PDFs already present are listed first, so NewPdfText picks out only the file this
        ' print writes.
        Dim before() As String = Ui.PdfFiles()
        Dim preview As FormPrintPreview = Nothing
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                preview = p
                ' Button 0 prints without a dialog and closes the preview with DialogResult.OK.
                Ui.Click(p, 0)
            End Sub)
        ShowPrintPreview(Nothing, TwoAddresses())
        Assert.Equal(DialogResult.OK, preview.DialogResult)
        Dim text As String = Ui.NewPdfText(before)
        ' pdftotext ends each page with a form feed, so this counts one page per envelope.
        Assert.Equal(2, Ui.PageCount(text))
        For Each word As String In {"Мое", "имя", "Мой", "Его", "адрес", "Петров", "Пётр", "Садовая", "Иванов", "Тула"}
            Assert.Contains(word, text)
        Next
    End Sub

    <Fact>
    Public Sub FailedPrintShowsTheErrorAndKeepsThePreviewOpen()
        Dim data() As PrintEnvelopeData = Ui.Samples(1)
        Dim messages As New List(Of String), stillOpen As New List(Of Boolean)
        ' One of these is queued for each failed print. Each records the message shown and closes
        ' the error form.
        Dim closeError As Action(Of FormError) = Sub(f)
                                                     messages.Add(f.lblMessage.Text)
                                                     f.Close()
                                                 End Sub
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                ' The preview has drawn the envelope; its print fails on an address that is Nothing.
                data(0).ToAddr = Nothing
                ' Button 1 opens the print dialog. The step queued for a plain Form matches any
                ' form, but picks the last visible one opened, which is that dialog, and clicks
                ' its accept button.
                Ui.Click(p, 1)
                ' After the failed print the preview stays open.
                stillOpen.Add(p.Visible)
                ' Printing straight away also fails and shows the second error, and the preview
                ' then neither closes nor takes a result.
                Ui.Click(p, 0)
                stillOpen.Add(p.Visible AndAlso p.DialogResult = DialogResult.None)
                p.Close()
            End Sub).On(Of Form)(
            Sub(dialog) CType(dialog.AcceptButton, Button).PerformClick()).On(closeError).On(closeError)
        ShowPrintPreview(Nothing, data)
        Assert.Equal(2, messages.Count)
        Assert.DoesNotContain(messages, AddressOf String.IsNullOrEmpty)
        Assert.Equal({True, True}, stillOpen)
    End Sub

    <Fact>
    Public Sub PrintDialogAppliesTheSizeAgainAndPrints()
        Dim before() As String = Ui.PdfFiles()
        Dim paper As PaperSize = Nothing
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                ' The document paper is changed behind the preview's back, to a size other than
                ' the settings' DL.
                p.ctlPreview.Document.DefaultPageSettings.PaperSize = EnvelopePaperSizes(EnvelopeSize.EnvelopeC4)
                Ui.Click(p, 1)
                ' The print path applies the settings' size again, so the paper is back to DL
                ' whatever was set before.
                paper = p.ctlPreview.Document.DefaultPageSettings.PaperSize
                p.Close()
            End Sub).On(Of Form)(
            Sub(dialog) CType(dialog.AcceptButton, Button).PerformClick())
        ShowPrintPreview(Nothing, TwoAddresses())
        Assert.Equal("Envelope DL", paper.PaperName)
        Dim text As String = Ui.NewPdfText(before)
        Assert.Equal(2, Ui.PageCount(text))
        Assert.Contains("Петров", text)
    End Sub

    <Fact>
    Public Sub ARedrawAfterAPrintDrawsThePreviewAndPrintsNothing()
        Dim before() As String = Ui.PdfFiles(), printed() As String = Nothing
        Dim pages As New List(Of Bitmap)
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                ' The preview is snapshotted before printing, so it can be compared with the
                ' preview after the print.
                pages.Add(Ui.Snapshot(p.ctlPreview))
                Ui.Click(p, 1)
                ' This waits for the printed PDF to appear, so that the list taken next includes
                ' it.
                Ui.NewPdfText(before)
                printed = Ui.PdfFiles()
                ' Frames off and on again: two redraws of the same page.
                Ui.Click(p, 15)
                Ui.Click(p, 15)
                ' Two redraws after the print leave the preview unchanged.
                pages.Add(Ui.Snapshot(p.ctlPreview))
                p.Close()
            End Sub).On(Of Form)(
            Sub(dialog) CType(dialog.AcceptButton, Button).PerformClick())
        ShowPrintPreview(Nothing, Ui.Samples(1))
        ' Waiting 5 seconds finds no further PDF, so the redraws went to the preview and not to
        ' the printer.
        Assert.Null(Ui.NewPdfText(printed, 5))
        Assert.True(Ui.Same(pages(0), pages(1)))
    End Sub

    <Fact>
    Public Sub NoticeFormTogglePrintsAFrontAndABackPerEnvelope()
        Dim before() As String = Ui.PdfFiles()
        Dim states As New List(Of String)
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                Dim state As Action = Sub()
                                          Dim paper As PaperSize = p.ctlPreview.Document.DefaultPageSettings.PaperSize
                                          ' Records paper size, preview rows and whether the paper
                                          ' combo is enabled.
                                          states.Add(paper.Width & "x" & paper.Height & " " & p.ctlPreview.Rows & " " & p.cmbPaperSize.Enabled)
                                      End Sub
                ' Button 14 switches to the notice form: 409 by 583 paper, two rows of pages, and
                ' the combo disabled. The second click restores DL, one row and an enabled combo.
                Ui.Click(p, 14)
                state()
                Ui.Click(p, 14)
                state()
                ' The notice form is switched on again before printing, so the print takes a front
                ' and a back page per envelope.
                Ui.Click(p, 14)
                Ui.Click(p, 0)
            End Sub)
        ShowPrintPreview(Nothing, TwoAddresses())
        Assert.Equal({"409x583 2 False", "433x866 1 True"}, states)
        ' The front names the sender, the back the recipient.
        Dim pages() As String = Ui.NewPdfText(before).Split(ControlChars.FormFeed)
        ' Four pages end in four form feeds, so splitting gives five pieces, the last of them
        ' empty.
        Assert.Equal(5, pages.Length)
        Assert.Contains("Мое", pages(0))
        Assert.Contains("Его", pages(1))
        Assert.Contains("Иванов", pages(2))
        Assert.Contains("Петров", pages(3))
    End Sub

    <Fact>
    Public Sub NoticeFormOffGoesBackToTheSizeInTheSettingsWhenTheComboHasNone()
        ' The settings start on the notice form size, which has no entry in the paper combo.
        AppSettings.GetInstance().SelectedEnvelopeSize = EnvelopeSize.Form119
        Dim paper As PaperSize = Nothing, rows As Integer
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                Ui.Click(p, 14)
                ' Switching off falls back to the settings' size, which is still the notice form.
                ' The paper stays 409 by 583, but the preview shows one row.
                Ui.Click(p, 14)
                paper = p.ctlPreview.Document.DefaultPageSettings.PaperSize
                rows = p.ctlPreview.Rows
                ' Set back to DL before closing, so that later tests do not start on the notice
                ' form.
                AppSettings.GetInstance().SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
                p.Close()
            End Sub)
        ShowPrintPreview(Nothing, Ui.Samples(1))
        Assert.Equal(New Size(409, 583), New Size(paper.Width, paper.Height))
        Assert.Equal(1, rows)
    End Sub

End Class

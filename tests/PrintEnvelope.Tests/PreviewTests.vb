Imports PrintEnvelope.PrintEnvelope

Public Class PreviewTests

    ''' <summary>
    ''' This is the shared settings object, so whatever a test changes here stays in place for the
    ''' tests after it.
    ''' </summary>
    Private ReadOnly settings As AppSettings = AppSettings.GetInstance()

    ''' <summary>
    ''' Every test starts from DL, with frames and big digits on and the left line-up, because the
    ''' singleton keeps whatever the last test set.
    ''' </summary>
    Public Sub New()
        settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
        settings.DrawFrames = True
        settings.DrawBigDigits = True
        settings.LineUp = AppSettings.LineUpMode.ModeUpLeft
    End Sub

    ''' <summary>Opens the preview of <paramref name="count"/> sample envelopes and runs the step on it.</summary>
    Private Shared Sub Preview(count As Integer, stepOnPreview As Action(Of FormPrintPreview))
        ' The step closes the preview itself so that ShowPrintPreview returns. Done then shows the
        ' step ran, rather than the preview being shut by the 60-second cleanup.
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                stepOnPreview(p)
                p.Close()
            End Sub)
        ShowPrintPreview(Nothing, Ui.Samples(count))
        Assert.True(script.Done)
    End Sub

    <Fact>
    Public Sub ShowsTheEnvelopeOfTheSizeInTheSettings()
        ' The preview opens on the size held in the settings, not on a default.
        settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeC5
        Dim paper As PaperSize = Nothing, page As Bitmap = Nothing
        Preview(1, Sub(p)
                       ' The PaperSize measures in hundredths of an inch, so C5 comes out as 638
                       ' by 902.
                       paper = p.ctlPreview.Document.DefaultPageSettings.PaperSize
                       page = Ui.Render(p.ctlPreview.Document)(0)
                   End Sub)
        Assert.Equal(New Size(638, 902), New Size(paper.Width, paper.Height))
        ' Dark blue disappears when button 15 turns frames off. Its presence, with black, shows
        ' the page was drawn with frames and content.
        Assert.False(Ui.Find(page, Color.DarkBlue).IsEmpty)
        Assert.False(Ui.Find(page, Color.Black).IsEmpty)
    End Sub

    <Fact>
    Public Sub FramesAndDigitsTogglesRedraw()
        Dim pages As New List(Of Bitmap)
        Preview(1, Sub(p)
                       pages.Add(Ui.Render(p.ctlPreview.Document)(0))
                       ' Button 15 toggles frames, so this page has no dark blue. Button 16
                       ' toggles the big digits, so the next page differs again.
                       Ui.Click(p, 15)
                       pages.Add(Ui.Render(p.ctlPreview.Document)(0))
                       Ui.Click(p, 16)
                       pages.Add(Ui.Render(p.ctlPreview.Document)(0))
                       ' With both toggles back on, the page is byte-for-byte the PNG of the first
                       ' one, so toggling leaves no trace.
                       Ui.Click(p, 15)
                       Ui.Click(p, 16)
                       pages.Add(Ui.Render(p.ctlPreview.Document)(0))
                   End Sub)
        Assert.True(Ui.Find(pages(1), Color.DarkBlue).IsEmpty)
        Assert.False(Ui.Same(pages(1), pages(2)))
        Assert.True(Ui.Same(pages(0), pages(3)))
    End Sub

    <Fact>
    Public Sub PaperComboListsTheSizesAndSetsThePaper()
        Dim items() As String = Nothing, selected As Integer, paper As PaperSize = Nothing
        Preview(1, Sub(p)
                       ' The combo lists envelope sizes only, C6 to B4. Index 1 is DL, matching
                       ' the EnvelopeE65 set in the constructor.
                       items = p.cmbPaperSize.Items.Cast(Of String)().ToArray()
                       selected = p.cmbPaperSize.SelectedIndex
                       ' Index 3 is C4, so choosing it sets the document paper to 902 by 1276.
                       p.cmbPaperSize.SelectedIndex = 3
                       paper = p.ctlPreview.Document.DefaultPageSettings.PaperSize
                   End Sub)
        Assert.Equal(New String() {"C6 - Envelope C6", "DL - Envelope DL", "C5 - Envelope C5", "C4 - Envelope C4", "B4 - Envelope B4"}, items)
        Assert.Equal(1, selected)
        Assert.Equal(New Size(902, 1276), New Size(paper.Width, paper.Height))
    End Sub

    <Fact>
    Public Sub LineUpButtonCyclesAndItsMenuSetsOne()
        Dim modes As New List(Of AppSettings.LineUpMode), checkedRight As Boolean, image As Integer
        Preview(1, Sub(p)
                       ' Button 12 cycles the line-up: left to centre, centre to right, right back
                       ' to left.
                       For i As Integer = 1 To 3
                           Ui.Click(p, 12)
                           modes.Add(settings.LineUp)
                       Next
                       ' The menu item jumps straight to a mode, checks its own item, unchecks the
                       ' others, and sets the button to image 13.
                       p.mnuEnvLineUpRight.PerformClick()
                       modes.Add(settings.LineUp)
                       checkedRight = p.mnuEnvLineUpRight.Checked AndAlso Not p.mnuEnvLineUpLeft.Checked
                       image = p.ctlToolbar.Buttons(12).ImageIndex
                   End Sub)
        Assert.Equal({1, 2, 0, 2}, modes.Select(Function(m) CInt(m)))  ' centre, right, back to left; the menu sets right
        Assert.True(checkedRight)
        Assert.Equal(13, image)
    End Sub

    <Fact>
    Public Sub ZoomButtonsKeysAndCombo()
        Dim zooms As New List(Of Double)
        Preview(1, Sub(p)
                       ' Button 9 multiplies the zoom from 1.0 to about 1.41, and button 7 divides
                       ' it back to 1.0. The + and - keys do the same, and combo text "150%" sets
                       ' 1.5 directly.
                       Ui.Click(p, 9)
                       zooms.Add(p.ctlPreview.Zoom)
                       Ui.Click(p, 7)
                       zooms.Add(p.ctlPreview.Zoom)
                       Ui.Key(p, Keys.Add)
                       zooms.Add(p.ctlPreview.Zoom)
                       Ui.Key(p, Keys.Subtract)
                       zooms.Add(p.ctlPreview.Zoom)
                       p.cmbZoom.Text = "150%"
                       zooms.Add(p.ctlPreview.Zoom)
                   End Sub)
        Assert.Equal({1.41, 1.0, 1.41, 1.0, 1.5}, zooms.Select(Function(z) Math.Round(z, 2)))
    End Sub

    <Fact>
    Public Sub ZoomStaysWithin10And500Percent()
        Dim zooms As New List(Of Double)
        Preview(1, Sub(p)
                       ' Starting at 4, one step in would give about 5.64, and a second step would
                       ' go higher still. Both are held at 5.
                       p.ctlPreview.Zoom = 4
                       Ui.Click(p, 9)
                       Ui.Key(p, Keys.Add)
                       zooms.Add(p.ctlPreview.Zoom)
                       ' Starting at 0.12, one step out gives about 0.085, which is held at 0.1.
                       p.ctlPreview.Zoom = 0.12
                       Ui.Click(p, 7)
                       Ui.Key(p, Keys.Subtract)
                       zooms.Add(p.ctlPreview.Zoom)
                       ' Text that is not a number, or is outside the range, leaves the zoom at
                       ' the 1 set just before.
                       For Each text As String In {"abc", "600%", "5"}
                           p.ctlPreview.Zoom = 1
                           p.cmbZoom.Text = text
                           zooms.Add(p.ctlPreview.Zoom)
                       Next
                   End Sub)
        Assert.Equal({5.0, 0.1, 1.0, 1.0, 1.0}, zooms.Select(Function(z) Math.Round(z, 2)))
    End Sub

    <Fact>
    Public Sub MovesBetweenSeveralEnvelopes()
        Dim seen As New List(Of String)
        Preview(3, Sub(p)
                       ' Records the page label, the first page shown, and whether the previous
                       ' (3) and next (5) buttons are enabled.
                       Dim state As Action = Sub() seen.Add(p.lblPageNo.Text & " " & p.ctlPreview.StartPage & " " & p.ctlToolbar.Buttons(3).Enabled & " " & p.ctlToolbar.Buttons(5).Enabled)
                       state()
                       Ui.Click(p, 5)
                       state()
                       p.ctlPreview.Focus()
                       ' PageDown and PageUp step through pages like buttons 5 and 3, and the next
                       ' button is disabled on the last page.
                       Ui.Key(p, Keys.PageDown)
                       state()
                       Ui.Key(p, Keys.PageUp)
                       state()
                       Ui.Click(p, 3)
                       state()
                   End Sub)
        Assert.Equal({"Стр. 1 0 False True", "Стр. 2 1 True True", "Стр. 3 2 True False", "Стр. 2 1 True True", "Стр. 1 0 False True"}, seen)
    End Sub

    <Fact>
    Public Sub PreviewsOneEnvelopeForAnOwner()
        Dim owned As Boolean, page As String = Nothing, hasNext As Boolean
        ' The owner is disposed once the preview returns.
        Using owner As New Form()
            owner.Show()
            Dim script As Ui = New Ui().On(Of FormPrintPreview)(
                Sub(p)
                    owned = p.Owner Is owner
                    page = p.lblPageNo.Text
                    hasNext = p.ctlToolbar.Buttons(5).Enabled
                    p.Close()
                End Sub)
            Dim data As New PrintEnvelopeData()
            data.FillSampleData()
            ' This overload takes one envelope, so the preview shows a single page with Next
            ' disabled, and the preview is owned by the given form.
            ShowPrintPreview(owner, data)
        End Using
        Assert.True(owned)
        Assert.Equal("Стр. 1", page)
        Assert.False(hasNext)
    End Sub

End Class

Imports PrintEnvelope.PrintEnvelope

Public Class SettingsTests

    ''' <summary>
    ''' The singleton the preview reads and changes. The test then reads the stored values through a
    ''' separate AppSettings object.
    ''' </summary>
    Private ReadOnly settings As AppSettings = AppSettings.GetInstance()

    <Fact>
    Public Sub SettingsChangedInThePreviewComeBackAtTheNextStart()
        ' Known starting values, so each change the preview makes shows up as a difference.
        settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
        settings.DrawFrames = True
        settings.DrawBigDigits = True
        settings.ToAddr = "Невский проспект"
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                p.Bounds = New Rectangle(37, 21, 760, 580)
                p.cmbPaperSize.SelectedIndex = 2
                ' The preview is redrawn after the combo change.
                p.ctlPreview.Refresh()
                ' These switch frames and big digits off and choose the centre line-up; all three
                ' should come back when the settings are read again.
                Ui.Click(p, 15)
                Ui.Click(p, 16)
                p.mnuEnvLineUpCenter.PerformClick()
                p.Close()
            End Sub)
        ' Called with no envelope data, so the window bounds, size and toggles are the only
        ' changes to carry over.
        ShowPrintPreview(Nothing)

        ' A new AppSettings reads the stored values, as a fresh start would.
        Dim loaded As New AppSettings()
        Assert.Equal("Невский проспект", loaded.ToAddr)
        Assert.Equal(New Rectangle(37, 21, 760, 580), New Rectangle(loaded.WindowLeft, loaded.WindowTop, loaded.WindowWidth, loaded.WindowHeight))
        Assert.Equal(EnvelopeSize.EnvelopeC5, loaded.SelectedEnvelopeSize)
        Assert.False(loaded.DrawFrames)
        Assert.False(loaded.DrawBigDigits)
        Assert.Equal(AppSettings.LineUpMode.ModeUpCenter, loaded.LineUp)
    End Sub

    <Fact>
    Public Sub LoadUsesTheDefaultsWhenTheKeyIsMissing()
        Dim loaded As New AppSettings()
        ' Points the object at a key that does not exist, then sets values that differ from every
        ' default.
        loaded.AppRegistryKey = loaded.AppRegistryKey & "Missing\"
        loaded.WindowWidth = 1
        loaded.DrawFrames = False
        loaded.SelectedEnvelopeSize = EnvelopeSize.EnvelopeB4
        loaded.ToName = "Орлов"
        loaded.LineUp = AppSettings.LineUpMode.ModeUpRight
        ' Load falls back to the defaults for each value when the key is missing: width 800,
        ' frames on, DL, empty name and left line-up.
        loaded.Load()
        Assert.Equal(800, loaded.WindowWidth)
        Assert.True(loaded.DrawFrames)
        Assert.Equal(EnvelopeSize.EnvelopeE65, loaded.SelectedEnvelopeSize)
        Assert.Equal("", loaded.ToName)
        Assert.Equal(AppSettings.LineUpMode.ModeUpLeft, loaded.LineUp)
    End Sub

End Class

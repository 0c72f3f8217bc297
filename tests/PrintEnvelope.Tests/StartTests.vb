Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32
Imports PrintEnvelope.PrintEnvelope

Public Class StartTests

    ''' <summary>
    ''' Main sets the thread culture to ru-RU, so the culture is restored afterwards to keep it from
    ''' leaking into later tests. The return value is the exit code.
    ''' </summary>
    Private Shared Function Start() As Integer
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Return App.Program.Main(New String() {})
        Finally
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = culture
        End Try
    End Function

    <Fact>
    Public Sub OpensTheSavedEnvelopeAndSavesItOnClose()
        Dim settings As AppSettings = AppSettings.GetInstance()
        settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
        settings.Save()
        ' The name is written straight into the registry and read back with Load, so the preview
        ' must show what is stored and not a value held in memory.
        Registry.CurrentUser.OpenSubKey(settings.AppRegistryKey, True).SetValue("ToName", "Сидоров")
        settings.Load()
        Dim shown As String = Nothing, culture As String = Nothing
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                culture = Thread.CurrentThread.CurrentCulture.Name
                ' Button 17 opens the data dialog for the saved envelope. That dialog shows
                ' "Сидоров" and changes it.
                Ui.Click(p, 17)
                p.Close()
            End Sub).On(Of FormEnvelopeData)(
            Sub(d)
                shown = d.txtToName.Text
                d.txtToName.Text = "Кузнецов"
                d.btnOK.PerformClick()
            End Sub)

        Assert.Equal(0, Start())
        Assert.Equal("ru-RU", culture)
        Assert.Equal("Сидоров", shown)
        ' After Main returns, the edited name is in the registry, so closing the program stored
        ' it.
        Assert.Equal("Кузнецов", Registry.CurrentUser.OpenSubKey(settings.AppRegistryKey).GetValue("ToName"))
    End Sub

    <Fact>
    Public Sub ReportsAFailureAndReturns255()
        Dim settings As AppSettings = AppSettings.GetInstance()
        ' EnvelopeNone makes the start fail.
        settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeNone
        Dim reported As Form = Nothing
        ' The first form opened is recorded and closed, whatever its type.
        Dim script As Ui = New Ui().On(Of Form)(
            Sub(f)
                reported = f
                f.Close()
            End Sub)
        Try
            ' A failed start returns 255. The finally block puts DL back so later tests can start.
            Assert.Equal(255, Start())
        Finally
            settings.SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
        End Try
        ' The failure is reported in a form of its own, and no preview is opened.
        Assert.IsNotType(Of FormPrintPreview)(reported)
    End Sub

End Class

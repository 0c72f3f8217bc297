Imports System.IO
Imports System.Reflection
Imports PrintEnvelope.PrintEnvelope

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Acts on the forms a test opens, the way a person would, so no test waits for one: each step
''' waits for an open form of its type, and anything still open after 60 s is closed.
''' </summary>
Friend Class Ui
    Private ReadOnly steps As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private WithEvents timer As New Timer With {.Interval = 100}
    Private ReadOnly started As Date = Now
    Private Shared current As Ui

    Friend Sub New()
        If current IsNot Nothing Then current.timer.Stop()
        current = Me
        timer.Start()
    End Sub

    Friend Function [On](Of T As Form)(action As Action(Of T)) As Ui
        steps.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
        Return Me
    End Function

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        If (Now - started).TotalSeconds > 60 Then
            timer.Stop()
            For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                f.Close()
            Next
        ElseIf steps.Count > 0 Then
            Dim form As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) steps.Peek().Key.IsInstanceOfType(f) AndAlso f.Visible)
            If form Is Nothing Then Return
            ' Painted first, as a person sees it, with its controls: Mono's Refresh of a form
            ' paints none of them. The step is posted, not run here: Mono does not tick a timer
            ' again while its handler runs, and a step may open a modal dialog that the next step
            ' answers.
            form.Refresh()
            For Each child As Control In form.Controls
                child.Refresh()
            Next
            form.BeginInvoke(steps.Dequeue().Value, form)
        End If
    End Sub

    Friend ReadOnly Property Done As Boolean
        Get
            Return steps.Count = 0
        End Get
    End Property

    ''' <summary>Clicks a toolbar button as the toolbar does: a toggle changes state first.</summary>
    Friend Shared Sub Click(preview As FormPrintPreview, index As Integer)
        Dim button As ToolBarButton = preview.ctlToolbar.Buttons(index)
        If button.Style = ToolBarButtonStyle.ToggleButton Then button.Pushed = Not button.Pushed
        CallNonPublic(preview.ctlToolbar, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
    End Sub

    Friend Shared Sub Key(form As Form, keyCode As Keys)
        CallNonPublic(form, "OnKeyUp", New KeyEventArgs(keyCode))
    End Sub

    Friend Shared Function CallNonPublic(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Friend Shared Function Samples(count As Integer) As PrintEnvelopeData()
        Dim data(count - 1) As PrintEnvelopeData
        For i As Integer = 0 To count - 1
            data(i) = New PrintEnvelopeData()
            data(i).FillSampleData()
        Next
        Return data
    End Function

    Friend Shared Function NewDocument(size As EnvelopeSize, data() As PrintEnvelopeData, Optional printerName As String = "PDF") As PrintDocument
        ' Mono keeps the first PrinterSettings made as the default printer's, shares its paper list
        ' with each later one, and refills that list in place when one is first set to another
        ' printer. So the document's is not the first, and takes another printer with a list of
        ' its own.
        Dim first As New PrinterSettings()
        Dim doc As New PrintDocument()
        If printerName <> first.PrinterName Then
            GetType(PrinterSettings).GetField("paper_sizes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(doc.PrinterSettings, Nothing)
            doc.PrinterSettings.PrinterName = printerName
        End If
        ApplyEnvelopePaperSize(doc.DefaultPageSettings, size)
        Dim printer As New EnvelopePrinter(doc, data)
        Return doc
    End Function

    ''' <summary>
    ''' Draws the document's pages into images, as the preview does, or on a sheet like a
    ''' printer's: landscape A3 at 25 dpi, narrower in pixels than the page bounds, so that the
    ''' printer's margins and AlignPage are used.
    ''' </summary>
    Friend Shared Function Render(doc As PrintDocument, Optional onSheet As Boolean = False) As Bitmap()
        Dim saved As PrintController = doc.PrintController
        Dim preview As New PreviewPrintController()
        Dim sheets As New SheetPrintController()
        doc.PrintController = If(onSheet, CType(sheets, PrintController), preview)
        doc.Print()
        doc.PrintController = saved
        If onSheet Then Return sheets.Pages.ToArray()
        Return preview.GetPreviewPageInfo().Select(Function(p) New Bitmap(p.Image)).ToArray()
    End Function

    Private Class SheetPrintController
        Inherits PrintController
        Friend ReadOnly Pages As New List(Of Bitmap)

        Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
            Dim sheet As New Bitmap(413, 292)
            sheet.SetResolution(25, 25)
            Pages.Add(sheet)
            Return Graphics.FromImage(sheet)
        End Function
    End Class

    ''' <summary>The bounds of the pixels of one colour.</summary>
    Friend Shared Function Find(image As Bitmap, colour As Color) As Rectangle
        Dim found As Rectangle = Rectangle.Empty
        For y As Integer = 0 To image.Height - 1
            For x As Integer = 0 To image.Width - 1
                If image.GetPixel(x, y).ToArgb() = colour.ToArgb() Then
                    found = If(found.IsEmpty, New Rectangle(x, y, 1, 1), Rectangle.Union(found, New Rectangle(x, y, 1, 1)))
                End If
            Next
        Next
        Return found
    End Function

    Friend Shared Function Same(a As Bitmap, b As Bitmap) As Boolean
        Dim pngA As New IO.MemoryStream(), pngB As New IO.MemoryStream()
        a.Save(pngA, Imaging.ImageFormat.Png)
        b.Save(pngB, Imaging.ImageFormat.Png)
        Return pngA.ToArray().SequenceEqual(pngB.ToArray())
    End Function

    ''' <summary>The control as it paints itself.</summary>
    Friend Shared Function Snapshot(control As Control) As Bitmap
        Dim image As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(image, New Rectangle(Point.Empty, control.Size))
        Return image
    End Function

    Friend Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Friend Shared Function PdfFiles() As String()
        Return If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), New String() {})
    End Function

    ''' <summary>
    ''' Waits up to <paramref name="seconds"/> for cups-pdf to write one PDF that is not in
    ''' <paramref name="before"/>, and returns its text (pdftotext ends each page with a form
    ''' feed), or Nothing.
    ''' </summary>
    Friend Shared Function NewPdfText(before() As String, Optional seconds As Integer = 30) As String
        For i As Integer = 1 To seconds * 5
            Dim added() As String = PdfFiles().Except(before).ToArray()
            If added.Length > 0 Then
                Threading.Thread.Sleep(1000)
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & added(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return text
            End If
            Threading.Thread.Sleep(200)
        Next
        Return Nothing
    End Function

    Friend Shared Function PageCount(pdfText As String) As Integer
        Return pdfText.Count(Function(c) c = ControlChars.FormFeed)
    End Function
End Class

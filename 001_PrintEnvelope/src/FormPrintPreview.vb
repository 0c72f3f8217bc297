' Shows a print preview of a set of envelope records and prints them. On load it restores the
' window from AppSettings, lays a label and two combos over toolbar button slots, counts installed
' printers, and either hides the preview or binds the document and fills the paper list. Toolbar,
' key and menu handlers change shared state: the current envelope index, the envelope/F119 mode
' flag, the zoom and the document's paper size. ShowCurrentEnvelope then refreshes labels, button
' states and the status bar from that state. Printing puts a printing controller on the document
' only around Print and removes it afterwards.
Option Strict On
Option Explicit On 

Imports System.Drawing.Printing

Public Class FormPrintPreview

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Toolbar buttons indexes
    Private Enum ToolbarButtonIndex
        ''' <summary>
        ''' Each value is a position in ctlToolbar.Buttons, separators included; IndexOf in
        ''' ctlToolbar_ButtonClick and Buttons.Item elsewhere depend on it, so reordering the
        ''' designer's buttons needs the same change here.
        ''' </summary>
        PrintNow = 0
        PrintDialog = 1
        Separator1 = 2
        PrevPage = 3
        PageNo = 4
        NextPage = 5
        Separator2 = 6
        ZoomOut = 7
        ZoomIndicator = 8
        ZoomIn = 9
        Separator3 = 10
        EnvelopeSize = 11
        EnvelopeLineUp = 12
        Separator4 = 13
        EnvelopeOrF119 = 14
        ShowFrames = 15
        ShowBigDigits = 16
        EditEnvelopeData = 17
        Separator5 = 18
        Close = 19
    End Enum

    Protected m_Document As PrintDocument
    Protected m_DataArr() As PrintEnvelope.PrintEnvelopeData
    ''' <summary>
    ''' Holds Integer.MaxValue until Load replaces it with the length of m_DataArr; m_EnvCount - 1
    ''' is then the last valid value of m_CurrentEnv.
    ''' </summary>
    Protected m_EnvCount As Integer = Integer.MaxValue
    ''' <summary>
    ''' Zero-based index into m_DataArr; the preview's StartPage is this value, or twice it in F119
    ''' mode, where each envelope takes two pages.
    ''' </summary>
    Protected m_CurrentEnv As Integer = 0
    ''' <summary>
    ''' Set in Load when no printer is found; the Paint handler reads it once to warn and close.
    ''' </summary>
    Protected m_okNoPrinter As Boolean = False
    ''' <summary>
    ''' Also hands the document to the preview if the control already exists; Load assigns it again
    ''' before showing.
    ''' </summary>
    Public WriteOnly Property Document() As PrintDocument
        Set(ByVal Value As PrintDocument)
            m_Document = Value
            If Not ctlPreview Is Nothing Then ctlPreview.Document = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, because Load reads its length with GetLength(0).
    ''' </summary>
    Public WriteOnly Property DataArr() As PrintEnvelope.PrintEnvelopeData()
        Set(ByVal Value As PrintEnvelope.PrintEnvelopeData())
            m_DataArr = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the size and location handlers from writing settings while Load applies them;
    ''' otherwise assigning Width would raise SizeChanged and store the designer's Height before the
    ''' saved one is set.
    ''' </summary>
    Private _okFormInitComplete As Boolean = False
    ''' <summary>
    ''' In F119 mode the paper is PrintEnvelope.F119PaperSize, the preview shows two rows, StartPage
    ''' advances by two per envelope and the paper combo is disabled.
    ''' </summary>
    Protected m_okEnvelopeOrF119 As Boolean = False
    Private Const EnvelopePageMarginTopCm As Integer = 11

    Private Sub FormPrintPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '####################
        '# Восстановить положение окна из конфигурации
        Me.Width() = AppSettings.GetInstance().WindowWidth
        Me.Height() = AppSettings.GetInstance().WindowHeight
        Me.Left() = AppSettings.GetInstance().WindowLeft
        Me.Top() = AppSettings.GetInstance().WindowTop
        ' Maximized is applied after the normal bounds, so restoring the window returns it to the
        ' saved size and position.
        If AppSettings.GetInstance().WindowMaximized Then WindowState = FormWindowState.Maximized

        '# Отметить, что дальнейшие изменения размера и положения надо записывать в конфигурацию
        _okFormInitComplete = True

        '# Разместить элементы поверх кнопок ToolBar'а
        With ctlToolbar.Buttons.Item(ToolbarButtonIndex.PageNo).Rectangle
            ' The toolbar button only reserves space; the label is placed exactly over its
            ' rectangle and raised above it.
            lblPageNo.Location = .Location
            lblPageNo.Size = .Size

            lblPageNo.BringToFront()
        End With
        With ctlToolbar.Buttons.Item(ToolbarButtonIndex.ZoomIndicator).Rectangle
            cmbZoom.Left() = .Left()
            ' Centres the combo vertically in the button: a 22-pixel button and a 21-pixel combo
            ' give an offset of 1 \ 2 = 0.
            cmbZoom.Top() = .Top() + (.Height - cmbZoom.Height) \ 2
            cmbZoom.Size() = .Size
            cmbZoom.BringToFront()
        End With
        With ctlToolbar.Buttons.Item(ToolbarButtonIndex.EnvelopeSize).Rectangle
            cmbPaperSize.Left() = .Left()
            cmbPaperSize.Top() = .Top() + (.Height - cmbPaperSize.Height) \ 2
            cmbPaperSize.Size = .Size
            cmbPaperSize.BringToFront()
        End With

        '# Настроить контрол предварительного просмотра
        m_EnvCount = m_DataArr.GetLength(0)

        Dim nmPrinters As Integer = 0
        Try
            ' Any failure while listing printers is treated as having none.
            nmPrinters = PrinterSettings.InstalledPrinters.Count
        Catch
        End Try
        m_okNoPrinter = (nmPrinters <= 0)

        '# Показать предварительный просмотр
        If m_okNoPrinter Then
            ' With no printer the preview stays hidden and the first Paint shows the warning and
            ' closes the form.
            ctlPreview.Visible = False
        ElseIf Not m_Document Is Nothing Then
            ctlPreview.Document = m_Document
            ShowCurrentEnvelope()
            ReloadPaperList()
        End If
    End Sub

    Private Sub FormPrintPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If m_okNoPrinter Then
            ' Cleared first, so that the paints while the warning is open show no other.
            m_okNoPrinter = False
            MessageDialogs.ShowWarning(Me, "Принтер не установлен." & vbCrLf _
                & "Для того чтобы печатать, необходимо установить принтер.")
            ' The warning is raised from Paint, after Load, so it appears over the window already
            ' shown, and Close then ends the preview.
            Me.Close()
        End If
    End Sub

    Private Sub FormPrintPreview_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged, MyBase.LocationChanged
        If Not _okFormInitComplete Then Return

        ' A minimized window leaves the saved maximized flag unchanged.
        If WindowState <> FormWindowState.Minimized Then
            '# Определить, что окно максимизировано
            AppSettings.GetInstance().WindowMaximized = (WindowState = FormWindowState.Maximized)
        End If
        ' Size and position are stored only in the normal state, so maximized bounds never
        ' overwrite the restorable ones.
        If WindowState = FormWindowState.Normal Then
            '# Записать новый размер окна в конфигурацию
            AppSettings.GetInstance().WindowWidth = Me.Width
            AppSettings.GetInstance().WindowHeight = Me.Height
            '# Записать новое положение окна в конфигурацию
            AppSettings.GetInstance().WindowLeft = Me.Left
            AppSettings.GetInstance().WindowTop = Me.Top
        End If
    End Sub

    ''' <summary>
    ''' Appends one combo item per EnvelopeSize value from EnvelopeC6 to EnvelopeB4, so an item's
    ''' index is also its index into PrintEnvelope.EnvelopePaperSizes, which
    ''' cmbPaperSize_SelectedIndexChanged relies on.
    ''' </summary>
    Private Sub ReloadPaperList()
        '# В ComboBox "Paper" занести размер конвертов
        Dim i As PrintEnvelope.EnvelopeSize = PrintEnvelope.EnvelopeSize.EnvelopeC6
        Do
            Dim envelopePaper As PaperSize = PrintEnvelope.EnvelopePaperSizes(i)
            Dim printerPaper As PaperSize = Nothing
            If Not IsNothing(m_Document) Then
                ' The item text adds the printer's own name for the matching size when the printer
                ' has one.
                printerPaper = PrinterHelper.FindMatchingPaperSize(envelopePaper, m_Document.PrinterSettings.PaperSizes)
            End If
            If Not IsNothing(printerPaper) Then
                cmbPaperSize.Items.Add(envelopePaper.PaperName & " - " & printerPaper.PaperName)
            Else
                cmbPaperSize.Items.Add(envelopePaper.PaperName)
            End If

            '# Выделить текущий размер документа
            If Not IsNothing(m_Document) Then
                printerPaper = m_Document.DefaultPageSettings.PaperSize()
                ' Matches by width and height rather than by name. If no size matches, nothing
                ' is selected. Selecting an entry raises cmbPaperSize_SelectedIndexChanged, which
                ' writes the printer's matching size back to the document.
                If (printerPaper.Width = envelopePaper.Width) AndAlso (printerPaper.Height = envelopePaper.Height) Then
                    cmbPaperSize.SelectedIndex = cmbPaperSize.Items.Count - 1
                End If
            End If

            ' Option Strict forbids converting Integer to an enum implicitly, hence the CType on
            ' the incremented value.
            i = CType(i + 1, PrintEnvelope.EnvelopeSize)
        Loop While i <= PrintEnvelope.EnvelopeSize.EnvelopeB4
    End Sub

    ''' <summary>
    ''' The selected index is used directly as the index into EnvelopePaperSizes; the envelope's own
    ''' PaperSize is used when the printer has no matching size.
    ''' </summary>
    Private Sub cmbPaperSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPaperSize.SelectedIndexChanged
        If IsNothing(m_Document) Then Return

        '# Установить размер конверта
        Dim envelopePaper As PaperSize = PrintEnvelope.EnvelopePaperSizes(cmbPaperSize.SelectedIndex)
        Dim printerPaper As PaperSize = PrinterHelper.FindMatchingPaperSize(envelopePaper, m_Document.PrinterSettings.PaperSizes)
        If printerPaper Is Nothing Then printerPaper = envelopePaper
        m_Document.DefaultPageSettings.PaperSize = printerPaper
        ctlPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached to a menu item; the item's Index
    ''' within its menu selects the envelope size, and its text becomes the toolbar button's
    ''' caption.
    ''' </summary>
    Private Sub mnuPaperSize_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As MenuItem = CType(sender, MenuItem)
        If IsNothing(m_Document) Then Return

        '# Установить размер конверта
        Dim envelopePaper As PaperSize = PrintEnvelope.EnvelopePaperSizes(item.Index)
        Dim printerPaper As PaperSize = PrinterHelper.FindMatchingPaperSize(envelopePaper, m_Document.PrinterSettings.PaperSizes)
        If printerPaper Is Nothing Then printerPaper = envelopePaper
        m_Document.DefaultPageSettings.PaperSize = printerPaper
        ctlPreview.InvalidatePreview()

        ctlToolbar.Buttons.Item(ToolbarButtonIndex.EnvelopeSize).Text = item.Text
    End Sub

    ''' <summary>
    ''' Refreshes every indicator from the current state; each handler that changes navigation,
    ''' zoom, mode or alignment calls it afterwards.
    ''' </summary>
    Private Sub ShowCurrentEnvelope()
        If Not Visible Then Return
        lblPageNo.Text = "Стр. " & CStr(m_CurrentEnv + 1)

        ctlStatusbarPageNo.Text = "Страница: " & CStr(m_CurrentEnv + 1)

        If ctlToolbar.Buttons.Count >= 4 Then
            ' The enabled states are the only bound on toolbar paging, because ButtonClick changes
            ' m_CurrentEnv without checking; with 3 envelopes and index 2, Next is disabled.
            ctlToolbar.Buttons(ToolbarButtonIndex.PrevPage).Enabled = m_CurrentEnv > 0
            ctlToolbar.Buttons(ToolbarButtonIndex.NextPage).Enabled = m_CurrentEnv < m_EnvCount - 1

            ctlToolbar.Buttons(ToolbarButtonIndex.ShowFrames).Pushed = AppSettings.GetInstance().DrawFrames
            ctlToolbar.Buttons(ToolbarButtonIndex.ShowBigDigits).Pushed = AppSettings.GetInstance().DrawBigDigits
        End If
        ' Zoom 0.75 shows as "75%". Setting the text raises cmbZoom_TextChanged, which parses it
        ' back, so after Zoom In from 100% the zoom 1.4142 is shown as "141%" and becomes 1.41.
        cmbZoom.Text = CStr(CInt(ctlPreview.Zoom * 100)) & "%"
        ctlStatusbarZoom.Text = "Масштаб: " & CStr(CInt(ctlPreview.Zoom * 100)) & "%"
        If Not IsNothing(m_Document) Then
            ctlStatusbarPrinter.Text = m_Document.DefaultPageSettings.PrinterSettings.PrinterName
        End If

        ' In F119 mode the paper is fixed, so choosing an envelope size is blocked.
        cmbPaperSize.Enabled = Not m_okEnvelopeOrF119

        mnuEnvLineUpLeft.Checked = AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpLeft
        mnuEnvLineUpCenter.Checked = AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpCenter
        mnuEnvLineUpRight.Checked = AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpRight

        ' The alignment icon is taken from the image list at an offset of 11 from the LineUpMode
        ' value.
        ctlToolbar.Buttons.Item(ToolbarButtonIndex.EnvelopeLineUp).ImageIndex = CInt(AppSettings.GetInstance().LineUp) + 11
    End Sub

    Private Sub ctlToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolbar.ButtonClick
        ' The clicked button's position is mapped to ToolbarButtonIndex.
        Select Case CType(ctlToolbar.Buttons.IndexOf(e.Button), ToolbarButtonIndex)
            Case ToolbarButtonIndex.PrintNow
                PrintDocumentAndClose()

            Case ToolbarButtonIndex.PrintDialog
                PrintWithPrintDialog()

            Case ToolbarButtonIndex.ZoomOut
                ' Each step divides or multiplies by the square root of 2, so two steps halve or
                ' double the zoom; the result is kept within 0.1 to 5, so 0.12 / 1.414 = 0.085
                ' becomes 0.1.
                Dim dblZoom As Double = ctlPreview.Zoom / Math.Sqrt(2)
                ctlPreview.Zoom = If(dblZoom >= 0.1, dblZoom, 0.1)

            Case ToolbarButtonIndex.ZoomIn
                Dim dblZoom As Double = ctlPreview.Zoom * Math.Sqrt(2)
                ctlPreview.Zoom = If(dblZoom <= 5, dblZoom, 5.0)

            Case ToolbarButtonIndex.PrevPage
                ' No bounds check here: the Prev/Next buttons are disabled by ShowCurrentEnvelope
                ' at the ends.
                m_CurrentEnv -= 1
                ctlPreview.StartPage = m_CurrentEnv * If(m_okEnvelopeOrF119, 2, 1)

            Case ToolbarButtonIndex.NextPage
                m_CurrentEnv += 1
                ctlPreview.StartPage = m_CurrentEnv * If(m_okEnvelopeOrF119, 2, 1)

            Case ToolbarButtonIndex.EnvelopeOrF119
                m_okEnvelopeOrF119 = Not m_okEnvelopeOrF119
                If m_okEnvelopeOrF119 Then
                    ' Envelope 3 maps to StartPage 6, two pages per envelope shown in two rows.
                    m_Document.DefaultPageSettings.PaperSize() = PrintEnvelope.F119PaperSize
                    ctlPreview.StartPage = m_CurrentEnv * 2
                    ctlPreview.Rows = 2
                Else
                    ' Leaving notification mode restores the envelope size chosen in the
                    ' combo, or the size in the settings when the combo has none selected.
                    Dim envelopePaper As PaperSize = PrintEnvelope.EnvelopePaperSizes(If(cmbPaperSize.SelectedIndex < 0, AppSettings.GetInstance().SelectedEnvelopeSize, cmbPaperSize.SelectedIndex))
                    Dim printerPaper As PaperSize = PrinterHelper.FindMatchingPaperSize(envelopePaper, m_Document.PrinterSettings.PaperSizes)
                    If printerPaper Is Nothing Then printerPaper = envelopePaper
                    m_Document.DefaultPageSettings.PaperSize = printerPaper
                    ctlPreview.Rows = 1
                    ' Back to one page per envelope, so StartPage equals the envelope index again.
                    ctlPreview.StartPage = m_CurrentEnv
                End If
                ctlPreview.InvalidatePreview()

            Case ToolbarButtonIndex.ShowFrames
                '# Отобразить границы ячеек конверта
                AppSettings.GetInstance().DrawFrames = e.Button.Pushed

                ctlPreview.InvalidatePreview()

            Case ToolbarButtonIndex.ShowBigDigits
                '# Рисовать цифры индекса крупными цифрами
                AppSettings.GetInstance().DrawBigDigits = e.Button.Pushed

                ctlPreview.InvalidatePreview()

            Case ToolbarButtonIndex.EditEnvelopeData
                '# Редактировать адреса отправителя/получателя
                EditEnvelopeData()

            Case ToolbarButtonIndex.EnvelopeLineUp
                '# Выравнивание адресов на конверте
                AppSettings.GetInstance().LineUp = CType(CInt(AppSettings.GetInstance().LineUp) + 1, AppSettings.LineUpMode)
                If AppSettings.GetInstance().LineUp > AppSettings.LineUpMode.ModeUpRight _
                    Then AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpLeft

            Case ToolbarButtonIndex.Close
                Me.Close()

        End Select
        ' Runs after every button, Close included, so the indicators always match the new state.
        ShowCurrentEnvelope()
    End Sub

    Private Sub cmbZoom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZoom.TextChanged
        ' Accepts "150%" or "150"; values outside 10 to 500, the same bounds as the toolbar clamp
        ' of 0.1 to 5, are ignored and leave the zoom unchanged.
        Dim strZoom As String = cmbZoom.Text.Replace("%", "")
        If Not IsNumeric(strZoom) Then Return
        Dim dblZoom As Double = Double.Parse(strZoom)
        If dblZoom < 10 Or dblZoom > 500 Then Return

        ctlPreview.Zoom = dblZoom / 100
        ShowCurrentEnvelope()
        ' Focus goes back to the preview because KeyUp pages only while the preview contains
        ' focus.
        ctlPreview.Focus()
    End Sub

    Private Sub FormPrintPreview_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim dblZoom As Double

        '# Поддержка клавиш "+" и "-" для увеличения/уменьшения изображения
        If e.KeyValue = Keys.Add Then
            dblZoom = ctlPreview.Zoom * (Math.Sqrt(2))
            ctlPreview.Zoom = If(dblZoom <= 5, dblZoom, 5.0)
        ElseIf e.KeyValue = Keys.Subtract Then
            dblZoom = ctlPreview.Zoom / (Math.Sqrt(2))
            ctlPreview.Zoom = If(dblZoom >= 0.1, dblZoom, 0.1)
        End If
        ' Rewritten after every key release, which passes through cmbZoom_TextChanged and
        ' refreshes the indicators.
        cmbZoom.Text = CStr(CInt(ctlPreview.Zoom * 100)) & "%"

        If ctlPreview.ContainsFocus Then
            ' Unlike the toolbar path, keyboard paging checks both ends itself.
            If e.KeyValue = Keys.PageDown AndAlso m_CurrentEnv < m_EnvCount - 1 Then
                m_CurrentEnv += 1
                ctlPreview.StartPage = m_CurrentEnv * If(m_okEnvelopeOrF119, 2, 1)
            End If

            If e.KeyValue = Keys.PageUp AndAlso m_CurrentEnv > 0 Then
                m_CurrentEnv -= 1
                ctlPreview.StartPage = m_CurrentEnv * If(m_okEnvelopeOrF119, 2, 1)
            End If

            ShowCurrentEnvelope()
        End If
    End Sub

    Private Sub PrintDocumentAndClose()
        Try
            ' The printing controller is on the document for this print alone. Mono's
            ' PrintPreviewControl leaves its preview controller there, so the pages would not reach
            ' the printer; and it draws the preview with any controller of this kind that it
            ' finds there, so a redraw would print. Finally takes it off again.
            m_Document.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController())
            m_Document.Print()
            ' Setting DialogResult to OK closes the modal form after a successful print; None
            ' after an error keeps it open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageDialogs.ShowErrorDialog(ex)
            Me.DialogResult = Windows.Forms.DialogResult.None
        Finally
            m_Document.PrintController = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The dialog can change printer and settings, so afterwards the paper is applied again:
    ''' Form119 in F119 mode, otherwise the envelope size saved in AppSettings, not the combo
    ''' selection.
    ''' </summary>
    Private Sub PrintWithPrintDialog()
        '# Вызвать стандартный диалог печати для выбора принтера
        Dim dlgPrint As New System.Windows.Forms.PrintDialog
        dlgPrint.Document = m_Document
        If dlgPrint.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If m_okEnvelopeOrF119 Then
                PrintEnvelope.ApplyEnvelopePaperSize(m_Document.DefaultPageSettings, PrintEnvelope.EnvelopeSize.Form119)
            Else
                PrintEnvelope.ApplyEnvelopePaperSize(m_Document.DefaultPageSettings, AppSettings.GetInstance().SelectedEnvelopeSize)
            End If
            ' As in PrintDocumentAndClose: the printing controller for this print alone, taken
            ' off again so that the preview's redraws don't print, and a failed print shown.
            Try
                m_Document.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController())
                m_Document.Print()
            Catch ex As Exception
                MessageDialogs.ShowErrorDialog(ex)
            Finally
                m_Document.PrintController = Nothing
            End Try
        End If
        ' Disposed whether or not the user confirmed the dialog.
        dlgPrint.Dispose()
    End Sub

    Private Sub EditEnvelopeData()
        Dim frmData As New FormEnvelopeData
        '# PrintPreviewControl не поддерживает свойство StartRow - вычислить номер конверта самим
        Dim EnvNo As Integer = CInt(ctlPreview.StartPage / If(m_okEnvelopeOrF119, 2, 1))
        frmData.Data = m_DataArr(EnvNo)

        If frmData.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only a confirmed edit redraws the preview.
            ctlPreview.InvalidatePreview()
        End If
        frmData.Dispose()
    End Sub

    Private Sub mnuEnvLineUpLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnvLineUpLeft.Click
        ' The menu sets the alignment directly instead of cycling as the toolbar button does, then
        ' refreshes the check marks and icon.
        AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpLeft
        ShowCurrentEnvelope()
    End Sub

    Private Sub mnuEnvLineUpCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnvLineUpCenter.Click
        AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpCenter
        ShowCurrentEnvelope()
    End Sub

    Private Sub mnuEnvLineUpRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnvLineUpRight.Click
        AppSettings.GetInstance().LineUp = AppSettings.LineUpMode.ModeUpRight
        ShowCurrentEnvelope()
    End Sub

End Class

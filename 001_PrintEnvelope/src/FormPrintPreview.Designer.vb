Partial Class FormPrintPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents ilsCommands As System.Windows.Forms.ImageList
    Friend WithEvents mnuZoom As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaperSize As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPaperC6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaperDL As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaperC5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaperC4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaperB4 As System.Windows.Forms.MenuItem
    Friend WithEvents ctlStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents ctlStatusbarPageNo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ctlStatusbarZoom As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ctlStatusbarStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ctlStatusbarPrinter As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuEnvelopeLineUp As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEnvLineUpLeft As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnvLineUpCenter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnvLineUpRight As System.Windows.Forms.MenuItem
    Friend WithEvents ctlToolbar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbPrintNow As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrintDialog As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrevPage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPageNo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNextPage As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbZoomIndicator As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEnvelopeSize As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEnvelopeLineup As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEnvelopeOrF119 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDrawFrames As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDrawBigDigits As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEnvelopeData As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbClose As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblPageNo As System.Windows.Forms.Label
    Friend WithEvents cmbPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmbZoom As System.Windows.Forms.ComboBox
    Friend WithEvents ctlPreview As System.Windows.Forms.PrintPreviewControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormPrintPreview))
        Me.mnuEnvelopeLineUp = New System.Windows.Forms.ContextMenu
        Me.mnuEnvLineUpLeft = New System.Windows.Forms.MenuItem
        Me.mnuEnvLineUpCenter = New System.Windows.Forms.MenuItem
        Me.mnuEnvLineUpRight = New System.Windows.Forms.MenuItem
        Me.ilsCommands = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuPaperSize = New System.Windows.Forms.ContextMenu
        Me.mnuPaperC6 = New System.Windows.Forms.MenuItem
        Me.mnuPaperDL = New System.Windows.Forms.MenuItem
        Me.mnuPaperC5 = New System.Windows.Forms.MenuItem
        Me.mnuPaperC4 = New System.Windows.Forms.MenuItem
        Me.mnuPaperB4 = New System.Windows.Forms.MenuItem
        Me.mnuZoom = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.ctlStatusBar = New System.Windows.Forms.StatusBar
        Me.ctlStatusbarStatus = New System.Windows.Forms.StatusBarPanel
        Me.ctlStatusbarPrinter = New System.Windows.Forms.StatusBarPanel
        Me.ctlStatusbarPageNo = New System.Windows.Forms.StatusBarPanel
        Me.ctlStatusbarZoom = New System.Windows.Forms.StatusBarPanel
        Me.ctlToolbar = New System.Windows.Forms.ToolBar
        Me.tbbPrintNow = New System.Windows.Forms.ToolBarButton
        Me.tbbPrintDialog = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbbPrevPage = New System.Windows.Forms.ToolBarButton
        Me.tbbPageNo = New System.Windows.Forms.ToolBarButton
        Me.tbbNextPage = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomOut = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomIndicator = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomIn = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.tbbEnvelopeSize = New System.Windows.Forms.ToolBarButton
        Me.tbbEnvelopeLineup = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.tbbEnvelopeOrF119 = New System.Windows.Forms.ToolBarButton
        Me.tbbDrawFrames = New System.Windows.Forms.ToolBarButton
        Me.tbbDrawBigDigits = New System.Windows.Forms.ToolBarButton
        Me.tbbEnvelopeData = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.tbbClose = New System.Windows.Forms.ToolBarButton
        Me.lblPageNo = New System.Windows.Forms.Label
        Me.cmbPaperSize = New System.Windows.Forms.ComboBox
        Me.cmbZoom = New System.Windows.Forms.ComboBox
        Me.ctlPreview = New System.Windows.Forms.PrintPreviewControl
        CType(Me.ctlStatusbarStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlStatusbarPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlStatusbarPageNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlStatusbarZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlToolbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuEnvelopeLineUp
        '
        Me.mnuEnvelopeLineUp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEnvLineUpLeft, Me.mnuEnvLineUpCenter, Me.mnuEnvLineUpRight})
        '
        'mnuEnvLineUpLeft
        '
        Me.mnuEnvLineUpLeft.Index = 0
        Me.mnuEnvLineUpLeft.RadioCheck = True
        Me.mnuEnvLineUpLeft.Text = "Влево"
        '
        'mnuEnvLineUpCenter
        '
        Me.mnuEnvLineUpCenter.Index = 1
        Me.mnuEnvLineUpCenter.RadioCheck = True
        Me.mnuEnvLineUpCenter.Text = "По центру"
        '
        'mnuEnvLineUpRight
        '
        Me.mnuEnvLineUpRight.Index = 2
        Me.mnuEnvLineUpRight.RadioCheck = True
        Me.mnuEnvLineUpRight.Text = "Вправо"
        '
        'ilsCommands
        '
        Me.ilsCommands.ImageSize = New System.Drawing.Size(20, 20)
        Me.ilsCommands.ImageStream = CType(resources.GetObject("ilsCommands.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsCommands.TransparentColor = System.Drawing.Color.Transparent
        '
        'mnuPaperSize
        '
        Me.mnuPaperSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPaperC6, Me.mnuPaperDL, Me.mnuPaperC5, Me.mnuPaperC4, Me.mnuPaperB4})
        '
        'mnuPaperC6
        '
        Me.mnuPaperC6.Index = 0
        Me.mnuPaperC6.Text = "C6"
        '
        'mnuPaperDL
        '
        Me.mnuPaperDL.Index = 1
        Me.mnuPaperDL.Text = "DL"
        '
        'mnuPaperC5
        '
        Me.mnuPaperC5.Index = 2
        Me.mnuPaperC5.Text = "C5"
        '
        'mnuPaperC4
        '
        Me.mnuPaperC4.Index = 3
        Me.mnuPaperC4.Text = "C4"
        '
        'mnuPaperB4
        '
        Me.mnuPaperB4.Index = 4
        Me.mnuPaperB4.Text = "B4"
        '
        'mnuZoom
        '
        Me.mnuZoom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "500%"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "200%"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "150%"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "100%"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "75%"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "50%"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "25%"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "10%"
        '
        'ctlStatusBar
        '
        Me.ctlStatusBar.Location = New System.Drawing.Point(0, 553)
        Me.ctlStatusBar.Name = "ctlStatusBar"
        Me.ctlStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ctlStatusbarStatus, Me.ctlStatusbarPrinter, Me.ctlStatusbarPageNo, Me.ctlStatusbarZoom})
        Me.ctlStatusBar.ShowPanels = True
        Me.ctlStatusBar.Size = New System.Drawing.Size(792, 20)
        Me.ctlStatusBar.TabIndex = 0
        '
        'ctlStatusbarStatus
        '
        Me.ctlStatusbarStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.ctlStatusbarStatus.Width = 391
        '
        'ctlStatusbarPrinter
        '
        Me.ctlStatusbarPrinter.Text = "Printer"
        Me.ctlStatusbarPrinter.Width = 175
        '
        'ctlStatusbarPageNo
        '
        Me.ctlStatusbarPageNo.Text = "Стр."
        '
        'ctlStatusbarZoom
        '
        Me.ctlStatusbarZoom.Text = "Масштаб:"
        Me.ctlStatusbarZoom.Width = 110
        '
        'ctlToolbar
        '
        Me.ctlToolbar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolbar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbPrintNow, Me.tbbPrintDialog, Me.ToolBarButton2, Me.tbbPrevPage, Me.tbbPageNo, Me.tbbNextPage, Me.ToolBarButton1, Me.tbbZoomOut, Me.tbbZoomIndicator, Me.tbbZoomIn, Me.ToolBarButton3, Me.tbbEnvelopeSize, Me.tbbEnvelopeLineup, Me.ToolBarButton5, Me.tbbEnvelopeOrF119, Me.tbbDrawFrames, Me.tbbDrawBigDigits, Me.tbbEnvelopeData, Me.ToolBarButton4, Me.tbbClose})
        Me.ctlToolbar.Controls.Add(Me.lblPageNo)
        Me.ctlToolbar.Controls.Add(Me.cmbPaperSize)
        Me.ctlToolbar.Controls.Add(Me.cmbZoom)
        Me.ctlToolbar.Divider = False
        Me.ctlToolbar.DropDownArrows = True
        Me.ctlToolbar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ctlToolbar.ImageList = Me.ilsCommands
        Me.ctlToolbar.Location = New System.Drawing.Point(0, 4)
        Me.ctlToolbar.Name = "ctlToolbar"
        Me.ctlToolbar.ShowToolTips = True
        Me.ctlToolbar.Size = New System.Drawing.Size(792, 30)
        Me.ctlToolbar.TabIndex = 3
        Me.ctlToolbar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.ctlToolbar.Wrappable = False
        '
        'tbbPrintNow
        '
        Me.tbbPrintNow.ImageIndex = 7
        Me.tbbPrintNow.Text = "Печатать!"
        Me.tbbPrintNow.ToolTipText = "Печатать немедленно"
        '
        'tbbPrintDialog
        '
        Me.tbbPrintDialog.ImageIndex = 8
        Me.tbbPrintDialog.ToolTipText = "Печатать на другой принтер"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbPrevPage
        '
        Me.tbbPrevPage.ImageIndex = 2
        Me.tbbPrevPage.ToolTipText = "Предыдущая страница"
        '
        'tbbPageNo
        '
        Me.tbbPageNo.Enabled = False
        Me.tbbPageNo.Text = "Стр"
        '
        'tbbNextPage
        '
        Me.tbbNextPage.ImageIndex = 3
        Me.tbbNextPage.ToolTipText = "Следующая страница"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbZoomOut
        '
        Me.tbbZoomOut.ImageIndex = 1
        Me.tbbZoomOut.ToolTipText = "Отодвинуть"
        '
        'tbbZoomIndicator
        '
        Me.tbbZoomIndicator.Enabled = False
        Me.tbbZoomIndicator.Text = "10%"
        '
        'tbbZoomIn
        '
        Me.tbbZoomIn.ImageIndex = 0
        Me.tbbZoomIn.ToolTipText = "Приблизить"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEnvelopeSize
        '
        Me.tbbEnvelopeSize.Enabled = False
        Me.tbbEnvelopeSize.Text = "DL - xxxxxxxxx"
        '
        'tbbEnvelopeLineup
        '
        Me.tbbEnvelopeLineup.DropDownMenu = Me.mnuEnvelopeLineUp
        Me.tbbEnvelopeLineup.ImageIndex = 11
        Me.tbbEnvelopeLineup.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbEnvelopeLineup.ToolTipText = "Подача конверта"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEnvelopeOrF119
        '
        Me.tbbEnvelopeOrF119.ImageIndex = 14
        Me.tbbEnvelopeOrF119.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbEnvelopeOrF119.ToolTipText = "Печать уведомлений"
        '
        'tbbDrawFrames
        '
        Me.tbbDrawFrames.ImageIndex = 10
        Me.tbbDrawFrames.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbDrawFrames.ToolTipText = "Рисовать разметку"
        '
        'tbbDrawBigDigits
        '
        Me.tbbDrawBigDigits.ImageIndex = 6
        Me.tbbDrawBigDigits.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbDrawBigDigits.ToolTipText = "Рисовать цифры индекса"
        '
        'tbbEnvelopeData
        '
        Me.tbbEnvelopeData.ImageIndex = 9
        Me.tbbEnvelopeData.Text = "Данные…"
        Me.tbbEnvelopeData.ToolTipText = "Значения Кому/Куда, От кого/Откуда"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbClose
        '
        Me.tbbClose.Text = "Закрыть"
        '
        'lblPageNo
        '
        Me.lblPageNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblPageNo.Location = New System.Drawing.Point(156, 8)
        Me.lblPageNo.Name = "lblPageNo"
        Me.lblPageNo.Size = New System.Drawing.Size(60, 17)
        Me.lblPageNo.TabIndex = 6
        Me.lblPageNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbPaperSize
        '
        Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbPaperSize.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbPaperSize.Location = New System.Drawing.Point(372, 4)
        Me.cmbPaperSize.Name = "cmbPaperSize"
        Me.cmbPaperSize.Size = New System.Drawing.Size(120, 21)
        Me.cmbPaperSize.TabIndex = 4
        Me.cmbPaperSize.TabStop = False
        '
        'cmbZoom
        '
        Me.cmbZoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbZoom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmbZoom.Items.AddRange(New Object() {"500%", "200%", "150%", "100%", "75%", "50%", "25%", "10%"})
        Me.cmbZoom.Location = New System.Drawing.Point(280, 4)
        Me.cmbZoom.Name = "cmbZoom"
        Me.cmbZoom.Size = New System.Drawing.Size(60, 21)
        Me.cmbZoom.TabIndex = 2
        Me.cmbZoom.TabStop = False
        '
        'ctlPreview
        '
        Me.ctlPreview.AutoZoom = False
        Me.ctlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlPreview.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ctlPreview.Location = New System.Drawing.Point(0, 34)
        Me.ctlPreview.Name = "ctlPreview"
        Me.ctlPreview.Size = New System.Drawing.Size(792, 519)
        Me.ctlPreview.TabIndex = 4
        Me.ctlPreview.UseAntiAlias = True
        Me.ctlPreview.Zoom = 1
        '
        'FormPrintPreview
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.ctlPreview)
        Me.Controls.Add(Me.ctlStatusBar)
        Me.Controls.Add(Me.ctlToolbar)
        Me.DockPadding.Top = 4
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "FormPrintPreview"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Печать конверта — Предварительный просмотр"
        CType(Me.ctlStatusbarStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlStatusbarPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlStatusbarPageNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlStatusbarZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlToolbar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Imports PrintEnvelope.PrintEnvelope

Public Class DialogTests

    ''' <summary>
    ''' AppSettings.GetInstance returns one shared object, and tests run one at a time, so each test
    ''' starts from the DL size rather than the size an earlier test left behind.
    ''' </summary>
    Public Sub New()
        AppSettings.GetInstance().SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
    End Sub

    <Fact>
    Public Sub DataDialogEditsTheCurrentEnvelope()
        ' Each sample envelope gets FillSampleData, whose recipient name is "Его имя", so a change
        ' to data(1) can be told apart from the untouched data(0).
        Dim data() As PrintEnvelopeData = Ui.Samples(3)
        Dim shownName As String = Nothing
        ' Steps run in queue order, each once a visible form of its type is open, so the data
        ' dialog step answers the dialog that button 17 opens while the preview step is still
        ' waiting inside Click.
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                ' Button 5 moves to the second envelope, so the dialog that button 17 opens edits
                ' data(1) and not data(0).
                Ui.Click(p, 5)
                Ui.Click(p, 17)
                ' This runs only after the modal data dialog has closed, so the edits are already
                ' written back when the preview closes.
                p.Close()
            End Sub).On(Of FormEnvelopeData)(
            Sub(d)
                shownName = d.txtToName.Text
                d.txtToName.Text = "Новиков"
                d.txtFromIndex.Text = "123456"
                d.btnOK.PerformClick()
            End Sub)
        ShowPrintPreview(Nothing, data)
        ' The recipient box showed the current envelope's stored name before the step overwrote
        ' it.
        Assert.Equal("Его имя", shownName)
        Assert.Equal("Новиков", data(1).ToName)
        Assert.Equal("123456", data(1).FromIndex)
        ' The first envelope shares nothing with the edited one.
        Assert.Equal("Его имя", data(0).ToName)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheRecipientBoxesAndCancelKeepsTheData()
        Dim data() As PrintEnvelopeData = Ui.Samples(1)
        Dim boxes() As String = Nothing
        Dim script As Ui = New Ui().On(Of FormPrintPreview)(
            Sub(p)
                Ui.Click(p, 17)
                p.Close()
            End Sub).On(Of FormEnvelopeData)(
            Sub(d)
                ' Clear empties only the recipient boxes; the sender boxes keep the sample values
                ' "Мое имя", "Мой адрес" and "888888".
                d.btnClearToFields.PerformClick()
                ' The boxes are read before Cancel, because Cancel closes the dialog.
                boxes = {d.txtToName.Text, d.txtToAddr.Text, d.txtToIndex.Text, d.txtFromName.Text, d.txtFromAddr.Text, d.txtFromIndex.Text}
                d.btnCancel.PerformClick()
            End Sub)
        ShowPrintPreview(Nothing, data)
        Assert.Equal({"", "", "", "Мое имя", "Мой адрес", "888888"}, boxes)
        ' Cancel leaves every field of the envelope as the sample filled it, including the
        ' recipient fields that Clear emptied on screen.
        Assert.Equal("Его имя", data(0).ToName)
        Assert.Equal("Его адрес", data(0).ToAddr)
        Assert.Equal("000000", data(0).ToIndex)
    End Sub

    <Fact>
    Public Sub ErrorDialogShowsTheMessagesAndTheDetailsBehindItsCheckBox()
        Dim texts() As String = Nothing, heights As New List(Of Integer)
        Dim script As Ui = New Ui().On(Of FormError)(
            Sub(f)
                texts = {f.lblMessage.Text, f.lblInnerMsg.Text, f.txtDetail.Text}
                ' The client area is 8 pixels taller than the main panel while the details are
                ' hidden.
                heights.Add(f.ClientSize.Height - f.pnlMain.Height)
                heights.Add(f.Height)
                ' Checking the box grows the form by twice the panel height, and unchecking it
                ' restores the first height. For example, a 300-pixel form with a 100-pixel panel
                ' becomes 500 pixels.
                f.chkDetails.Checked = True
                heights.Add(f.Height)
                f.chkDetails.Checked = False
                heights.Add(f.Height)
                heights.Add(f.pnlMain.Height)
                f.btnClose.PerformClick()
            End Sub)
        ' The outer message goes to lblMessage, the inner one to lblInnerMsg, and txtDetail holds
        ' text naming the exception type and its message.
        ShowErrorDialog(New ApplicationException("Внешняя ошибка", New InvalidOperationException("Внутренняя ошибка")))
        ' Done shows that the queued step really ran, so the texts and heights below came from the
        ' dialog and not from defaults.
        Assert.True(script.Done)
        Assert.Equal("Внешняя ошибка", texts(0))
        Assert.Equal("Внутренняя ошибка", texts(1))
        Assert.Contains("ApplicationException: Внешняя ошибка", texts(2))
        Assert.Equal(8, heights(0))
        Assert.Equal(heights(1) + 2 * heights(4), heights(2))
        Assert.Equal(heights(1), heights(3))
    End Sub

End Class

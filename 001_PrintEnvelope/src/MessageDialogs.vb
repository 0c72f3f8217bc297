''' <summary>
''' Wraps MessageBox.Show so every prompt uses the application's product name as its caption, with a
''' fixed button set and icon for each kind. AskYesNo returns True only for Yes, and ConfirmOkCancel
''' only for OK, so any other result reads as False. ShowNotImplemented shows an informational
''' notice with no owner window. ShowErrorDialog builds a FormError from the exception, shows it
''' modally, and disposes it once it closes.
''' </summary>
Module MessageDialogs
    Public Sub ShowInformation(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String)
        MessageBox.Show(owner, text, Application.ProductName, _
         MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Sub ShowWarning(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String)
        MessageBox.Show(owner, text, Application.ProductName, _
         MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Function AskYesNo(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String) As Boolean
        Return MessageBox.Show(owner, text, Application.ProductName, _
         MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    Public Function ConfirmOkCancel(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String) As Boolean
        Return MessageBox.Show(owner, text, Application.ProductName, _
         MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
    End Function

    Public Sub ShowNotImplemented()
        ShowInformation(Nothing, "Данная функциональность еще не реализована.")
    End Sub

    Public Sub ShowErrorDialog(ByVal ex As Exception)
        Dim frm As New FormError(ex)
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Module

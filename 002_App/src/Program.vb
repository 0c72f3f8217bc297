' Runs the envelope print preview under Russian culture, returning exit code 0, or 255 after
' showing the exception's type, message and stack trace in a message box.
Imports System.Windows.Forms

Imports System.Globalization
Imports System.Threading

Module Program
    <STAThread()> _
    Function Main(ByVal args() As String) As Integer
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("ru-RU")
            ' Resource lookup then follows the same Russian culture as formatting.
            Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture

            PrintEnvelope.PrintEnvelope.ShowPrintPreview(Nothing)

            Return 0
        Catch ex As Exception
            ReportError(ex)
            Return 255
        End Try
    End Function

    Public Function ReportError(ByVal ex As Exception) As Object
        Windows.Forms.MessageBox.Show(Nothing, ex.GetType.FullName & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return Nothing
    End Function

End Module

Option Explicit On 
Option Strict On 

Public Class FormError

    Protected m_Exception As Exception

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'InitializeComponent() calls are required by the Windows Form Designer.
    End Sub

    Public Sub New(Data As Exception)
        ' Me.New() runs InitializeComponent first, so the controls exist before Text and Height
        ' are used.
        Me.New()
        m_Exception = Data
        Me.Text = "Ошибка — " & Application.ProductName
        Me.CenterToScreen()
        'Now get rid of the Details
        Me.Height = Me.Height - (Me.ClientSize.Height - 8 - Me.pnlMain.Height)
    End Sub

    Private Sub FormError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the Exception constructor sets m_Exception, and Load reads it unchecked.
        lblMessage.Text = m_Exception.Message
        If (Not m_Exception.InnerException Is Nothing) Then
            lblInnerMsg.Text = m_Exception.InnerException.Message
        End If

        'Now load the details into text field.
        txtDetail.Text &= Now.ToString & ControlChars.CrLf
        txtDetail.Text &= m_Exception.ToString & ControlChars.CrLf

        'Add System Information stuff in now too!
        txtDetail.Text &= "App: " & Application.ProductName & " " & _
            Application.ProductVersion & ControlChars.CrLf
        txtDetail.Text &= "OS:  " & Environment.OSVersion.ToString & ControlChars.CrLf
        txtDetail.Text &= "CLR: " & Environment.Version.ToString & ControlChars.CrLf
        txtDetail.Text &= ControlChars.CrLf

        'Produce a system pop
        Beep()
    End Sub

    Private Sub chkDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDetails.CheckedChanged
        Dim i As Integer
        ' Each toggle changes the height by twice pnlMain's height, adding it when checked and
        ' subtracting it when unchecked, so toggling back restores the size: a 100 px pnlMain
        ' gives +200 then -200.
        i = Me.pnlMain.Height * 2
        If (Not Me.chkDetails.Checked) Then i = i * -1
        Me.Height = Me.Height + i
    End Sub

End Class

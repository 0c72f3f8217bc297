''' <summary>
''' Lets the user edit the sender and recipient fields of the PrintEnvelopeData object held in Data,
''' which the caller must set before showing the form, because Load reads its fields into the text
''' boxes. Load also needs Owner, placing the form 20 pixels below the owner's top with its right
''' edge 40 pixels inside the owner's: Left 100, Width 800 and form Width 300 give Left 560.
''' Clearing the recipient boxes changes nothing in Data until OK writes all six boxes back into
''' that object.
''' </summary>
Public Class FormEnvelopeData

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property Data() As PrintEnvelopeData
        Get
            Return m_data
        End Get
        Set(ByVal Value As PrintEnvelopeData)
            m_data = Value
        End Set
    End Property

    Private m_data As PrintEnvelopeData

    Private Sub FormEnvelopeData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = Owner.Top + 20
        Me.Left = Owner.Left + Owner.Width - 40 - Me.Width

        UpdateControls()
    End Sub

    Private Sub UpdateControls()
        txtFromName.Text = m_data.FromName
        txtFromAddr.Text = m_data.FromAddr
        txtFromIndex.Text = m_data.FromIndex

        txtToName.Text = m_data.ToName
        txtToAddr.Text = m_data.ToAddr
        txtToIndex.Text = m_data.ToIndex
    End Sub

    Private Sub btnClearToFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearToFields.Click
        txtToName.Text = String.Empty
        txtToAddr.Text = String.Empty
        txtToIndex.Text = String.Empty
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_data.FromName = txtFromName.Text
        m_data.FromAddr = txtFromAddr.Text
        m_data.FromIndex = txtFromIndex.Text

        m_data.ToName = txtToName.Text
        m_data.ToAddr = txtToAddr.Text
        m_data.ToIndex = txtToIndex.Text
    End Sub

End Class

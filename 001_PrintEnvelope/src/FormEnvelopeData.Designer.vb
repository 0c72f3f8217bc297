Partial Class FormEnvelopeData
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

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtFromName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFromAddr As System.Windows.Forms.TextBox
    Friend WithEvents txtFromIndex As System.Windows.Forms.TextBox
    Friend WithEvents txtToName As System.Windows.Forms.TextBox
    Friend WithEvents txtToIndex As System.Windows.Forms.TextBox
    Friend WithEvents txtToAddr As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnClearToFields As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtFromName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFromAddr = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFromIndex = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtToName = New System.Windows.Forms.TextBox
        Me.txtToIndex = New System.Windows.Forms.TextBox
        Me.txtToAddr = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnClearToFields = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(412, 349)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Отмена"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(308, 349)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "ОК"
        '
        'txtFromName
        '
        Me.txtFromName.Location = New System.Drawing.Point(76, 32)
        Me.txtFromName.Name = "txtFromName"
        Me.txtFromName.Size = New System.Drawing.Size(420, 21)
        Me.txtFromName.TabIndex = 3
        Me.txtFromName.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "От кого:"
        '
        'txtFromAddr
        '
        Me.txtFromAddr.AcceptsReturn = True
        Me.txtFromAddr.Location = New System.Drawing.Point(76, 56)
        Me.txtFromAddr.Multiline = True
        Me.txtFromAddr.Name = "txtFromAddr"
        Me.txtFromAddr.Size = New System.Drawing.Size(320, 48)
        Me.txtFromAddr.TabIndex = 5
        Me.txtFromAddr.Text = ""
        Me.txtFromAddr.WordWrap = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Откуда:"
        '
        'txtFromIndex
        '
        Me.txtFromIndex.Location = New System.Drawing.Point(76, 108)
        Me.txtFromIndex.MaxLength = 6
        Me.txtFromIndex.Name = "txtFromIndex"
        Me.txtFromIndex.Size = New System.Drawing.Size(52, 21)
        Me.txtFromIndex.TabIndex = 7
        Me.txtFromIndex.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Индекс:"
        '
        'txtToName
        '
        Me.txtToName.AcceptsReturn = True
        Me.txtToName.Location = New System.Drawing.Point(76, 168)
        Me.txtToName.Multiline = True
        Me.txtToName.Name = "txtToName"
        Me.txtToName.Size = New System.Drawing.Size(320, 36)
        Me.txtToName.TabIndex = 12
        Me.txtToName.Text = ""
        '
        'txtToIndex
        '
        Me.txtToIndex.Location = New System.Drawing.Point(76, 272)
        Me.txtToIndex.MaxLength = 6
        Me.txtToIndex.Name = "txtToIndex"
        Me.txtToIndex.Size = New System.Drawing.Size(52, 21)
        Me.txtToIndex.TabIndex = 16
        Me.txtToIndex.Text = ""
        '
        'txtToAddr
        '
        Me.txtToAddr.AcceptsReturn = True
        Me.txtToAddr.Location = New System.Drawing.Point(76, 208)
        Me.txtToAddr.Multiline = True
        Me.txtToAddr.Name = "txtToAddr"
        Me.txtToAddr.Size = New System.Drawing.Size(320, 60)
        Me.txtToAddr.TabIndex = 14
        Me.txtToAddr.Text = ""
        Me.txtToAddr.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 17)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Куда:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 276)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 17)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Индекс:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Кому:"
        '
        'GroupBox1
        '
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 144)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(496, 192)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Адрес получателя"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(496, 130)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Обратный адрес"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label9.Location = New System.Drawing.Point(124, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(163, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Индекс места отправления"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label10.Location = New System.Drawing.Point(136, 276)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 17)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Индекс места назначения"
        '
        'btnClearToFields
        '
        Me.btnClearToFields.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClearToFields.Location = New System.Drawing.Point(76, 300)
        Me.btnClearToFields.Name = "btnClearToFields"
        Me.btnClearToFields.Size = New System.Drawing.Size(252, 23)
        Me.btnClearToFields.TabIndex = 18
        Me.btnClearToFields.Text = "Очистить адрес получателя"
        '
        'FormEnvelopeData
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(518, 384)
        Me.Controls.Add(Me.btnClearToFields)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFromName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFromAddr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFromIndex)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtToName)
        Me.Controls.Add(Me.txtToIndex)
        Me.Controls.Add(Me.txtToAddr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEnvelopeData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Печать конверта — Данные"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

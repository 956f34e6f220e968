Partial Class ModifyKey
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents CancelModifyKeyButton As System.Windows.Forms.Button
	Friend WithEvents KeyNameTextBox As System.Windows.Forms.TextBox
	Friend WithEvents KeyValueTextBox As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents OkModifyKeyButton As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CancelModifyKeyButton = New System.Windows.Forms.Button
        Me.OkModifyKeyButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.KeyNameTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.KeyValueTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelModifyKeyButton
        '
        Me.CancelModifyKeyButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelModifyKeyButton.Location = New System.Drawing.Point(160, 160)
        Me.CancelModifyKeyButton.Name = "CancelModifyKeyButton"
        Me.CancelModifyKeyButton.Size = New System.Drawing.Size(96, 32)
        Me.CancelModifyKeyButton.TabIndex = 0
        Me.CancelModifyKeyButton.Text = "Cancel"
        '
        'OkModifyKeyButton
        '
        Me.OkModifyKeyButton.Location = New System.Drawing.Point(160, 120)
        Me.OkModifyKeyButton.Name = "OkModifyKeyButton"
        Me.OkModifyKeyButton.Size = New System.Drawing.Size(96, 32)
        Me.OkModifyKeyButton.TabIndex = 1
        Me.OkModifyKeyButton.Text = "Ok"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.KeyNameTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 48)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Key Name:"
        '
        'KeyNameTextBox
        '
        Me.KeyNameTextBox.Location = New System.Drawing.Point(8, 16)
        Me.KeyNameTextBox.Name = "KeyNameTextBox"
        Me.KeyNameTextBox.Size = New System.Drawing.Size(232, 20)
        Me.KeyNameTextBox.TabIndex = 0
        Me.KeyNameTextBox.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.KeyValueTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Key Value:"
        '
        'KeyValueTextBox
        '
        Me.KeyValueTextBox.Location = New System.Drawing.Point(8, 16)
        Me.KeyValueTextBox.Name = "KeyValueTextBox"
        Me.KeyValueTextBox.Size = New System.Drawing.Size(232, 20)
        Me.KeyValueTextBox.TabIndex = 0
        Me.KeyValueTextBox.Text = ""
        '
        'ModifyKey
        '
        Me.AcceptButton = Me.OkModifyKeyButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelModifyKeyButton
        Me.ClientSize = New System.Drawing.Size(266, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.OkModifyKeyButton)
        Me.Controls.Add(Me.CancelModifyKeyButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ModifyKey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modify Key"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
End Class

Imports System.ComponentModel
Partial Class TexturePath
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As IContainer

	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents OkButtonTexturePath As System.Windows.Forms.Button
	Friend WithEvents CancelButtonTexturePath As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label2 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.OkButtonTexturePath = New System.Windows.Forms.Button
		Me.CancelButtonTexturePath = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(280, 144)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Label2"
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(24, 176)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(240, 20)
		Me.TextBox1.TabIndex = 2
		Me.TextBox1.Text = ""
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(24, 160)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(136, 16)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Texture folder name:"
		'
		'OkButtonTexturePath
		'
		Me.OkButtonTexturePath.Location = New System.Drawing.Point(200, 208)
		Me.OkButtonTexturePath.Name = "OkButtonTexturePath"
		Me.OkButtonTexturePath.Size = New System.Drawing.Size(88, 24)
		Me.OkButtonTexturePath.TabIndex = 4
		Me.OkButtonTexturePath.Text = "Ok"
		'
		'CancelButtonTexturePath
		'
		Me.CancelButtonTexturePath.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CancelButtonTexturePath.Location = New System.Drawing.Point(200, 240)
		Me.CancelButtonTexturePath.Name = "CancelButtonTexturePath"
		Me.CancelButtonTexturePath.Size = New System.Drawing.Size(88, 24)
		Me.CancelButtonTexturePath.TabIndex = 5
		Me.CancelButtonTexturePath.Text = "Cancel"
		'
		'TexturePath
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.CancelButtonTexturePath
		Me.ClientSize = New System.Drawing.Size(292, 266)
		Me.ControlBox = False
		Me.Controls.Add(Me.CancelButtonTexturePath)
		Me.Controls.Add(Me.OkButtonTexturePath)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Label2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.MaximizeBox = False
		Me.Name = "TexturePath"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Insert Texture Folder Name"
		Me.ResumeLayout(False)

	End Sub

#End Region
End Class

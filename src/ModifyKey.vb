' Dialog form whose OK and Cancel buttons only set DialogResult, which the caller reads to learn
' the user's choice.
Option Strict Off
Option Explicit On
Public Class ModifyKey

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private Sub OkModifyKeyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkModifyKeyButton.Click

		' On a form shown with ShowDialog, setting DialogResult ends the modal wait and returns
		' this value to the caller.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub CancelModifyKeyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelModifyKeyButton.Click

		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

	End Sub
End Class

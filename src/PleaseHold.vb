Partial Public Class PleaseHold

    ''' <summary>
    ''' Shared by every dialog instance, so the map analysis can read it to know when to stop.
    ''' </summary>
    Public Shared bStop As Boolean = False

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    Private Sub CancelButtonTex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButtonTex.Click
        ' need to cancel the load map operation
        bStop = True
    End Sub
End Class

Public Class About

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        RevisionLabel.Text = "Version " & "1.2 02 Feb 2005"
    End Sub

    Private Sub AboutFormOkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutFormOkButton.Click

        Me.Close()
        Dim version As Integer
        version = CType("1.2", Integer)
    End Sub

    ''' <summary>
    ''' Any failure to start the browser is swallowed, so a click that opens nothing raises no error
    ''' and no message.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("IExplore.exe", "www.mapsite.example")
        Catch
            ' do nothing
        End Try
    End Sub
End Class

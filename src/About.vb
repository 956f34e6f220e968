Public Class About

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        RevisionLabel.Text = "Version " & MAMainform.C_REVISION & " " & MAMainform.C_REVISIONDATE
    End Sub

    Private Sub AboutFormOkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutFormOkButton.Click

        Me.Close()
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

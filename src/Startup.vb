''' <summary>
''' Creates the main form, initializes it, then runs its message loop until it closes.
''' </summary>
Module Startup

    Public gBaseform As New MAMainform

    <STAThread()> _
    Public Sub main()
        gBaseform.Initialize()
        Application.Run(gBaseform)
    End Sub

End Module

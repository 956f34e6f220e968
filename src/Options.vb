' Options dialog handlers that keep the loaded WAD list, a list of engine texture names, and the
' vtex.exe and materialsrc paths in step with shared state on MAMainform. Adding or removing a WAD
' goes through MAMainform.gWAD first, and the list box and the base form's world and entity
' texture lists change only when that call returns True. The path buttons write straight into
' MAMainform globals as well as the text boxes, so a later Cancel does not undo them. OK and
' Cancel only set DialogResult.
Option Explicit On
Public Class Options

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Options_Form"
    Private Sub AddWADButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddWADButton.Click
        OpenFileDialog1.Filter = "WAD file (*.wad)|*.wad"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim strWADPath As String = OpenFileDialog1.FileName
            ' A path already held in m_WADFullPathNames is refused with a message instead of being
            ' loaded twice.
            If Not MAMainform.gWAD.m_WADFullPathNames.Contains(strWADPath) Then
                ' The list box entry and the texture list refresh depend on a successful load, so
                ' the list box only shows WADs that gWAD accepted.
                If MAMainform.gWAD.LoadTexturesFromWAD(strWADPath) Then
                    WADListBox.Items.Add(strWADPath)
                    Startup.gBaseform.PopulateWorldTextureListBox()
                    Startup.gBaseform.PopulateEntityTextureListBox()
                End If
            Else
                MsgBox("This WAD file is already loaded!", MsgBoxStyle.OKOnly, "MAPFool")
            End If
        End If
    End Sub

    Private Sub OkButtonOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButtonOptions.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub RemoveWADButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveWADButton.Click
        Dim strWADFullPath As String = CType(WADListBox.SelectedItem, String)
        If MAMainform.gWAD.RemoveWAD(strWADFullPath) Then
            WADListBox.Items.Remove(strWADFullPath)
            Startup.gBaseform.PopulateWorldTextureListBox()
            Startup.gBaseform.PopulateEntityTextureListBox()
        End If
        ' The first item is reselected whether or not the removal succeeded, so the next Remove
        ' click has an item to act on.
        If WADListBox.Items.Count <> 0 Then
            WADListBox.SelectedIndex = 0
        End If
    End Sub

    Private Sub AddEngineTextureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddEngineTextureButton.Click
        ' Empty text is ignored; names are not checked for duplicates, so the same name can be
        ' added twice.
        If EngineTextureTextBox.Text = "" Then
            'Catch empty string
        Else
            EngineTextureListBox.Items.Add(EngineTextureTextBox.Text)
        End If
    End Sub

    Private Sub RemoveEngineTextureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveEngineTextureButton.Click
        ' With no selection, SelectedItem is Nothing, which VB compares equal to an empty string,
        ' so nothing is removed.
        If Not EngineTextureListBox.SelectedItem = "" Then
            Dim intSelected As Integer = EngineTextureListBox.SelectedIndex
            EngineTextureListBox.Items.Remove(EngineTextureListBox.SelectedItem)
            If Not EngineTextureListBox.Items.Count = 0 Then
                ' This keeps the selection on the same index, or on the new last item. With three
                ' items, removing index 2 leaves a count of 2, so index 1 is selected. Removing
                ' index 0 selects index 0, the item that moved up.
                If intSelected = EngineTextureListBox.Items.Count Then
                    EngineTextureListBox.SelectedIndex = intSelected - 1
                Else
                    EngineTextureListBox.SelectedIndex = intSelected
                End If
            End If
        End If
    End Sub

    Private Sub OptionsCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsCancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub VTEXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VTEXButton.Click
        Dim Openvtex As New OpenFileDialog

        Openvtex.Filter = "vtex.exe (vtex.exe)|vtex.exe"
        Openvtex.Title = "Find vtex.exe"

        ' The dialog opens at the stored vtex path if there is one, otherwise at the Steam folder
        ' if it exists, otherwise at c:\.
        If MAMainform.gVTEXPath = "" Then
            If System.IO.Directory.Exists("c:\program files\valve\steam\steamapps\") Then
                Openvtex.InitialDirectory = "c:\program files\valve\steam\steamapps\"
            Else
                Openvtex.InitialDirectory = "c:\"
            End If
        Else
            Openvtex.InitialDirectory = MAMainform.gVTEXPath
        End If
        If Openvtex.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The pick is kept only if "vtex.exe" appears somewhere in the full path. IndexOf is
            ' case-sensitive here, so a name like VTEX.EXE is rejected.
            If Not Openvtex.FileName = "" And Openvtex.FileName.IndexOf("vtex.exe") <> -1 Then
                MAMainform.gVTEXPath = Openvtex.FileName
                VTEXTextBox.Text = Openvtex.FileName
            End If
        End If
    End Sub

    Private Sub MaterialsrcButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaterialsrcButton.Click
        Dim materialsrcdir As New FolderBrowserDialog
        materialsrcdir.Description = "Find the path to a 'materialsrc' directory:"
        ' The browser starts at the stored materialsrc path, or at c:\ when none is set.
        If MAMainform.gMaterialsrcPath = "" Then
            materialsrcdir.SelectedPath = "c:\"
        Else
            materialsrcdir.SelectedPath = MAMainform.gMaterialsrcPath
        End If
        If materialsrcdir.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not materialsrcdir.SelectedPath = "" Then
                MAMainform.gMaterialsrcPath = materialsrcdir.SelectedPath
                MaterialsrcTextBox.Text = materialsrcdir.SelectedPath
            End If
        End If
    End Sub
#End Region

End Class

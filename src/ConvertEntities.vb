' Dialog for converting entities: it collects a func_water texture and keeps a list of old-to-new
' texture pairs. The pairs live in MAMainform.gObsoleteTextures, keyed by old name, and are
' mirrored in CheckedListBox1 as entries of the form old with "new". Every add, remove or import
' that reaches its end calls Base.SaveConfiguration, so the dictionary is persisted after each
' edit. Pairs can also be exported to a comma-separated file and imported back, with lines holding
' "//" treated as comments.
Option Strict Off
Option Explicit On 

Imports System.IO

Public Class ConvertEntities

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Both checks run before deciding, so the user sees every problem at once, and OK is returned
    ''' only when a water texture is given and a map file name is set.
    ''' </summary>
    Private Sub OkButtonConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButtonConvert.Click
        Dim xBool As Boolean
        xBool = True

        If WaterTextBox.Text = "" Then
            MsgBox("You cannot specify a blank texture for func_water.", , "MAPFool")
            xBool = False
        End If
        If MAMainform.gFileName = "" Then
            MsgBox("You must load a .map file first.", , "MAPFool")
            xBool = False
        End If
        ' Setting DialogResult on a modally shown form closes it with that result; on failure the
        ' dialog stays open.
        If xBool Then Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub CancelButtonConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButtonConvert.Click
        Me.Close()
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim xFormOpen As New ModifyKey
        Dim xSegment1, xSegment2 As String

        xFormOpen.GroupBox1.Text = "Old Texture Name:"
        xFormOpen.GroupBox2.Text = "New Texture Name:"
        xFormOpen.Text = "Enter Texture Names"

        If xFormOpen.ShowDialog() = DialogResult.OK Then
            xSegment1 = xFormOpen.KeyNameTextBox.Text
            xSegment2 = xFormOpen.KeyValueTextBox.Text

            ' A pair is added only when both names are non-blank and the old name is not already a
            ' key, so an existing mapping is never overwritten here.
            If Not xSegment1 = "" And Not xSegment2 = "" Then
                '       if texture doesn't already exist, add it
                If Not MAMainform.gObsoleteTextures.ContainsKey(xSegment1) Then
                    MAMainform.gObsoleteTextures.Add(xSegment1, xSegment2)
                    ' This display text is parsed back by RemoveButton_Click, which splits on "
                    ' with " to recover the key.
                    CheckedListBox1.Items.Add(xSegment1 & " with " & """" & xSegment2 & """", True)
                    Base.SaveConfiguration()
                End If
            End If
        End If

    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim xSegments() As String
        Dim xSelectedIndex As Integer

        '       if no items exist, or have been selected, skip code
        If Not CheckedListBox1.SelectedItem = "" Then

            '       get selected index, rebuild key name from listitem
            xSelectedIndex = CheckedListBox1.SelectedIndex
            ' The part before " with " is the old texture name, which is the dictionary key.
            xSegments = CheckedListBox1.SelectedItem.Split({" with "}, StringSplitOptions.None)

            If MAMainform.gObsoleteTextures.ContainsKey(xSegments(0)) Then MAMainform.gObsoleteTextures.Remove(xSegments(0))

            CheckedListBox1.Items.Remove(CheckedListBox1.SelectedItem)
            '       if other items exist in listbox, try to pick next index. Moving up is more important than moving down, so if the deleted item was the last in the list, move the selection up by one.
            If Not CheckedListBox1.Items.Count = 0 Then
                ' Worked example: with 3 items and index 2 removed, the count becomes 2, so the
                ' selection moves to index 1; removing index 0 keeps index 0, which is now the
                ' next item.
                If xSelectedIndex = CheckedListBox1.Items.Count Then
                    CheckedListBox1.SelectedIndex = xSelectedIndex - 1
                Else
                    CheckedListBox1.SelectedIndex = xSelectedIndex
                End If
            End If
            Base.SaveConfiguration()
        End If
    End Sub

    Private Sub LoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadButton.Click
        Dim xReader As StreamReader
        Dim xLine, xFileName As String
        Dim xSegments() As String
        Dim xCounter As Integer

        OpenFileDialog1.Filter = "Comma delimited file (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            xCounter = 0
            xFileName = OpenFileDialog1.FileName

            If Not File.Exists(xFileName) Then Exit Sub

            Try
                xReader = New StreamReader(xFileName)
                ' Peek returns -1 at end of file, so the loop reads every line, including a final
                ' one with no line break.
                Do While xReader.Peek() <> -1
                    xLine = xReader.ReadLine()
                    '       split line by comma; if blank line or more than 2 elements, bork import
                    xSegments = xLine.Split(",")
                    ' And binds tighter than Or, so a line is rejected when its first field is
                    ' blank, or when it lacks "//" and does not split into exactly two fields. For
                    ' example, "a,b,c" aborts, while "// note, x, y" passes as a comment. Pairs
                    ' added from earlier lines stay in place when a later line aborts the import,
                    ' and SaveConfiguration is not reached.
                    If xSegments(0) = "" Or xSegments.Length <> 2 And xSegments(0).IndexOf("//") = -1 Then
                        MsgBox("Corrupted file. Import aborted.", , "MAPFool")
                        xReader.Close()
                        Exit Sub
                    Else
                        If xSegments(0).IndexOf("//") = -1 Then
                            ' Old names that are already keys are skipped, so the existing mapping
                            ' wins over the file.
                            If Not MAMainform.gObsoleteTextures.ContainsKey(xSegments(0)) Then
                                MAMainform.gObsoleteTextures.Add(xSegments(0), xSegments(1))
                                CheckedListBox1.Items.Add(xSegments(0) & " with " & """" & xSegments(1) & """", True)
                            End If
                        End If
                    End If
                Loop

                Base.SaveConfiguration()
            Catch xError As Exception
                MsgBox("Failed trying to open file. error reported: " & xError.Message, , "MAPFool")
            Finally
                If Not xReader Is Nothing Then xReader.Close()
            End Try
        End If

    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim xWriter As StreamWriter
        Dim xKey As String

        If CheckedListBox1.Items.Count = 0 Then Exit Sub

        SaveFileDialog1.Filter = "Comma delimited file (*.csv)|*.csv"
        SaveFileDialog1.Title = "Export texture pairs"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            If SaveFileDialog1.FileName = "" Then Exit Sub
            Try
                xWriter = New StreamWriter(SaveFileDialog1.FileName, False)

                ' The header starts with "//", which is why LoadButton_Click skips it on
                ' re-import.
                xWriter.WriteLine("// MAPFool exported texture pairs - created " & Now.ToString)

                ' The export is written from the dictionary rather than the list box, so every
                ' pair is written regardless of its checked state.
                For Each xKey In MAMainform.gObsoleteTextures.Keys
                    xWriter.WriteLine(xKey & "," & MAMainform.gObsoleteTextures.Item(xKey))
                Next

                xWriter.Close()
            Catch xError As Exception
                MsgBox("ERROR - Unable to export texture pairs: " & xError.Message, , "MAPFool")
            Finally
                If Not xWriter Is Nothing Then xWriter.Close()
            End Try
        End If

    End Sub
End Class

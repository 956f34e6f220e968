' Test helpers: a fresh program state, test data written into a temporary folder, and answers
' for the modal dialogs and message boxes that a menu click opens.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Helpers

    ''' <summary>The text of each modal dialog met by the last Answer call, in order.</summary>
    Public Seen As New List(Of String)

    Public ReadOnly Property Main As MAMainform
        Get
            Return Startup.gBaseform
        End Get
    End Property

    ''' <summary>The project's root folder, four levels above the test assembly's build folder.</summary>
    Public ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))

    Private active As Integer
    Private guard As Timer

    ''' <summary>
    ''' Runs click; every modal form that opens meanwhile gets the next reply (a form left over, or
    ''' left open by its reply, gets Cancel), and its message or title is added to Seen. Within a
    ''' reply, a nested call answers the forms that open meanwhile. A reply's failure is thrown once click returns.
    ''' </summary>
    Public Sub Answer(ByVal click As Action, ByVal ParamArray replies() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(replies)
        Dim handled As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim failures As New List(Of Exception)
        active += 1
        Dim level As Integer = active
        If level = 1 Then Seen.Clear()
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                If level <> active Then Return
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                        handled.Add(f)
                        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Seen.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
                        Dim reply As Action(Of Form) = If(queue.Count > 0, queue.Dequeue(), Sub(x) x.DialogResult = Windows.Forms.DialogResult.Cancel)
                        f.BeginInvoke(New Action(Sub()
                                                     Try
                                                         reply(f)
                                                         ' A form that its reply left open is closed, so a broken job can't hang.
                                                         If f.Visible AndAlso f.DialogResult = Windows.Forms.DialogResult.None Then f.DialogResult = Windows.Forms.DialogResult.Cancel
                                                     Catch ex As Exception
                                                         failures.Add(ex)
                                                         f.DialogResult = Windows.Forms.DialogResult.Cancel
                                                     End Try
                                                 End Sub))
                    End If
                Next
            End Sub
        timer.Start()
        Try
            click()
        Finally
            timer.Stop()
            timer.Dispose()
            active = level - 1
        End Try
        If failures.Count > 0 Then Throw New Exception("A reply failed; dialogs seen: " & String.Join(" | ", Seen), failures(0))
    End Sub

    ''' <summary>Presses the button whose text is given, at any depth of the dialog.</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) FindAll(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Types the name into the Texture Folder Name dialog and presses Ok.</summary>
    Public Function TypeFolder(ByVal sName As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, TexturePath).TextBox1.Text = sName
                   Press("Ok")(f)
               End Sub
    End Function

    ''' <summary>Answers an open or save file dialog with the given path.</summary>
    Public Function PickFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   FindAll(Of ComboBox)(f).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   FindAll(Of Button)(f).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(FindAll(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function NewFolder() As String
        Dim sPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "mapfool-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(sPath)
        Return sPath
    End Function

    ''' <summary>
    ''' Clears what the program holds in its shared fields, then runs Initialize as Startup does in
    ''' a new working folder holding the given mapfool.cfg lines (none: no file). Returns that folder.
    ''' </summary>
    Public Function Start(ByVal ParamArray cfgLines() As String) As String
        Dim sFolder As String = NewFolder()
        If cfgLines.Length > 0 Then IO.File.WriteAllLines(IO.Path.Combine(sFolder, "mapfool.cfg"), cfgLines)
        IO.Directory.SetCurrentDirectory(sFolder)
        gMapHeader.Clear()
        gEngineTextures.Clear()
        gConfigFileHeader.Clear()
        gObsoleteTextures.Clear()
        gWAD = New CMainWAD()
        gTexturePath = ""
        gFileName = ""
        gVTEXPath = Nothing
        gMaterialsrcPath = Nothing
        Base.PurgeGlobalData()
        ' A dialog that opens outside Answer, as when a test breaks, is closed rather than left to hang.
        If guard IsNot Nothing Then guard.Dispose()
        guard = New Timer With {.Interval = 200}
        AddHandler guard.Tick, Sub()
                                   If active > 0 Then Return
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                       f.DialogResult = Windows.Forms.DialogResult.Cancel
                                   Next
                               End Sub
        guard.Start()
        Main.TabControl1.SelectedIndex = 0
        Main.MenuItem12.Enabled = False
        Main.Show()
        Answer(Sub() Main.Initialize())
        Return sFolder
    End Function

    Public Const Cfg As String = "enginetexture=AAATRIGGER"

    ''' <summary>A brush of four faces, each line ending in the texture name and its offsets.</summary>
    Public Function Brush(ByVal ParamArray textures() As String) As String
        Dim lines As New List(Of String) From {"{"}
        For Each sTex As String In textures
            lines.Add("( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) " & sTex & " [ 1 0 0 0 ] [ 0 -1 0 0 ] 0 1 1")
        Next
        lines.Add("}")
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>The test map: worldspawn with two brushes, two brush entities and three point entities.</summary>
    Public ReadOnly Property SampleMap As String
        Get
            Return String.Join(vbCrLf, {
                "// Saved by an editor",
                "{", """classname"" ""worldspawn""", """wad"" ""\half-life\valve\halflife.wad""", """mapversion"" ""220""",
                Brush("WALL", "WALL", "FLOOR", "SKY"), Brush("WALL", "CRATE", "CRATE", "CRATE"), "}",
                "{", """classname"" ""func_door""", """targetname"" ""door1""", Brush("DOOR", "DOOR", "CLIP", "DOOR"), "}",
                "{", """classname"" ""func_wall""", Brush("CRATE", "WALL", "WALL", "WALL"), "}",
                "{", """classname"" ""light""", """origin"" ""0 0 64""", """targetname"" ""lamp""", "}",
                "{", """classname"" ""light""", """origin"" ""0 0 128""", "}",
                "{", """classname"" ""info_player_start""", """origin"" ""0 0 0""", "}", ""})
        End Get
    End Property

    ''' <summary>Writes the map text to a .map file in the folder and opens it through File > Open.</summary>
    Public Function OpenMap(ByVal sFolder As String, ByVal sText As String, ByVal ParamArray more() As Action(Of Form)) As String
        Dim sFile As String = IO.Path.Combine(sFolder, "test.map")
        IO.File.WriteAllText(sFile, sText)
        Dim replies As New List(Of Action(Of Form))
        If gFileOpened Then replies.Add(Press("Yes"))
        replies.Add(PickFile(sFile))
        replies.AddRange(more)
        Answer(Sub() Main.mnuOpenFile.PerformClick(), replies.ToArray())
        Return sFile
    End Function

    ''' <summary>Starts with a WAD of the given textures in mapfool.cfg and opens the sample map; returns the folder.</summary>
    Public Function OpenSample(ByVal ParamArray wadNames() As String) As String
        Dim sFolder As String = NewFolder()
        Start(Cfg, "wadpath=" & WriteWad(IO.Path.Combine(sFolder, "base.wad"), wadNames))
        OpenMap(sFolder, SampleMap)
        Assert.Equal({"Open"}, Seen)
        Return sFolder
    End Function

    ''' <summary>
    ''' Writes a WAD3 file holding 16x16 textures of the given names; texture i has pixels of
    ''' palette index (x + y + i) Mod 256 and a palette whose entry n is (n, 255 - n, n \ 2).
    ''' </summary>
    Public Function WriteWad(ByVal sFile As String, ByVal ParamArray names() As String) As String
        Const iSize As Integer = 16
        Dim lumpLength As Integer = 40 + iSize * iSize * 85 \ 64 + 2 + 256 * 3
        Dim ms As New IO.MemoryStream
        Dim w As New IO.BinaryWriter(ms)
        w.Write(System.Text.Encoding.ASCII.GetBytes("WAD3"))
        w.Write(names.Length)
        w.Write(12 + names.Length * lumpLength)
        For i As Integer = 0 To names.Length - 1
            w.Write(Name16(names(i)))
            w.Write(iSize) : w.Write(iSize)
            For m As Integer = 0 To 3 : w.Write(0) : Next
            For y As Integer = 0 To iSize - 1
                For x As Integer = 0 To iSize - 1 : w.Write(CByte((x + y + i) Mod 256)) : Next
            Next
            w.Write(New Byte(iSize * iSize * 21 \ 64 - 1) {})
            w.Write(CShort(256))
            For n As Integer = 0 To 255 : w.Write(CByte(n)) : w.Write(CByte(255 - n)) : w.Write(CByte(n \ 2)) : Next
        Next
        For i As Integer = 0 To names.Length - 1
            w.Write(12 + i * lumpLength)
            w.Write(lumpLength) : w.Write(lumpLength)
            w.Write(CByte(&H43)) : w.Write(CByte(0)) : w.Write(CShort(0))
            w.Write(Name16(names(i)))
        Next
        IO.File.WriteAllBytes(sFile, ms.ToArray())
        Return sFile
    End Function

    Private Function Name16(ByVal sName As String) As Byte()
        Dim b(15) As Byte
        System.Text.Encoding.ASCII.GetBytes(sName).CopyTo(b, 0)
        Return b
    End Function

    ''' <summary>A Windows-style form of a path, as a user types it into the program.</summary>
    Public Function Win(ByVal sPath As String) As String
        Return sPath.Replace("/", "\")
    End Function

End Module

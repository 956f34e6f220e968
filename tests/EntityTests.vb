' J5 point entities, J6 brush entities, J7 world brushes: the tabs, their texture lists and previews.
Public Class EntityTests

    ''' <summary>
    ''' CStr turns each list item into its text, in list order, so the lists compare directly with
    ''' string arrays.
    ''' </summary>
    Private Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
    End Function

    ''' <summary>The reply to Export Selected as .tga: export into the folder, then Done.</summary>
    Private Function ExportInto(ByVal sFolder As String) As Action(Of Form)
        ' The folder is typed in Windows form, as a user would; Proceed! exports and Done closes
        ' the dialog, while any message box that opens meanwhile takes the outer Answer's next
        ' reply.
        Return Sub(f)
                   CType(f, ExportTGA).TGAPathTextBox.Text = Win(sFolder)
                   Press("Proceed!")(f)
                   Press("Done")(f)
               End Sub
    End Function

    <Fact>
    Public Sub PointEntitiesTabListsClassesEntitiesKeysAndDeletes()
        ' The WAD holds WALL, DOOR and CRATE, so FLOOR, SKY and CLIP from the sample map are
        ' missing from it.
        OpenSample("WALL", "DOOR", "CRATE")
        Main.TabControl1.SelectedIndex = 2
        ' Classes are listed by name, so index 1 is light; its two entities follow, the named one
        ' shown as "light (lamp)".
        Main.EntityListBox.SelectedIndex = 1
        Assert.Equal({"light (lamp)", "light"}, Items(Main.EntitiesOfTypeListBox))
        Assert.Equal({"classname = light", "origin = 0 0 64", "targetname = lamp"}, Items(Main.KeyValuesListBox))
        Main.EntitiesOfTypeListBox.SelectedIndex = 1
        Assert.Equal({"classname = light", "origin = 0 0 128"}, Items(Main.KeyValuesListBox))

        ' With the second light selected, MenuItem14 removes just that entity: the class count
        ' drops to 1 and the light left is the one named lamp.
        Main.MenuItem14.PerformClick()
        Assert.Equal({"info_player_start : 1", "light : 1"}, Items(Main.EntityListBox))
        Assert.Equal("lamp", gHashMapEntities.Values.Cast(Of CMapEntity).Single(Function(e) e.GetClassName() = "light").GetPropertyValue("targetname"))

        Main.EntityListBox.SelectedIndex = 1
        ' MenuItem15 asks once, naming the class, and Yes removes every light; the preview is
        ' rebuilt without them.
        Answer(Sub() Main.MenuItem15.PerformClick(), Press("Yes"))
        Assert.Equal({"Delete ALL light from this map?"}, Seen)
        Assert.Equal({"info_player_start : 1"}, Items(Main.EntityListBox))
        Assert.DoesNotContain("light", Main.PreviewFileTextBox.Text)
    End Sub

    <Fact>
    Public Sub BrushEntitiesTabListsTexturesSortsPreviewsExportsAndDeletes()
        Dim sFolder As String = OpenSample("WALL", "DOOR", "CRATE")
        Main.TabControl1.SelectedIndex = 1
        Assert.Equal({"func_door (door1)"}, Items(Main.BrushEntityOfTypeListBox))
        Assert.Equal({"classname = func_door", "targetname = door1"}, Items(Main.BrushKeyValuesListBox))
        ' The door's faces are DOOR, DOOR, CLIP, DOOR, and each name is listed once in the order
        ' it first appears.
        Assert.Equal({"DOOR", "CLIP"}, Items(Main.BrushListBox))
        ' Faces are totalled over all brush entities: func_door gives DOOR 3 and CLIP 1, func_wall
        ' gives WALL 3 and CRATE 1; the default order is by name.
        Assert.Equal({"CLIP (1 faces)", "CRATE (1 faces)", "DOOR (3 faces)", "WALL (3 faces)"}, Items(Main.EntityTextureListBox))
        Assert.Equal("Brush Texturing (4 textures used)", Main.BrushGroupBox.Text)
        Assert.Equal("CLIP not found in WAD files!", Main.BEImageLabel.Text)
        ' RadioButton3 orders by face count, most first; the list's first entry, DOOR, is then
        ' previewed from base.wad at the 16x16 size WriteWad uses.
        Main.RadioButton3.Checked = True
        Assert.Equal({"DOOR (3 faces)", "WALL (3 faces)", "CLIP (1 faces)", "CRATE (1 faces)"}, Items(Main.EntityTextureListBox))
        Assert.Equal("DOOR (16x16) in: base.wad", Main.BEImageLabel.Text)
        Assert.Equal(16, Main.EntityTexturePictureBox.Image.Width)

        ' Seen records the export dialog's title, then the success message box, which opens while
        ' the reply is still running and takes the reply Press("OK").
        Answer(Sub() Main.BrushExportTGAButton.PerformClick(), ExportInto(sFolder), Press("OK"))
        Assert.Equal({"Export this texture to .tga", "Texture successfully exported."}, Seen)
        Assert.True(IO.File.Exists(IO.Path.Combine(sFolder, "DOOR.tga")))

        Main.BrushEntityListBox.SelectedIndex = 1
        Assert.Equal({"classname = func_wall"}, Items(Main.BrushKeyValuesListBox))
        ' Removing the selected func_wall leaves only func_door's faces in the texture totals.
        Main.MenuItem14.PerformClick()
        Assert.Equal({"func_door : 1"}, Items(Main.BrushEntityListBox))
        Assert.Equal({"DOOR (3 faces)", "CLIP (1 faces)"}, Items(Main.EntityTextureListBox))
        Answer(Sub() Main.MenuItem15.PerformClick(), Press("Yes"))
        Assert.Empty(Main.BrushEntityListBox.Items)
        Assert.Equal("No brush entities!", Main.BEImageLabel.Text)
        ' Deleting all func_door leaves the three point entities: two lights and
        ' info_player_start.
        Assert.Equal(3, gHashMapEntities.Count)

        ' A class name with a space is listed, but the list's first word matches no entity.
        OpenMap(sFolder, String.Join(vbCrLf, {"{", """classname"" ""worldspawn""", Brush("WALL"), "}", "{", """classname"" ""func wall""", Brush("WALL"), "}", "{", """classname"" ""my light""", "}", ""}))
        Assert.Equal({"func wall : 1"}, Items(Main.BrushEntityListBox))
        ' The class "func wall" is listed, yet its entities are looked up by "func" alone, so the
        ' entity and key lists stay empty; "my light" on the point tab behaves the same.
        Assert.Empty(Main.BrushEntityOfTypeListBox.Items)
        Assert.Empty(Main.BrushKeyValuesListBox.Items)
        Assert.Equal({"my light : 1"}, Items(Main.EntityListBox))
        Assert.Empty(Main.KeyValuesListBox.Items)
    End Sub

    <Fact>
    Public Sub WorldBrushesTabListsKeysTexturesSortsPreviewsAndExports()
        Dim sFolder As String = OpenSample("WALL", "DOOR", "CRATE")
        Main.TabControl1.SelectedIndex = 3
        ' The two worldspawn brushes give WALL 2+1, CRATE 3, FLOOR 1 and SKY 1 faces; func_door
        ' and func_wall faces are not counted here.
        Assert.Equal({"CRATE (3 faces)", "FLOOR (1 faces)", "SKY (1 faces)", "WALL (3 faces)"}, Items(Main.WorldTextureListBox))
        Assert.Equal("CRATE (16x16) in: base.wad", Main.ImageDataLabel.Text)
        ' Ordered by count, WALL is expected before CRATE although both have 3 faces, so equal
        ' counts are not put in name order.
        Main.RadioButton2.Checked = True
        Assert.Equal({"WALL (3 faces)", "CRATE (3 faces)", "FLOOR (1 faces)", "SKY (1 faces)"}, Items(Main.WorldTextureListBox))
        Assert.Equal("World Texturing (4 textures used)", Main.GroupBox9.Text)
        Main.WorldTextureListBox.SelectedIndex = 2
        Assert.Equal("FLOOR not found in WAD files!", Main.ImageDataLabel.Text)
        Assert.Null(Main.WorldPictureBox.Image)

        ' A texture absent from every loaded WAD gets only this message; no export dialog opens.
        Answer(Sub() Main.WorldExportTGAButton.PerformClick(), Press("OK"))
        Assert.Equal({"This texture is not contained in the loaded .wad files."}, Seen)
        ' In the count order, index 0 is WALL, which base.wad holds.
        Main.WorldTextureListBox.SelectedIndex = 0
        Answer(Sub() Main.WorldExportTGAButton.PerformClick(), ExportInto(sFolder), Press("OK"))
        Assert.Equal("Texture successfully exported.", Seen.Last())
        Assert.True(IO.File.Exists(IO.Path.Combine(sFolder, "WALL.tga")))
    End Sub

End Class

Module Base

    'Methods
    Public Sub ParseMAPRawArray(ByRef RawArray() As String, ByRef HashMapEntities As SortedList, ByRef worldSpawn As CWorldSpawn)

        'Clear existing open document
        Dim bHasWorldSpawnData As Boolean = False
        Dim iArray As Integer
        Dim tmpMapEntitydef As New CMapEntity
        HashMapEntities.Clear()
        iArray = 0
        ' Any index past the array end, caused by missing braces or short lines, is handled here.
        ' The message is shown, all global data is purged, and no UI is populated.
        Try

            Do
                ' Only keys below the classname line are collected, so keys placed above it in the
                ' same block are dropped.
                If (RawArray(iArray).IndexOf("""classname""") <> -1) Then
                    tmpMapEntitydef = New CMapEntity
                    Dim temp As String = RawArray(iArray)
                    Dim tmpKeyName As String
                    Dim sKeyValue As String
                    ParseParameters(temp, tmpKeyName, sKeyValue)
                    Select Case sKeyValue
                        Case "worldspawn"
                            bHasWorldSpawnData = True
                            Dim bIsEndFound As Boolean = False
                            Dim worldSpawnStart As Integer = iArray + 1
                            Dim brushStart As Integer
                            Dim worldSpawnEnd As Integer
                            'We want the brush data now, so look for it to orient.
                            Do
                                ' Worldspawn must hold at least one brush. If no "{" follows, the
                                ' index runs off the array and the file is reported as malformed.
                                If (RawArray(worldSpawnStart) = "{") Then
                                    bIsEndFound = True
                                Else
                                    worldSpawnStart += 1

                                End If
                            Loop While (bIsEndFound = False)

                            brushStart = iArray + 1
                            'Set identifying worldspawn field.
                            worldSpawn.AddProperty("classname", sKeyValue)
                            'Add props.
                            Dim iProp As Integer
                            ' These are equal only when "{" directly follows the classname line,
                            ' meaning worldspawn has no other keys.
                            If (worldSpawnStart <> iArray + 1) Then
                                For iProp = iArray + 1 To worldSpawnStart - 1
                                    Dim j As String
                                    Dim k As String
                                    ParseParameters(RawArray(iProp), j, k)
                                    worldSpawn.AddProperty(j, k)
                                Next

                            End If


                            'Start brush parsing.
                            iArray = worldSpawnStart + 1
                            worldSpawnStart = iArray
                            bIsEndFound = False
                            'Jump to end of worldspawn.
                            Do
                                ' "}" on one line followed by "}" on the next marks the end of the
                                ' last brush and of the entity. Without that pair the scan runs
                                ' past the array end and lands in the Catch.
                                If (RawArray(worldSpawnStart) = "}" And RawArray(worldSpawnStart + 1) = "}") Then
                                    bIsEndFound = True
                                Else
                                    worldSpawnStart += 1
                                End If
                            Loop While (bIsEndFound = False)

                            Do
                                Dim tmpBrushdef As New CBrush
                                Do
                                    tmpBrushdef.AddFacet(RawArray(iArray))
                                    iArray += 1
                                Loop While (RawArray(iArray) <> "}")
                                worldSpawn.AddBrush(tmpBrushdef)
                                ' Skips this brush's closing "}" and the next brush's "{" to reach
                                ' its first facet. After the last brush this moves past the "}}"
                                ' pair and ends the loop.
                                iArray += 2
                            Loop While (iArray < worldSpawnStart)

                        Case Else
                            Dim bIsBrush As Boolean = False
                            Dim bIsPointEntity As Boolean = False
                            Dim iEntDefEnd As Integer = iArray + 1
                            Do
                                ' Whichever brace comes first after the classname decides the
                                ' kind: "}" closes an entity with no brushes, and "{" opens its
                                ' first brush.
                                If (RawArray(iEntDefEnd) = "}") Then
                                    bIsBrush = True
                                    bIsPointEntity = True
                                ElseIf RawArray(iEntDefEnd) = "{" Then
                                    bIsBrush = True
                                    bIsPointEntity = False
                                Else
                                    iEntDefEnd = iEntDefEnd + 1
                                End If
                            Loop While (bIsBrush = False)

                            'Add props.
                            tmpMapEntitydef.AddProperty("classname", sKeyValue)
                            Dim iProp As Integer
                            If (iEntDefEnd <> iArray + 1) Then
                                For iProp = iArray + 1 To iEntDefEnd - 1
                                    Dim j As String
                                    Dim k As String
                                    ParseParameters(RawArray(iProp), j, k)
                                    tmpMapEntitydef.AddProperty(j, k)
                                Next
                            End If

                            ' For a brush entity this is the first facet line. For a point entity
                            ' it is the line after the closing brace, which the step at the loop
                            ' end then skips.
                            iArray = iEntDefEnd + 1

                            iEntDefEnd = iArray

                            If (bIsPointEntity) Then
                                tmpMapEntitydef.m_bIsPointEntity = True
                                'Do stuff for point entity and don't look for brushes.
                            Else
                                tmpMapEntitydef.m_bIsPointEntity = False
                                Dim bIsEndFound As Boolean = False
                                'Jump to end of brush...
                                Do
                                    If (RawArray(iEntDefEnd) = "}" And RawArray(iEntDefEnd + 1) = "}") Then
                                        bIsEndFound = True
                                    Else
                                        iEntDefEnd += 1
                                    End If
                                Loop While (bIsEndFound = False)

                                Do
                                    Dim tmpBrushdef As New CBrush
                                    Do
                                        tmpBrushdef.AddFacet(RawArray(iArray))
                                        iArray += 1
                                    Loop While (RawArray(iArray) <> "}")
                                    'Brush is now populated.
                                    tmpMapEntitydef.AddBrush(tmpBrushdef)
                                    iArray += 2
                                Loop While (iArray < iEntDefEnd)
                            End If
                            ' The line index just past the entity only grows during a parse, so
                            ' each key is unique and the list keeps file order.
                            tmpMapEntitydef.m_iIndex = iArray
                            'Index can simply be treated as an identifier moving up.
                            HashMapEntities.Add(iArray, tmpMapEntitydef)
                    End Select

                ElseIf RawArray(iArray).IndexOf("//") = 0 Then
                    'Comment store
                    MAMainform.gOldMapHeader.Add(RawArray(iArray))
                End If

                ' The loop stops before the last line, which is never examined.
                iArray += 1

            Loop While (iArray < (RawArray.Length - 1))


        Catch ex As Exception
            MsgBox("ERROR - malformed .map file.  Process aborted.", MsgBoxStyle.OKOnly, "MAPFool")
            Call PurgeGlobalData()
            Exit Sub
        End Try

        If bHasWorldSpawnData = False Then
            MsgBox("Malformed .map file - missing worldspawn data", MsgBoxStyle.OKOnly, "MAPFool")
            Call PurgeGlobalData()
            Exit Sub
        End If

        ' Texture names must be built first, because LoadTexturesFromWADS does nothing while the
        ' name list is empty.
        ' The textures are loaded before the lists are filled, so the previews shown find them.
        Call BuildTextureNameArray()
        Call LoadTexturesFromWADS()
        Call PopulateListBoxes()

        gBaseform.RadioButton1.Checked = True
        gBaseform.RadioButton4.Checked = True

    End Sub

    Public Sub ParseParameters(ByVal sRaw As String, ByRef sKeyName As String, ByRef sKeyValue As String)

        Dim iCounter As Integer
        Dim iMax As Integer
        Dim iQuotes As Integer = 0
        Dim iQuotesComplete As Integer = 0

        iCounter = 0
        iMax = sRaw.Length - 1

        ' Stops at the second quote, with iCounter one past it. If two quotes are never found, the
        ' key becomes "Corrupt" and the value offsets are no longer meaningful.
        Do
            If (sRaw.Chars(iCounter) = """"c) Then iQuotes += 1
            iCounter += 1
        Loop Until (iCounter = iMax Or iQuotes = 2)

        If iQuotes = 2 Then
            iCounter = iCounter - 2
            sKeyName = sRaw.Substring(1, iCounter)
        Else
            sKeyName = "Corrupt"
        End If

        iCounter += 4
        ' The value is assumed to start three characters after the closing key quote, one quote, a
        ' space and a quote, and to end one character before the line end. For "classname"
        ' "worldspawn" the second quote is at index 10, so the key is Substring(1, 9) and the
        ' value is Substring(13, 10).
        sKeyValue = sRaw.Substring(iCounter, iMax - iCounter)

    End Sub

    'Byte->String conversion.
    Public Function BytesToString(ByVal bytes As Byte()) As Object

        Dim str As String
        For Each b As Byte In bytes
            ' Zero bytes are skipped rather than treated as an end marker. An empty or all-zero
            ' array returns Nothing.
            If (b <> 0) Then str = str & Chr(b)
        Next
        Return str

    End Function

    Public Sub PurgeGlobalData()

        'All mapinfo is purged, to be made void.

        'Reset map opened flag.
        gFileOpened = False

        'Reset the header copy of the file.
        gOldMapHeader.Clear()

        'Reset hash collections.  This cuts all strings from UI listboxes.
        gHashPointClassNames.Clear()
        gChangesHash.Clear()
        gHashBrushClassNames.Clear()
        gHashMapEntities.Clear()

        'Reset entity lists in global memory.
        gWorldSpawn = New MAPFool.CWorldSpawn
        gEntitiesOfType.Clear()

        'Reset texture name collection (and all system should reinspect for engine textures.)
        gTextureNames.Clear()

        'Reset WAD data.
        gWAD.PurgeTextures()

        'Reset properties associated with map files.
        gBrushEntitiesOfType.Clear()
        gCurrentPointEntity = 0
        gCurrentBrushEntity = 0
        gCurrentWorldBrushNumber = 0

        'Repopulate texture listboxes.
        gBaseform.PopulateWorldTextureListBox()
        gBaseform.PopulateEntityTextureListBox()

    End Sub

    Public Sub LoadTexturesFromWADS()

        'Call the associated method to begin processing textures.  The method operates from the perspective of a loop that shuts off when there are no more textures to draw.
        Dim sWADPaths As String
        ' Loading is skipped when there are no texture names to look for or no archive paths to
        ' search.
        If Not (gTextureNames.Count = 0 Or gWAD.m_WADFullPathNames.Count = 0) Then
            For Each sWADPaths In gWAD.m_WADFullPathNames
                gWAD.LoadTexturesFromWAD(sWADPaths)
            Next
        End If

    End Sub

    Public Sub PopulateListBoxes()

        gHashPointClassNames.Clear()
        gHashBrushClassNames.Clear()

        Dim iKey As Integer
        Dim tmpMapEntity As CMapEntity
        Dim tmpClassName As String

        'Parse only as needed to add the entity to the relevant classname hash, then pour that data into UI.
        For Each iKey In gHashMapEntities.Keys
            tmpMapEntity = gHashMapEntities.Item(iKey)
            tmpClassName = tmpMapEntity.GetClassName

            If tmpMapEntity.m_bIsPointEntity Then
                ' Point and brush entities are counted separately per classname. The counts must
                ' be complete before the UI populate calls below read them.
                If gHashPointClassNames.ContainsKey(tmpClassName) Then
                    gHashPointClassNames.Item(tmpClassName) += 1
                Else
                    gHashPointClassNames.Add(tmpClassName, 1)
                End If
            Else
                If gHashBrushClassNames.ContainsKey(tmpClassName) Then
                    gHashBrushClassNames.Item(tmpClassName) += 1
                Else
                    gHashBrushClassNames.Add(tmpClassName, 1)
                End If
            End If
        Next

        gBaseform.PopulateEntityListBox()
        gBaseform.PopulateBrushEntityListBox()
        gBaseform.PopulateWorldKeyListBox()
        gBaseform.PopulatePreviewFileTextBox()
        gBaseform.PopulateWorldTextureListBox()
        gBaseform.PopulateEntityTextureListBox()
        gBaseform.Refresh()

    End Sub

    Public Sub BuildTextureNameArray()
        'Put together the entire list of textures (including duplicates), so all
        'the textures in the map file may be referenced, and WAD textures loaded
        'into the miniature textures index.

        gTextureNames.Clear()

        'First cycle through the map file.

        Dim i As Integer

        Dim tmpMapEntityDef As New CMapEntity

        Dim sTexture As String
        Dim tmpTexArray As New ArrayList
        For Each i In gHashMapEntities.Keys
            tmpMapEntityDef = gHashMapEntities.Item(i)
            tmpTexArray = tmpMapEntityDef.GetAllTextures
            For Each sTexture In tmpTexArray
                ' Names are lowercased and stored once each, so "WALL" and "wall" count as one
                ' texture.
                If Not gTextureNames.Contains(sTexture.ToLower) Then gTextureNames.Add(sTexture.ToLower)
            Next
        Next

        'Then get the worldtextures.
        tmpTexArray = gWorldSpawn.GetAllTextures
        For Each sTexture In tmpTexArray
            If Not gTextureNames.Contains(sTexture.ToLower) Then gTextureNames.Add(sTexture.ToLower)
        Next

    End Sub

    Public Function IsEngineTexture(ByVal sTextureName As String) As Boolean
        Dim sEngineTexture As String
        For Each sEngineTexture In gEngineTextures
            ' Exact, case-sensitive match against the configured engine texture list.
            If sEngineTexture = sTextureName Then Return True
        Next
        Return False
    End Function

    Public Sub SaveConfiguration()

        'Start by opening a file for writing.  We don't need to see if there is preexistance.
        '(If so, simply overwrite.)
        Try
            Dim objWriter As New System.IO.StreamWriter(gInstallDirectory & "\mapfool.cfg")

            'Write the header.
            Dim sLineEntry As String
            For Each sLineEntry In gConfigFileHeader
                objWriter.WriteLine(sLineEntry)
            Next

            'Then write textures.
            For Each sLineEntry In gEngineTextures
                objWriter.WriteLine("enginetexture=" & sLineEntry)
            Next

            'Then wads.
            For Each sLineEntry In gWAD.m_WADFullPathNames
                objWriter.WriteLine("wadpath=" & sLineEntry)
            Next

            'Then vtexpath.
            If gVTEXPath <> "" Then objWriter.WriteLine("vtexpath=" & gVTEXPath)

            'Then materialsrcpath.
            If gMaterialsrcPath <> "" Then objWriter.WriteLine("materialsrcpath=" & gMaterialsrcPath)

            'Then obsoletetextures.
            For Each sLineEntry In gObsoleteTextures.Keys
                ' This line holds two "=" signs: the texture name, then its mapped value.
                objWriter.WriteLine("obsoletetexture=" & sLineEntry & "=" & gObsoleteTextures.Item(sLineEntry))
            Next

            'Close the file.
            objWriter.Close()
        Catch ex As Exception
            MsgBox("ERROR - Unable to save configuration: " & ex.Message, MsgBoxStyle.OKOnly, "MAPFool")
        End Try

    End Sub

    'Special purpose, so special purpose don't ask.
    Public Function Is2N(ByVal iVal As Integer) As Boolean

        Dim iCounter As Integer
        For iCounter = 1 To 10
            ' True only for 2 through 1024; 1, 0, negatives and larger powers return False.
            If iVal = (2 ^ iCounter) Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Function GetAllEntitiesByName(ByVal sName As String) As ArrayList

        ' Returns Nothing both for an empty name and when nothing matches, never an empty list, so
        ' callers must test for Nothing.
        If sName = "" Then Return Nothing
        'Method will iterate through map and dredge entities possessing the targetname of
        'the argument passed.

        Dim anEntity As New CMapEntity
        Dim aReturningArray As New ArrayList

        For Each anEntity In gHashMapEntities.Values
            ' Comparison is exact and case-sensitive.
            If anEntity.GetPropertyValue("targetname") = sName Then aReturningArray.Add(anEntity)
        Next

        If aReturningArray.Count > 0 Then Return aReturningArray

        Return Nothing

    End Function

End Module

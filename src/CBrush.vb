''' <summary>
''' A brush is an ordered list of facet lines, one string per face.
''' </summary>
Public Class CBrush
    Private m_BrushData As ArrayList

    ' add a facet to the brush
    Public Sub AddFacet(ByVal sFacet As String)
        m_BrushData.Add(sFacet)
    End Sub

    Public Function GetAllFacetTextures() As ArrayList

        Dim all_textures As New ArrayList
        Dim i As Integer

        For i = 0 To m_BrushData.Count - 1
            all_textures.Add(GetFacetTexture(i))
        Next i
        GetAllFacetTextures = all_textures
    End Function

    ' returns all facets in the brush so replacement of a texture can occur
    Public Function GetAllFacets() As ArrayList
        ' This is the brush's own list, not a copy, so changes to it change the brush.
        GetAllFacets = m_BrushData
    End Function

    ' replaces the entire brush with a new set
    Public Function SetAllFacets(ByVal facets As ArrayList) As Object
        ' The brush's own list, passed back from GetAllFacets, is kept rather than cleared.
        If facets IsNot m_BrushData Then m_BrushData.Clear()
        ' From here the brush keeps the caller's list itself, so later edits to that list change
        ' the brush.
        m_BrushData = facets
    End Function

    ' returns all facets in the brush, with the texture path inserted where a texture has none
    Public Function GetAllFacetsWithPath() As ArrayList
        Dim sTemp As String
        Dim sTempWithPath As String
        Dim i As Integer
        Dim all_facets_with_path As New ArrayList

        For i = 0 To m_BrushData.Count - 1
            sTemp = GetFacetTexture(i)
            'If sTemp Has no path then insert the path from registry
            If sTemp.IndexOf("/"c) = -1 And Not IsEngineTexture(sTemp) Then
                sTempWithPath = CType(m_BrushData(i), String)
                sTempWithPath = sTempWithPath.Replace(sTemp, MAMainform.gTexturePath & sTemp)
                all_facets_with_path.Add(sTempWithPath)
            Else
                all_facets_with_path.Add(m_BrushData(i))
            End If
        Next i
        GetAllFacetsWithPath = all_facets_with_path

    End Function


    ' replaces sOldTextureName with sNewTextureName if it finds it
    Public Sub ReplaceFacetTextures(ByVal sOldTextureName As String, ByVal sNewTextureName As String)

        If m_BrushData.Count = 0 Then Exit Sub

        Dim temp_string As String
        Dim temp_facet_string As String
        Dim i As Integer
        For i = 0 To m_BrushData.Count - 1
            temp_string = CType(m_BrushData(i), String)
            temp_facet_string = GetFacetTexture(i)
            ' Only facets whose parsed name equals the old name exactly are touched. Replace then
            ' changes every occurrence of that name in the line.
            If temp_facet_string = sOldTextureName Then
                temp_string = temp_string.Replace(sOldTextureName, sNewTextureName)
            End If
            m_BrushData(i) = temp_string
        Next i

    End Sub

    ' replaces all occurances of the textures with sNewTextureName
    Public Sub ReplaceFacetTextures(ByVal sNewTextureName As String)

        If m_BrushData.Count = 0 Then Exit Sub

        Dim temp_string As String
        Dim temp_facet_string As String
        Dim i As Integer

        For i = 0 To m_BrushData.Count - 1
            temp_string = CType(m_BrushData(i), String)
            temp_facet_string = GetFacetTexture(i)
            ' Every facet gets the new name, whatever its old texture was.
            temp_string = temp_string.Replace(temp_facet_string, sNewTextureName)
            m_BrushData(i) = temp_string
        Next i

    End Sub

    ''' <summary>
    ''' The name starts after the space(s) following the third ")" and ends at the next space. For
    ''' example, "( 0 0 0 ) ( 1 0 0 ) ( 0 1 0 ) wall 0 0 0 1 1" gives "wall". An out-of-range index
    ''' returns "". Reaching the last character first returns "corrupt brush", so the name must be
    ''' followed by a space.
    ''' </summary>
    Public Function GetFacetTexture(ByVal iIndex As Integer) As String
        Dim bDone As Boolean
        Dim sFacetString As String
        Dim i As Integer
        Dim temp_length As Integer
        Dim brackets_found As Integer

        'Validate the index
        If iIndex < 0 Or iIndex > m_BrushData.Count - 1 Then Return ""

        ' get the facet text
        sFacetString = CType(m_BrushData(iIndex), String)
        temp_length = sFacetString.Length
        ' strip off stuff up to the 3rd ) in the string
        i = 0
        brackets_found = 0
        Do
            If sFacetString.Substring(i, 1) = ")" Then
                brackets_found = brackets_found + 1
            End If
            i = i + 1
        Loop Until brackets_found = 3 Or i = temp_length - 1
        ' validate to make sure things went ok
        If i = temp_length - 1 Then Return "corrupt brush"

        ' strip the next part up the name = white space
        i = i + 1 ' (next position should be white space)
        ' Further spaces before the name are skipped, so ")  wall" also gives "wall".
        Do While i < temp_length - 1 AndAlso sFacetString.Substring(i, 1) = " "
            i = i + 1
        Loop
        Dim j As Integer
        j = i
        Do
            If sFacetString.Substring(j, 1) = " " Then
                bDone = True
            Else
                j = j + 1
            End If
        Loop Until bDone Or j = temp_length - 1
        If j = temp_length - 1 Then Return "corrupt brush"
        GetFacetTexture = sFacetString.Substring(i, j - i)

    End Function

    Public Sub SetFacet(ByVal iIndex As Integer, ByVal sString As String)

        ' An out-of-range index is ignored without error.
        If iIndex < 0 Or iIndex > m_BrushData.Count - 1 Then
            Exit Sub
        End If

        'set the facet
        m_BrushData(iIndex) = sString
    End Sub

    Public Sub New()

        ' initialise the arrays
        m_BrushData = New ArrayList

    End Sub
End Class

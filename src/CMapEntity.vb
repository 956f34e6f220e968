''' <summary>
''' A map entity: key/value properties in two parallel lists, plus its brushes.
''' </summary>
Public Class CMapEntity
    Inherits CBaseElement

    ''' <summary>
    ''' Value i belongs to name i. Only AddProperty appends, and it appends to both, so the counts
    ''' stay equal.
    ''' </summary>
    Private m_PropertyNames As ArrayList, m_PropertyValues As ArrayList
    Private m_Brushes As ArrayList
    Public m_bIsPointEntity As Boolean

    Public Sub AddBrush(ByVal Brush As CBrush)
        m_Brushes.Add(Brush)
    End Sub

    Public Function BrushCount() As Integer
        Return m_Brushes.Count()
    End Function

    ' returns a ArrayList of brush strings found in entity.
    Public Function GetBrush(ByVal iBrushNumber As Integer, Optional ByVal bWithPath As Boolean = False) As ArrayList

        Dim brush As New ArrayList

        If m_Brushes.Count = 0 Then
            Return brush
        End If
        Dim temp_brush As New CBrush
        temp_brush = CType(m_Brushes(iBrushNumber), CBrush)

        If Not bWithPath Then
            Return temp_brush.GetAllFacets
        Else
            Return temp_brush.GetAllFacetsWithPath
        End If
    End Function

    ' returns a ArrayList of brush textures found in entity.
    Public Function GetBrushTextures(ByVal iBrushNumber As Integer) As ArrayList

        Dim textures As New ArrayList

        If m_Brushes.Count = 0 Then
            Return textures
        End If
        Dim temp_brush As New CBrush
        temp_brush = CType(m_Brushes(iBrushNumber), CBrush)
        Return temp_brush.GetAllFacetTextures

    End Function

    ' returns a arraylist of all textures in the entity
    Public Function GetAllTextures() As ArrayList

        Dim all_textures As New ArrayList
        Dim this_brush As New CBrush

        ' Textures come in brush order, then facet order, with duplicates kept.
        For Each this_brush In m_Brushes

            all_textures.AddRange(this_brush.GetAllFacetTextures)

        Next

        Return all_textures

    End Function

    Public Sub AddProperty(ByVal key As String, ByVal value As String)

        ' The first value for a key wins; later adds of that key are ignored. Keys match
        ' case-sensitively.
        If Not m_PropertyNames.Contains(key) Then
            m_PropertyNames.Add(key)
            m_PropertyValues.Add(value)
        End If
    End Sub

    '   returns all keys and their values
    Public Sub GetAllProperties(ByRef keyArray() As String, ByRef valArray() As String)

        Dim i As Integer = 0
        Dim iMax As Integer = m_PropertyNames.Count

        iMax = iMax - 1

        ' Arrays run from 0 to iMax, e.g. 3 properties give indices 0 to 2, and none gives empty
        ' arrays.
        ReDim keyArray(iMax)
        ReDim valArray(iMax)
        For i = 0 To iMax
            keyArray(i) = CType(m_PropertyNames(i), String)
            valArray(i) = CType(m_PropertyValues(i), String)
        Next

    End Sub

    ' returns the count of properties in the entity
    ' NON DOCUMENTED.
    Public Function PropertyCount() As Integer

        Return m_PropertyNames.Count

    End Function

    '   given in a key index, returns the key and value
    '   NOT DOCUMENTED.  BECAUSE WHO USES THIS???
    Public Sub GetPropertyByIndex(ByVal iIndex As Integer, ByRef keyName As String, ByRef keyValue As String)
        keyName = CType(m_PropertyNames(iIndex), String)
        keyValue = CType(m_PropertyValues(iIndex), String)
    End Sub

    '   given in 'classname', returns 'classname'
    Public Function GetClassName() As String

        Dim i As Integer = 0
        Dim iMax As Integer = m_PropertyNames.Count

        For i = 0 To iMax - 1
            ' Returns "" when there is no "classname" key.
            If m_PropertyNames(i) = "classname" Then
                Return CType(m_PropertyValues(i), String)
            End If
        Next

        Return ""
    End Function

    '   given in a key returns its value
    Public Function GetPropertyValue(ByRef key As String) As String

        ' A missing key and an empty value both give "".
        If m_PropertyNames.Contains(key) Then
            Dim i As Integer = m_PropertyNames.IndexOf(key)
            Return CType(m_PropertyValues(i), String)
        End If

        Return ""
    End Function

    ' sets the specified 'key' to the given 'value'
    Public Sub SetPropertyValue(ByVal key As String, ByVal value As String)

        ' An unknown key is not created; use AddProperty for that.
        If m_PropertyNames.Contains(key) Then
            Dim i As Integer = m_PropertyNames.IndexOf(key)
            m_PropertyValues(i) = value
        End If

    End Sub

    ' traverses all brushes in the entity, replacing the specified old texture name with a new one
    Public Sub ReplaceTexture(ByVal sOldTextureName As String, ByVal sNewTextureName As String)
        Dim temp_brush As CBrush
        Dim i As Integer

        If m_Brushes.Count = 0 Then Exit Sub

        For i = 0 To m_Brushes.Count - 1
            temp_brush = CType(m_Brushes(i), CBrush)
            ' The brush is changed in place, so the store below puts back the same object.
            temp_brush.ReplaceFacetTextures(sOldTextureName, sNewTextureName)
            m_Brushes(i) = temp_brush
        Next i

    End Sub

    Public Sub New()
        ' initialise the arrays
        m_PropertyNames = New ArrayList
        m_PropertyValues = New ArrayList
        m_Brushes = New ArrayList
    End Sub


End Class

''' <summary>
''' Base of CMapEntity, giving every instance a public integer index field.
''' </summary>
Public Class CBaseElement
    Public m_iIndex As Integer
End Class

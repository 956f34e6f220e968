''' <summary>
''' Adds no members of its own, reusing CMapEntity's property and brush storage unchanged.
''' </summary>
Public Class CWorldSpawn
    Inherits CMapEntity

End Class

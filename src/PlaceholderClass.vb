''' <summary>
''' Holds no members; nothing refers to it.
''' </summary>
Public Class PlaceholderClass

End Class

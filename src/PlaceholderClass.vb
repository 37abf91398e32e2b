''' <summary>
''' Holds no members; nothing in the shown code refers to it.
''' </summary>
Public Class PlaceholderClass

End Class

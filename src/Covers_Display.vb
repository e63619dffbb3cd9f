''' <summary>
''' An empty class declaration with no members or behaviour of its own.
''' </summary>
Public Class Covers_Display

End Class

''' <summary>
''' Declares no members, so instances carry no state or behaviour.
''' </summary>
Public Class Progress

End Class

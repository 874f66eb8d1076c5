''' <summary>
''' Declares a class with no members.
''' </summary>
Public Class clPoolGameGenerator

End Class

''' <summary>
''' Declares an empty form class that the shown Main never creates.
''' </summary>
Public Class FormMain

End Class

''' <summary>
''' Declares a form class that has no members of its own.
''' </summary>
Public Class Form1
End Class

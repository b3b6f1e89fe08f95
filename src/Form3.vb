''' <summary>
''' Declares the Form3 class, whose body is empty and defines no members.
''' </summary>
Public Class Form3

End Class

''' <summary>
''' Holds a user's account details and a server message; userEnabled starts as False.
''' </summary>
Class UserDataResponse
    Public userEmail As String
    Public userEnabled As Boolean = False
    Public firstName As String
    Public lastName As String
    Public planDescription As String
    Public serverMessage As String
    Public userNotFoundInDb As Boolean
End Class

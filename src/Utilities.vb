Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Helpers shared by the whole add-in: the journal, the user's data folder and files, the encoding
''' of the cached user data, screen and unit conversions.
''' </summary>
Public Module Utilities

    ''' <summary>
    ''' The add-in's journal. Its members are shared, so this instance and the type reach the same
    ''' entries.
    ''' </summary>
    Public ReadOnly journal As New Journal()

    Public ReadOnly random As New Random()

    ''' <summary>
    ''' Writes an entry to the journal. Never throws: it is called from Catch blocks.
    ''' </summary>
    Public Sub Log(message As String, type As Journal.EntryType)
        Try
            Journal.Log(message, type)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shifts each printable ASCII character (32 to 126) by the given amount within that range, so the
    ''' result keeps the length, stays valid XML text, and Caesar(Caesar(s, n), -n) gives s back.
    ''' Other characters are kept as they are.
    ''' </summary>
    Public Function Caesar(s As String, shift As Integer) As String
        If s Is Nothing Then Return Nothing
        Dim result As New StringBuilder(s.Length)
        Dim offset As Integer = ((shift Mod 95) + 95) Mod 95
        For Each c As Char In s
            Dim code As Integer = AscW(c)
            If code >= 32 AndAlso code <= 126 Then
                result.Append(ChrW(32 + (code - 32 + offset) Mod 95))
            Else
                result.Append(c)
            End If
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Breaks the text into lines of the given width. UnwrapString with the same width gives the
    ''' text back.
    ''' </summary>
    Public Function WrapString(s As String, width As Integer) As String
        If s Is Nothing Then Return Nothing
        Dim result As New StringBuilder()
        For i As Integer = 0 To s.Length - 1 Step width
            If i > 0 Then result.Append(vbLf)
            result.Append(s.Substring(i, Math.Min(width, s.Length - i)))
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Joins the lines that WrapString made.
    ''' </summary>
    Public Function UnwrapString(s As String, width As Integer) As String
        If s Is Nothing Then Return Nothing
        Return s.Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ''' <summary>
    ''' The add-in's folder in the user's application data, created if missing.
    ''' </summary>
    Public Function GetAppDataFolderPath() As String
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "FenroLix")
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The file where the user's account data is cached.
    ''' </summary>
    Public Function GetUserDataFilePath() As String
        Return Path.Combine(GetAppDataFolderPath(), "userdata.xml")
    End Function

    Public Sub EraseFileContent(path As String)
        File.WriteAllText(path, String.Empty)
    End Sub

    ''' <summary>
    ''' A fingerprint of this machine and user that stays the same from one start to the next.
    ''' </summary>
    Public Function GetUniqueMachineID() As String
        Using sha As SHA256 = SHA256.Create()
            Dim bytes As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName & "|" & Environment.UserName & "|" & Environment.ProcessorCount))
            Return BitConverter.ToString(bytes).Replace("-", "")
        End Using
    End Function

    Public Function IsValidEmailAddress(s As String) As Boolean
        If String.IsNullOrWhiteSpace(s) Then Return False
        Try
            Return New System.Net.Mail.MailAddress(s).Address = s
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the file into the folder under the same name, creating the folder if needed.
    ''' </summary>
    Public Sub CopyFileToNewDirectory(sourceFile As String, targetDirectory As String)
        Directory.CreateDirectory(targetDirectory)
        File.Copy(sourceFile, Path.Combine(targetDirectory, Path.GetFileName(sourceFile)), True)
    End Sub

    ''' <summary>
    ''' The screen's horizontal resolution in dots per inch; 96 when it can't be read.
    ''' </summary>
    Public Function GetDpi() As Single
        Try
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return g.DpiX
            End Using
        Catch ex As Exception
            Return 96
        End Try
    End Function

    ''' <summary>
    ''' 1 cm is 72 / 2.54 points (about 28.35).
    ''' </summary>
    Public Function CentimetersToPoints(cm As Single) As Single
        Return cm * 72 / 2.54F
    End Function

    Public Function PointToCentimeters(pt As Single) As Single
        Return pt * 2.54F / 72
    End Function

End Module

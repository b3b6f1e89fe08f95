Imports System.IO
Imports Renci.SshNet

''' <summary>
''' The add-in's journal: errors and events go to a log file in the user's data folder; telemetry
''' entries (the commands used) are kept in a file of their own while the user has opted in, until
''' they are uploaded by SFTP to the server named in the settings.
''' </summary>
Public Class Journal

    Public Enum EntryType
        Err
        Eve
        Telemetry
    End Enum

    Private Shared ReadOnly mLock As New Object()

    Private Shared ReadOnly Property LogFilePath As String
        Get
            Return Path.Combine(Utilities.GetAppDataFolderPath(), "journal.log")
        End Get
    End Property

    Private Shared ReadOnly Property TelemetryFilePath As String
        Get
            Return Path.Combine(Utilities.GetAppDataFolderPath(), "telemetry.log")
        End Get
    End Property

    ''' <summary>
    ''' Appends an entry. Telemetry entries are kept only while telemetry is activated.
    ''' </summary>
    Public Shared Sub Log(message As String, type As EntryType)
        Dim line As String = DateTime.UtcNow.ToString("s") & vbTab & type.ToString() & vbTab & message & Environment.NewLine
        SyncLock mLock
            If type = EntryType.Telemetry Then
                If TelemetryActivated Then File.AppendAllText(TelemetryFilePath, line)
            Else
                File.AppendAllText(LogFilePath, line)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' The user's opt-in, kept in the user settings across starts.
    ''' </summary>
    Public Shared Property TelemetryActivated As Boolean
        Get
            Return My.Settings.telemetryActivated
        End Get
        Set(value As Boolean)
            My.Settings.telemetryActivated = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Uploads the kept telemetry entries to the SFTP server of the settings, as a new file named
    ''' after this machine and the time. False when there is nothing to send or no server is set.
    ''' </summary>
    Public Shared Async Function UploadTelemetryToSftpAsync() As Task(Of Boolean)
        Dim settings = My.Settings
        If String.IsNullOrEmpty(settings.telemetryServer) OrElse Not File.Exists(TelemetryFilePath) Then Return False
        Dim content As Byte()
        SyncLock mLock
            content = File.ReadAllBytes(TelemetryFilePath)
        End SyncLock
        Dim remoteName As String = String.Format("telemetry-{0}-{1}.txt", Utilities.GetUniqueMachineID().Substring(0, 12), DateTime.UtcNow.ToString("yyyyMMddHHmmss"))
        Await Task.Run(Sub()
                           Using client As New SftpClient(settings.telemetryServer, settings.telemetryPort, settings.telemetryUser, settings.telemetryPassword)
                               client.Connect()
                               Using stream As New MemoryStream(content)
                                   client.UploadFile(stream, remoteName)
                               End Using
                               client.Disconnect()
                           End Using
                       End Sub)
        Return True
    End Function

    ''' <summary>
    ''' Discards the kept telemetry entries once they are uploaded: with eraseFile, their file is
    ''' deleted.
    ''' </summary>
    Public Shared Sub VoidTelemetryData(eraseFile As Boolean)
        SyncLock mLock
            If eraseFile AndAlso File.Exists(TelemetryFilePath) Then File.Delete(TelemetryFilePath)
        End SyncLock
    End Sub

End Class

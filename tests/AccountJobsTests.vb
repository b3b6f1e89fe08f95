Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports FenroLix

''' <summary>
''' The jobs of the settings menu: the account dialog (licence key, check, update check), the
''' background licence check and the ribbon that follows it, the options kept across starts, and the
''' telemetry collected while the user opted in and uploaded by SFTP.
''' </summary>
Public Class AccountJobsTests
    Implements IDisposable

    ''' <summary>
    ''' The account on this machine that the upload test's own SFTP server lets in (.ci/run makes it).
    ''' </summary>
    Private Const SftpUser As String = "fenrolix-sftp"
    ''' <summary>
    ''' The password the test's sshd accepts for SftpUser through password login; PointTelemetryAt
    ''' puts both into the add-in's settings.
    ''' </summary>
    Private Const SftpPassword As String = "fenrolix-sftp-test"

    ''' <summary>
    ''' The add-in's user settings (My.Settings), which the tests set for themselves.
    ''' </summary>
    Private Shared ReadOnly Property Settings As ApplicationSettingsBase
        Get
            ' Reflection reaches My.MySettings.Default in the add-in's assembly. Values set
            ' through it are the ones the add-in reads while it runs, and Save or Reload moves
            ' them to or from the user's settings file.
            Return DirectCast(GetType(ThisAddIn).Assembly.GetType("FenroLix.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        End Get
    End Property

    ''' <summary>
    ''' Puts back the settings the tests change, in memory and in the user's settings file.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Settings("askForShapeTableSpacing") = True
        Settings("telemetryActivated") = False
        Settings("telemetryServer") = ""
        Settings("telemetryPort") = 22
        Settings("telemetryUser") = ""
        Settings("telemetryPassword") = ""
        ' Save writes the restored values to the settings file as well. Without it, the next
        ' test's Reload or the next start would see what a test left behind.
        Settings.Save()
    End Sub

    ''' <summary>
    ''' Polls every 100 ms for at most 30 s. A condition still false at the deadline throws
    ''' TimeoutException with the given text, so a stuck background job fails the test instead of
    ''' hanging it.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim deadline As DateTime = DateTime.UtcNow.AddSeconds(30)
        While Not condition()
            If DateTime.UtcNow > deadline Then Throw New TimeoutException(what)
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' The add-in's telemetry upload timer, which the tests bring forward from its minute after the start.
    ''' </summary>
    Private Shared Function UploadTimer(host As AddInHost) As Timers.Timer
        ' Reads a non-public instance property named mTimer from the add-in object. Setting
        ' Interval on an enabled System.Timers.Timer restarts its count from the new value, so the
        ' tests can make it fire early.
        Return DirectCast(GetType(ThisAddIn).GetProperty("mTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(host.AddIn), Timers.Timer)
    End Function

    Private Shared Function TelemetryFile() As String
        ' The local telemetry log, checked for new entries and for being deleted after an upload.
        Return Path.Combine(Utilities.GetAppDataFolderPath(), "telemetry.log")
    End Function

    ''' <summary>
    ''' With SftpUser's credentials and the port of the test's own sshd, the upload reaches it; with
    ''' a port nobody listens on, the upload fails.
    ''' </summary>
    Private Shared Sub PointTelemetryAt(port As Integer)
        Settings("telemetryServer") = IPAddress.Loopback.ToString()
        Settings("telemetryPort") = port
        Settings("telemetryUser") = SftpUser
        Settings("telemetryPassword") = SftpPassword
    End Sub

    ''' <summary>
    ''' Port 0 lets the system pick an unused loopback port; stopping the listener frees that port
    ''' for sshd or leaves it unanswered.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = DirectCast(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    <Fact>
    Public Sub NewKeyIsRefusedByTheUnreachableServerAndTheRibbonFollows()
        Using host As New AddInHost()
            Assert.Contains("button CopyPositionButton label=""Copy Position"" enabled=true", host.Run("ribbon"))
            ' The answers are queued before the click: type the key, click Save and Check Now,
            ' then close the form.
            host.Answer("LicenseForm", "licenseKeyTB=NEWKEY-1234", "SaveAndCheckNowBtn", "close")
            Dim shown As String = host.Run("click AccountDialogButton")
            Assert.Contains("  accountStatusLabel: Access denied", shown)
            Assert.Contains("  userEmailLabel: " & vbLf, shown.Replace(vbCrLf, vbLf))
            Assert.Contains("  DirectionsLabel: Please connect to the internet and click on Check Now.", shown)
            Assert.Contains("No user email address\nLicense key: NEWKEY-1234\nUser account disabled", shown)
            ' When the key is refused, the user-data file is left empty.
            Assert.Equal(0, New FileInfo(Utilities.GetUserDataFilePath()).Length)
            ' Without access, the ribbon's buttons are disabled; CopyPositionButton stands for
            ' them here.
            Assert.Contains("button CopyPositionButton label=""Copy Position"" enabled=false", host.Run("ribbon"))
        End Using
    End Sub

    <Fact>
    Public Sub CachedAccountIsShownAndTheUpdateCheckGivesTheVersion()
        Using host As New AddInHost()
            ' TabControl1=1 selects the second tab; its update button reports the version in a
            ' message box.
            host.Answer("LicenseForm", "TabControl1=1", "checkUpdatesBtn", "close")
            Dim shown As String = host.Run("click AccountDialogButton")
            Assert.Contains("message: This application was not installed via ClickOnce. Its current version is: 0.9.0.20", shown)
            Assert.Contains("  accountStatusLabel: Enabled", shown)
            Assert.Contains("  userEmailLabel: user@example.com", shown)
            Assert.Contains("  DirectionsLabel: All good", shown)
            ' The account comes from the licence cache that AddInHost writes before the host
            ' starts.
            Assert.Contains("User email address: user@example.com\nLicense key: TESTKEY-0000\nUser account activated", shown)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyKeyChecksNothing()
        ' licensed:=False skips writing the cache and waiting for access, so the dialog opens with
        ' no account.
        Using host As New AddInHost(licensed:=False)
            host.Answer("LicenseForm", "licenseKeyTB=", "SaveAndCheckNowBtn", "close")
            Dim shown As String = host.Run("click AccountDialogButton")
            Assert.Contains("  DirectionsLabel: Please register online to get a license key.", shown)
            ' An empty key starts no check, so the session log still reports no attempt.
            Assert.Contains("No attempts to authentify the user during this session", shown)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreKeptAcrossStarts()
        Using host As New AddInHost()
            ' Both options change during the first run; Reload below reads what the add-in saved
            ' to the settings file.
            host.Run("check AskForSpacingArrangeAsStCB false", "check TelemetryCB true")
        End Using
        ' what the next start reads from the user's settings file
        Settings.Reload()
        Assert.False(CBool(Settings("askForShapeTableSpacing")))
        ' Only the spacing option is set back before the second start, which shows it ticked
        ' again. Telemetry keeps the value the first run saved, so its box stays pressed.
        Settings("askForShapeTableSpacing") = True
        Using host As New AddInHost()
            Dim ribbon As String = host.Run("ribbon")
            Assert.Contains("checkBox AskForSpacingArrangeAsStCB label=""Ask for spacing"" enabled=true pressed=true", ribbon)
            Assert.Contains("checkBox TelemetryCB label=""Send usage data"" enabled=true pressed=true", ribbon)
        End Using
    End Sub

    <Fact>
    Public Sub TelemetryIsKeptOnlyWhileTheUserOptsIn()
        Using host As New AddInHost()
            host.Run("shape A Rectangle 100 100 200 100", "select A", "click CopyPositionButton")
            ' Before the user opts in, the click leaves no telemetry file.
            Assert.False(File.Exists(TelemetryFile()))
            host.Run("check TelemetryCB true", "click CopyPositionButton")
            ' Each entry is a tab-separated line that ends with the Telemetry category and the
            ' action name.
            Assert.EndsWith(vbTab & "Telemetry" & vbTab & "CopyPosition" & Environment.NewLine, File.ReadAllText(TelemetryFile()))
        End Using
    End Sub

    <Fact>
    Public Sub TelemetryIsUploadedBySftpAfterTheStartThenCleared()
        ' Uploaded files land in the SFTP user's home directory.
        Dim home As String = "/home/" & SftpUser
        Dim folder As String = Path.Combine(Path.GetTempPath(), "FenroLix.Sftp." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' A throwaway ed25519 host key with an empty passphrase lets this sshd start without the
        ' system's keys.
        Process.Start(New ProcessStartInfo("ssh-keygen", "-q -t ed25519 -N """" -f " & folder & "/host_key") With {.UseShellExecute = False}).WaitForExit()
        Dim port As Integer = FreePort()
        ' A minimal config: loopback only, the free port, password login for SftpUser alone, no
        ' PAM and no pid file, and the built-in SFTP subsystem.
        File.WriteAllText(folder & "/sshd_config", String.Join(vbLf, "ListenAddress 127.0.0.1", "Port " & port, "HostKey " & folder & "/host_key",
                          "PasswordAuthentication yes", "UsePAM no", "PidFile none", "AllowUsers " & SftpUser, "Subsystem sftp internal-sftp") & vbLf)
        ' -D keeps sshd in the foreground as this child process, so Kill in Finally stops it.
        Dim sshd As Process = Process.Start(New ProcessStartInfo("/usr/sbin/sshd", "-D -f " & folder & "/sshd_config") With {.UseShellExecute = False})
        ' Files already in the home directory are noted, so only this run's uploads are read and
        ' deleted.
        Dim before As String() = Directory.GetFiles(home, "telemetry-*.txt")
        Try
            PointTelemetryAt(port)
            Journal.TelemetryActivated = True
            Using host As New AddInHost()
                host.Run("shape A Rectangle 100 100 200 100", "select A", "click CopyPositionButton")
                ' One second instead of the minute after start lets the upload happen within
                ' WaitFor's 30 s.
                UploadTimer(host).Interval = 1000
                WaitFor(Function() Directory.GetFiles(home, "telemetry-*.txt").Except(before).Any(), "no telemetry file arrived")
                Dim sent As String = File.ReadAllText(Directory.GetFiles(home, "telemetry-*.txt").Except(before).First())
                Assert.Contains(vbTab & "Telemetry" & vbTab & "CopyPosition", sent)
                ' After a successful upload, the local log is deleted.
                WaitFor(Function() Not File.Exists(TelemetryFile()), "the sent telemetry was not cleared")
            End Using
        Finally
            sshd.Kill()
            ' Only files that arrived during this test are removed.
            For Each sent As String In Directory.GetFiles(home, "telemetry-*.txt").Except(before)
                File.Delete(sent)
            Next
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub FailedUploadKeepsTheEntriesAndRetriesUntilTelemetryIsOff()
        ' With nothing listening on this port, the SFTP connection fails.
        PointTelemetryAt(FreePort())
        Journal.TelemetryActivated = True
        Using host As New AddInHost()
            host.Run("shape A Rectangle 100 100 200 100", "select A", "click CopyPositionButton")
            Dim timer As Timers.Timer = UploadTimer(host)
            timer.Interval = 1000
            ' After the failure, the add-in sets the interval to 900000 ms, that is 15 minutes,
            ' for the next try.
            WaitFor(Function() timer.Interval = 900000, "no retry was set")
            Assert.Contains("Exception during SFTP upload", File.ReadAllText(Path.Combine(Utilities.GetAppDataFolderPath(), "journal.log")))
            Assert.Contains(vbTab & "Telemetry" & vbTab & "CopyPosition", File.ReadAllText(TelemetryFile()))
            ' The entries stay in the log and the timer stays enabled for the retry.
            Assert.True(timer.Enabled)
            host.Run("check TelemetryCB false")
            ' With telemetry now off, the next tick, within 100 ms, disables the timer instead of
            ' trying again.
            timer.Interval = 100
            WaitFor(Function() Not timer.Enabled, "the retries went on after telemetry was switched off")
        End Using
    End Sub

End Class

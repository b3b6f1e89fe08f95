Imports System.IO
Imports FenroLix

''' <summary>
''' The licence grace rule every command rests on: the cached account data grants access while both
''' of its last checks are at most 15 days old.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    Private ReadOnly mPreviousConfigHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Private ReadOnly mConfigFolder As String = Path.Combine(Path.GetTempPath(), "FenroLix.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mConfigFolder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mConfigFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mPreviousConfigHome)
        Directory.Delete(mConfigFolder, True)
    End Sub

    <Theory>
    <InlineData(15, True)>
    <InlineData(16, False)>
    Public Sub CachedChecksGrantAccessForFifteenDays(daysSinceCheck As Integer, granted As Boolean)
        Assert.True(LicenceCache.Write(daysSinceCheck))
        Using account As New UserAccount()
            account.LoadFromDriveAsync().Wait()
            Assert.Equal(granted, account.AccessGranted)
        End Using
    End Sub

End Class

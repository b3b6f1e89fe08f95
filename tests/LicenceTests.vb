Imports System.IO
Imports FenroLix

''' <summary>
''' The licence grace rule every command rests on: the cached account data grants access while both
''' of its last checks are at most 15 days old, and nothing is granted without the cache.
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

    Private Shared Function AccessFromCache() As Boolean
        Dim account As New UserAccount()
        account.LoadFromDriveAsync().Wait()
        Dim granted As Boolean = account.AccessGranted
        account.Dispose()
        Return granted
    End Function

    <Theory>
    <InlineData(15, True)>
    <InlineData(16, False)>
    Public Sub CachedChecksGrantAccessForFifteenDays(daysSinceCheck As Integer, granted As Boolean)
        Assert.True(LicenceCache.Write(daysSinceCheck))
        Assert.Equal(granted, AccessFromCache())
    End Sub

    <Fact>
    Public Sub NoCacheNoAccess()
        Assert.False(File.Exists(Utilities.GetUserDataFilePath()))
        Assert.False(AccessFromCache())
    End Sub

End Class

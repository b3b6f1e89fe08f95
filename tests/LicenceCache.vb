Imports System.Reflection
Imports FenroLix

''' <summary>
''' Writes the add-in's own user-data cache, the file that UserAccount.SaveToDrive writes and reads
''' back at start, as a user whose last checks succeeded the given number of days ago. Tests start
''' the add-in behind the licence check with it; the user's own start never writes it.
''' </summary>
Public Module LicenceCache

    Public Function Write(Optional daysSinceCheck As Integer = 0) As Boolean
        Dim account As New UserAccount()
        Dim checkedAt As DateTime = DateTime.UtcNow.AddDays(-daysSinceCheck).AddMinutes(-1)
        SetField(account, "mUserEmail", "user@example.com")
        SetField(account, "mStripeClientId", "cus_test")
        SetField(account, "mStripeSubscriptionStatus", "active")
        SetField(account, "mLicenseKey", "TESTKEY-0000")
        SetField(account, "mUserEnabled", True)
        SetField(account, "mLastSuccessfullCheckLtn", CType(checkedAt, DateTime?))
        SetField(account, "mLastSuccesfullCheckStripe", CType(checkedAt, DateTime?))
        Dim saved As Boolean = account.SaveToDrive()
        account.Dispose()
        Return saved
    End Function

    Private Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

End Module

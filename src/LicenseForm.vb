''' <summary>
''' Shows and edits the license key of a UserAccount, and refreshes the form whenever that account
''' raises UserInfoUpdated, which runs both LoadValueFromUserAccount and UpdateTechnicalText. The
''' constructor fills only the technical text, so the license fields stay empty until the first
''' update or an outside call to LoadValueFromUserAccount. Clicking the button writes an edited key
''' to the account before starting its asynchronous check.
''' </summary>
Public Class LicenseForm
    ''' <summary>
    ''' Key as last loaded from the account, used by the click handler to tell whether the text box
    ''' was edited; Nothing until the first load.
    ''' </summary>
    Private originalLicenseKey As String
    Private WithEvents mUserAccount As UserAccount
    Public Sub New(ua As UserAccount)
        InitializeComponent()
        mUserAccount = ua
        UpdateTechnicalText()
    End Sub
    Public Sub LoadValueFromUserAccount() Handles mUserAccount.UserInfoUpdated
        If mUserAccount IsNot Nothing Then
            licenseKeyTB.Text = mUserAccount.LicenseKey
            originalLicenseKey = mUserAccount.LicenseKey
            SaveAndCheckNowBtn.Enabled = Not String.IsNullOrEmpty(mUserAccount.LicenseKey)
            ' Handle all the directions labels and activity
            If mUserAccount.AccessGranted = True Then
                DirectionsLabel.Text = "All good - your subscription gives you full access to Lightning!"
            ElseIf String.IsNullOrEmpty(mUserAccount.LicenseKey) Then
                DirectionsLabel.Text = "Please register online to get a license key. It will be sent to you by email."
            Else
                DirectionsLabel.Text = "Please connect to the internet and click on Check Now."
            End If
            userEmailLabel.Text = If(mUserAccount.AccessGranted = True, mUserAccount.UserEmail, String.Empty)
            accountStatusLabel.Text = If(mUserAccount.UserLightningStatus = True, "Enabled", "Access denied")
            groupedPlanLabel.Text = mUserAccount.GroupedPlan
            stripeStatusLabel.Text = mUserAccount.StripeStatus
        End If
    End Sub
    Private Sub UpdateTechnicalText() Handles mUserAccount.UserInfoUpdated
        Dim sBuilder As String = "Base directory: " & AppDomain.CurrentDomain.BaseDirectory & ControlChars.NewLine & ControlChars.NewLine
        sBuilder &= String.Format("DPI = {0}", Utilities.GetDpi()) & ControlChars.NewLine & ControlChars.NewLine
        sBuilder &= Globals.ThisAddIn.StripeStatus & ControlChars.NewLine & ControlChars.NewLine
        TechnicalDataTB.Text = sBuilder
    End Sub
    Private Sub SaveAndCheckNow_Click(sender As Object, e As EventArgs) Handles SaveAndCheckNowBtn.Click
        If Not String.IsNullOrEmpty(licenseKeyTB.Text) Then
            ' Before any load, originalLicenseKey is Nothing, so any non-empty text counts as
            ' changed and is written to the account.
            If licenseKeyTB.Text <> originalLicenseKey Then
                mUserAccount.LicenseKey = licenseKeyTB.Text
                mUserAccount.LaunchUserCheckAsync()
            Else
                mUserAccount.LaunchUserCheckAsync()
            End If
        End If
    End Sub
    Private Sub licenseKeyTB_TextChanged(sender As Object, e As EventArgs) Handles licenseKeyTB.TextChanged
        If String.IsNullOrEmpty(licenseKeyTB.Text) Then
            SaveAndCheckNowBtn.Enabled = False
        Else
            SaveAndCheckNowBtn.Enabled = True
        End If
    End Sub
    Private Sub checkUpdatesBtn_Click(sender As Object, e As EventArgs) Handles checkUpdatesBtn.Click
        Globals.ThisAddIn.CheckForUpdates()
    End Sub
End Class

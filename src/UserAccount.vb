Imports System.IO
Imports System.Net.Http
Imports System.Threading
Imports System.Timers
Imports System.Xml

Imports System.Net
Imports System.Xml.Linq
Imports Stripe
Imports Newtonsoft.Json.Linq
Public Class UserAccount
    Implements IDisposable

#Region "Internal data"
    Private mLastSuccessfullCheckLtn As DateTime?
    Private mLastCheckAttemptLtn As DateTime?
    Private mLicenseKey As String
    Private mUserEmail As String
    Private mFirstName As String
    Private mLastName As String
    Private mPlanDescription As String
    Private mUserEnabled As Boolean
    Private mServerMessage As String
    Private mLightningServerAccessThisSession As Boolean
    'Stripe-specific data
    Private mStripeClientId As String
    Private mStripeSubscriptionStatus As String
    Private mUserSubscription As Subscription
    Private mLastSuccesfullCheckStripe As DateTime?
    Private mLastCheckAttemptStripe As DateTime?
    Private mLastLoadingFromDrive As DateTime?
    'Data used to manage the event
    Private mCts As CancellationTokenSource
    Private WithEvents mCheckTimer As New System.Timers.Timer
    Const mStartingTimerDuration As Integer = 1333

    Const mRecurringTimerDuration As Integer = 300000 'Every 5 minutes
    Const mBackgroundTimerDuration As Integer = 3600000 'Every hour
    Private mdataRetrievalRunning As Boolean = False
    Public Event UserStatusUpdated()
    Public Event UserInfoUpdated()
    Private mStripeAccessThisSession As Boolean = False
#End Region

    Public Sub New()
        StripeConfiguration.ApiKey = "YOUR_STRIPE_SECRET_KEY"
        AddHandler mCheckTimer.Elapsed, AddressOf LaunchUserCheckAsync
        mCheckTimer.Interval = mStartingTimerDuration
    End Sub

    ' Dispose method that stops the timer
    Public Sub Dispose() Implements IDisposable.Dispose
        mCheckTimer.Stop()
        RemoveHandler mCheckTimer.Elapsed, AddressOf LaunchUserCheckAsync
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub LaunchChecks()
        'Start doing the background task
        'Set the timing for the first event after the add-in is loaded
        mCheckTimer.Stop()
        mCheckTimer.Start()
    End Sub

    Public Sub PauseChecks()
        'The checks won't stop immediatly 
        mCheckTimer.Stop()
        If mCts IsNot Nothing Then
            mCts.Cancel()
        End If
    End Sub

    Public ReadOnly Property AccessGranted() As Boolean
        Get
            If String.IsNullOrEmpty(mlicenseKey) Then
                Return False
            End If

            If Not mUserEnabled Then
                Return False
            End If
            If String.IsNullOrEmpty(mUserEmail) Then
                Return False
            End If
            If String.IsNullOrEmpty(mStripeClientId) Then
                Return False
            End If
            If String.IsNullOrEmpty(mStripeSubscriptionStatus) Then
                Return False
            End If

            If Not mLastSuccesfullCheckStripe.HasValue Then
                Return False
            End If
            Dim daysDifference As Long = DateDiff(DateInterval.Day, mLastSuccesfullCheckStripe.Value, DateTime.UtcNow)
            If daysDifference > 15 Then
                Return False
            End If

            daysDifference = DateDiff(DateInterval.Day, mLastSuccessfullCheckLtn.Value, DateTime.UtcNow)
            If daysDifference > 15 Then
                Return False
            End If
            Return mStripeSubscriptionStatus = "trialing" Or mStripeSubscriptionStatus = "active"

        End Get
    End Property

    Private Function GenerateNonce() As String
        Return "noncenoncenonce"
    End Function

    Private Function SafeGetValue(ByVal element As XElement) As String
        If element Is Nothing Then
            Return Nothing
        End If
        Return element.Value
    End Function

    Private Function SafeParseDateTime(ByVal element As XElement) As DateTime?
        Dim dateTimeResult As DateTime

        If element IsNot Nothing AndAlso DateTime.TryParse(element.Value, dateTimeResult) Then
            Return dateTimeResult
        Else
            Return Nothing ' Return Nothing if null or parsing fails
        End If
    End Function

    Private Const LocalDataPerishDelay As Integer = 15
    Public Function SaveToDrive() As Boolean

        If String.IsNullOrEmpty(mUserEmail) Then
            Return False
        End If
        If String.IsNullOrEmpty(mStripeClientId) Then
            Return False
        End If
        If String.IsNullOrEmpty(mStripeSubscriptionStatus) Then
            Return False
        End If
        If Not mLastSuccessfullCheckLtn.HasValue Then
            Return False
        End If
        If Not mLastSuccesfullCheckStripe.HasValue Then
            Return False
        End If

        Dim targetFilePath As String = Utilities.GetUserDataFilePath()

        ' Create an XElement root and add child elements
        Dim xmlElement As New XElement("User")

        Dim abID = mUserEmail.Substring(0, Math.Min(4, mUserEmail.Length))
        Dim highBound As Integer = Convert.ToInt32("~"c)
        Dim lowBound = Convert.ToInt32(" "c)

        abID = abID + Convert.ToChar(Utilities.random.Next(lowBound, highBound))
        abID = abID + Convert.ToChar(Utilities.random.Next(lowBound, highBound))
        abID = abID + Convert.ToChar(Utilities.random.Next(lowBound, highBound))
        abID = abID + abID
        abID = abID + LicenseKey.Substring(0, Math.Min(4, mUserEmail.Length))

        'generate byteLenght
        If mUserEnabled Then
            If abID.Length Mod 2 = 1 Then
                abID = abID + Convert.ToChar(Utilities.random.Next(lowBound, highBound))
            End If
        Else
            If abID.Length Mod 2 = 0 Then
                abID = abID + Convert.ToChar(Utilities.random.Next(lowBound, highBound))
            End If
        End If


        xmlElement.Add(New XElement("A1", Utilities.WrapString(Utilities.Caesar(mUserEmail, 12), 30)))
        xmlElement.Add(New XElement("A2", Utilities.WrapString(Utilities.Caesar(mStripeClientId, 13), 30)))
        xmlElement.Add(New XElement("A3", Utilities.WrapString(Utilities.Caesar(mStripeSubscriptionStatus, 14), 30)))
        xmlElement.Add(New XElement("B1", Utilities.WrapString(Utilities.Caesar(mLastSuccessfullCheckLtn.Value.ToString("s"), LocalDataPerishDelay), 30)))
        xmlElement.Add(New XElement("B2", Utilities.WrapString(Utilities.Caesar(mLastSuccesfullCheckStripe.Value.ToString("s"), 16), 30)))
        xmlElement.Add(New XElement("B3", Utilities.WrapString(Utilities.Caesar(mLicenseKey, 16), LocalDataPerishDelay)))
        xmlElement.Add(New XElement("B4", Utilities.Caesar(abID, 33)))

        ' Create an XDocument with the root element
        Dim xmlDoc As New XDocument(xmlElement)

        ' Save the XDocument to the specified file path
        Try
            ' Code that might throw an exception
            Using IO.File.Create(targetFilePath)
            End Using
            xmlDoc.Save(targetFilePath)
            Return True ' Return true if save is successful
        Catch ex As IOException
            Utilities.Log("Error (IO exception) when saving the user's data locally: " & ex.Message, Journal.EntryType.Err)
        Catch ex As UnauthorizedAccessException
            Utilities.Log("Error (unauthorized access exception) when saving the user's data locally: " & ex.Message, Journal.EntryType.Err)
        Catch ex As Exception
            Utilities.Log("Error when saving the user's data locally: " & ex.Message, Journal.EntryType.Err)
        End Try
        Return False

    End Function

    Public Overrides Function ToString() As String
        Dim result As String
        If String.IsNullOrEmpty(mUserEmail) Then
            result = "No user email address" + vbCrLf

        Else
            If Me.AccessGranted Then
                result = $"User email address: {mUserEmail}" + vbCrLf
            End If

        End If

        If String.IsNullOrEmpty(mLicenseKey) Then
            result += $"No license key" + vbCrLf
        Else
            result += $"License key: {mLicenseKey}" + vbCrLf
        End If
        If Not String.IsNullOrEmpty(mServerMessage) Then
            result += $"Server's message: {mServerMessage}" + vbCrLf
        End If

        If mUserEnabled Then
            result += $"User account activated" + vbCrLf
        Else
            result += $"User account disabled" + vbCrLf
        End If
        If Not mLastCheckAttemptLtn.HasValue Then
            result += $"No attempts to authentify the user during this session" + vbCrLf
        End If
        If Not mLastSuccessfullCheckLtn.HasValue Then
            result += $"Unclear when the last successful authentification happended" + vbCrLf
        Else
            result += $"Last successful user authentification on {mLastSuccessfullCheckLtn.ToString()}" + vbCrLf
        End If

        result += vbCrLf

        If String.IsNullOrEmpty(mStripeClientId) Then
            result += $"No Stripe ID." + vbCrLf
        Else
            result += $"Stripe ID OK." + vbCrLf
        End If
        If String.IsNullOrEmpty(mStripeSubscriptionStatus) Then
            result += $"No Stripe subscriptions found" + vbCrLf
        Else
            result += $"Stripe subscription status: {mStripeSubscriptionStatus}" + vbCrLf
        End If

        If Not mLastCheckAttemptStripe.HasValue Then
            result += $"No attempts to retrieve Stripe's subscription status this session" + vbCrLf
        End If

        If Not mLastSuccesfullCheckStripe.HasValue Then
            result += $"Unclear when the last successful stripe subscription check happended" + vbCrLf
        Else
            result += $"Last successful Stripe subscription status check on {mLastSuccesfullCheckStripe.ToString()}" + vbCrLf
        End If

        If mLastLoadingFromDrive.HasValue Then
            result += vbCrLf + $"Local user data accessed on: {mLastLoadingFromDrive.ToString()}"
        End If

        Return result
    End Function

#Region "Properties"

    Public ReadOnly Property UserEmail() As String
        Get
            Return mUserEmail

        End Get
    End Property
    Public ReadOnly Property UserLightningStatus() As Boolean
        Get
            Return mUserEnabled

        End Get
    End Property
    Public ReadOnly Property LightningServerMessage() As String
        Get
            Return mServerMessage
        End Get
    End Property
    Public ReadOnly Property LastSuccessfullLightningCheck() As DateTime?
        Get
            Return mLastSuccessfullCheckLtn

        End Get
    End Property
    Public ReadOnly Property LastSuccessfullStripeCheck() As DateTime?
        Get
            Return mLastSuccesfullCheckStripe

        End Get
    End Property
    Public ReadOnly Property LastCheckAttemptLightning() As DateTime?
        Get
            Return mLastCheckAttemptLtn
        End Get
    End Property
    Public ReadOnly Property LastCheckAttemptStripe() As DateTime?
        Get
            Return mLastCheckAttemptStripe
        End Get
    End Property
    Public ReadOnly Property GroupedPlan() As String
        Get
            Return "Individual plan"
        End Get
    End Property

    Public Property LicenseKey() As String
        Get
            Return mLicenseKey
        End Get
        Set(ByVal Value As String)
            Reset()
            mLicenseKey = Value

        End Set
    End Property
    Public ReadOnly Property StripeStatus() As String
        Get
            Return mStripeSubscriptionStatus
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Reset the local data and erase them from the local file system
    ''' Note that trackder ID are saved seprately and that erasing the local data doexn't reser those IDs
    ''' </summary>
    ''' <param name="eraseFile"></param>
    Public Async Sub Reset(Optional eraseFile As Boolean = True)
        mUserEmail = Nothing
        mLastSuccessfullCheckLtn = Nothing
        mLicenseKey = Nothing
        mFirstName = Nothing
        mLastName = Nothing
        mPlanDescription = Nothing
        mUserEnabled = False
        mServerMessage = Nothing
        mLightningServerAccessThisSession = False
        mStripeClientId = Nothing
        mStripeSubscriptionStatus = Nothing
        mUserSubscription = Nothing
        mLastSuccesfullCheckStripe = Nothing
        If eraseFile Then
            Dim targetFilePath As String = Utilities.GetUserDataFilePath()
            If System.IO.File.Exists(targetFilePath) Then
                Utilities.EraseFileContent(targetFilePath)
            End If

        End If

        mCheckTimer.Interval = mStartingTimerDuration


        RaiseEvent UserStatusUpdated()
    End Sub


    ''' <summary>
    ''' This function must be called every time the ribbon controller and the backstage manager get in contact with this object
    ''' </summary>
    Public Async Sub LaunchUserCheckAsync()
        If mdataRetrievalRunning Then
            Return
        End If
        mdataRetrievalRunning = True
        Dim initialStatus = Me.AccessGranted 'This will be used to check of the user status changed after the function was run

        mCheckTimer.Stop()

        'Access the local file to load the data in memory first.
        If Not mLastLoadingFromDrive.HasValue Then
            Await Me.LoadFromDriveAsync()
        End If


        Dim canContinue As Boolean = True 'This helps chain the different checks with falling through in cases where one check leads to another test not being necessary. Must be kept separate from the acessGrrantedProperty which can be used in other context (eq. paywall management)

        'If the user account is enabled with a license key that is either asigned or affiliatedand  there is data in memory:
        'Otherwise, assure that data is saved locally and start growing data in memory, assigning the license key and affiliate
        'Note that for email address and email/affiliate association to updated, we must contact the server

        If Not String.IsNullOrEmpty(mLicenseKey) Then
            'Attempt to retrieve the name online to match the license key
            'Once we retrieved the user email and check it has a Lightning subscription, we check if the email is the same as the one stored locally
            '	If Not, we assume the licese key has been switched, we clear the local user data
            'Set the flag to false so that we will proceed with collected other identifiers
            '	It is drive data will all be erased in the Reset method, the license key will simply not be marked as used previoulsy by this user the next time the user enter the key
            If mLastSuccessfullCheckLtn.HasValue AndAlso Not String.IsNullOrEmpty(mUserEmail) AndAlso mLightningServerAccessThisSession Then

                'Do nothing i.e. pass on to other checks

            Else
                'Submit license key to server to get user email
                Dim currentUser As New UserDataResponse
                Try
                    currentUser = Await GetUserEmailAsync2(mLicenseKey, Utilities.GetUniqueMachineID())
                    If currentUser IsNot Nothing Then
                        If mUserEmail IsNot Nothing And currentUser.userEmail IsNot Nothing Then
                            If mUserEmail <> currentUser.userEmail Then
                                Reset()
                                'Now we can assign the new value to the member variables
                                mLastCheckAttemptLtn = DateTime.UtcNow
                                mLastSuccessfullCheckLtn = DateTime.UtcNow
                                mLicenseKey = LicenseKey
                                mUserEmail = currentUser.userEmail
                            End If
                        Else
                            'The user email assigned to that license key has just been removed, we need to remove the data from this user
                            If String.IsNullOrEmpty(currentUser.userEmail) And Not currentUser.userEnabled Then
                                Reset()
                                'Now we can assign the new value to the member variables
                                mLastCheckAttemptLtn = DateTime.UtcNow
                                mLastSuccessfullCheckLtn = DateTime.UtcNow
                                mLicenseKey = LicenseKey
                                mUserEmail = currentUser.userEmail
                            End If

                        End If
                        mUserEmail = currentUser.userEmail
                        mUserEnabled = currentUser.userEnabled
                        mFirstName = currentUser.firstName
                        mLastName = currentUser.lastName
                        mPlanDescription = currentUser.planDescription
                        mServerMessage = currentUser.serverMessage
                    End If
                Catch ex As Exception
                    Utilities.Log("Error when submiting the license key to the server: " & ex.Message, Journal.EntryType.Err)
                    canContinue = False

                End Try

            End If

            If canContinue Then
                'In case we can connect to Stripe, it permits a second control to the subscription status
                Try
                    If Not String.IsNullOrEmpty(mUserEmail) AndAlso Utilities.IsValidEmailAddress(mUserEmail) Then
                        Dim result = Await Me.GetStripeStatus()
                    End If
                Catch ex As Exception
                    Utilities.Log("Error when checking the user's Stripe status: " & ex.Message, Journal.EntryType.Err)

                End Try
            End If
        End If

        RaiseEvent UserInfoUpdated()
        If initialStatus <> Me.AccessGranted Then
            'The subscription status has changed so we immediatly save this info locally (and with a fresh date)to limit the amount on inconstistencies
            'This even was it eralier and not in Update() becxause here it go with the assumption that no inconcistencies are to be kept in memory and that getl the Drive data here 1 time can be disposed of
            'We still need to keep it in memort in case the access to the server is limited and the grace plriod has not elapsed
            Me.SaveToDrive() ''To allow external module to check for key changes
            RaiseEvent UserStatusUpdated()
        End If

        If Me.AccessGranted() Then
            mCheckTimer.Interval = mRecurringTimerDuration * 12 'Every hour
        Else
            mCheckTimer.Interval = mRecurringTimerDuration 'Every 5 minutes
        End If
        mCheckTimer.Start()
        mDataRetrievalRunning = False

    End Sub

    ''' <summary>
    ''' Submits the license key to the server and returns the user data matching it
    ''' </summary>
    ''' <param name="licenseKey"></param>
    ''' <returns></returns>
    Private Async Function GetUserEmailAsync2(licenseKey As String, machineFingerprint As String) As Task(Of UserDataResponse)
        mLastCheckAttemptLtn = DateTime.UtcNow
        Dim url As String = "https://license-server.example/logic/"
        Dim action As String = "submit-key"

        Dim nonce As String = GenerateNonce()
        Dim parameters = New Dictionary(Of String, String) From {
            {"action", action},
            {"machineFingerprint", machineFingerprint},
            {"keyText", licenseKey},
            {"nonce", nonce} ' Add the nonce here
        }

        Dim content = New FormUrlEncodedContent(parameters)

        Using client = New HttpClient()
            Try
                System.Net.ServicePointManager.SecurityProtocol =
                    SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls13

                Dim response As HttpResponseMessage = Await client.PostAsync(url, content)

                If response.IsSuccessStatusCode Then
                    Dim responseString As String = Await response.Content.ReadAsStringAsync()

                    ' Create a new UserData object
                    Dim userData As New UserDataResponse()

                    Dim status As String = String.Empty

                    ' Parse the JSON string
                    Dim json As JObject = JObject.Parse(responseString)

                    If json IsNot Nothing Then
                        ' Check for the 'status' key and its value
                        Dim statusValue = json("status")
                        If statusValue IsNot Nothing Then
                            userData.userEnabled = Convert.ToBoolean(statusValue)
                        Else
                            userData.userEnabled = False

                        End If

                        ' Check for the 'message' key and its value
                        json.TryGetValue("message", userData.serverMessage)


                        json.TryGetValue("user_email", userData.userEmail)

                    End If

                    mLastSuccessfullCheckLtn = DateTime.UtcNow

                    mLightningServerAccessThisSession = True

                    ' Return the UserData object
                    Return userData
                Else
                    Dim responseBody As String = Await response.Content.ReadAsStringAsync()
                    Dim statusCode As String = CStr(CInt(response.StatusCode))
                    Utilities.journal.Log($"Asking the server to match the license key against a user returnd an error: {statusCode}{vbCrLf}Response: {responseBody}", Journal.EntryType.Err)

                End If

            Catch e As HttpRequestException
                Dim errorMsg As String = e.Message
                If e.InnerException IsNot Nothing Then
                    errorMsg &= $"{e.InnerException.Message}{vbCrLf}"
                End If
                Utilities.Log("An HTTP error occurred while calling Lightning's server to match the license key against a user: " & errorMsg, Journal.EntryType.Err)
                Throw New Exception("")
            Catch jsonEx As Newtonsoft.Json.JsonException
                Utilities.Log("A JSON error occurred while calling Lightning's server to match the license key against a user: " & jsonEx.Message, Journal.EntryType.Err)
                Throw New Exception("")

            Catch ex As Exception
                Utilities.Log("An error occurred while calling Lightning's server to match the license key against a user: " & ex.Message, Journal.EntryType.Err)
                Throw New Exception("")

            End Try

            Return Nothing ' Return null if the function doesn't find the userData

        End Using

    End Function

    ''' <summary>
    ''' This finction returns true if user info exists in the local file system and is valid
    ''' Validity means conbsistent diff in
    ''' This function must be executed before any call to server are made so that the proper approach can be defined
    ''' Important information is i/if using saved data and in do we respect the last saved email or not
    ''' </summary>
    ''' <returns></returns>
    Public Async Function LoadFromDriveAsync(Optional respectEmail As Boolean = False) As Task(Of Boolean)
        Try
            If mlastLoadingFromDrive > DateTime.UtcNow Then
                'We just did a check, no need to do it again
                Return True
            End If
            Dim targetFilePath As String = Utilities.GetUserDataFilePath()

            'Check for file existence
            If Not System.IO.File.Exists(targetFilePath) Then
                Utilities.Log("The local user data file does not exist", Journal.EntryType.Eve)
                Return False
            End If

            Dim file As XDocument
            Try
                ' Code that might throw an exception
                file = Await Task.Run(Function() XDocument.Load(targetFilePath))
                Utilities.Log("Successfully loaded local user data.", Journal.EntryType.Eve)
            Catch ex As FileNotFoundException
                Utilities.Log("Error when accessing local user data. File not found: " & ex.Message, Journal.EntryType.Err)
            Catch ex As DirectoryNotFoundException
                Utilities.Log("Error when accessing local user data. Directory not found: " & ex.Message, Journal.EntryType.Err)
            Catch ex As UnauthorizedAccessException
                Utilities.Log("Error when accessing local user data. Access denied: " & ex.Message, Journal.EntryType.Err)
            Catch ex As XmlException
                Utilities.Log("Error when accessing local user data. XML is malformed or invalid: " & ex.Message, Journal.EntryType.Err)
            Catch ex As IOException
                Utilities.Log("Error when accessing local user data. I/O error occurred: " & ex.Message, Journal.EntryType.Err)
            Catch ex As ArgumentNullException
                Utilities.Log("Error when accessing local user data. File path is null: " & ex.Message, Journal.EntryType.Err)
            Catch ex As ArgumentException
                Utilities.Log("Error when accessing local user data. Invalid argument: " & ex.Message, Journal.EntryType.Err)
            Catch ex As System.Security.SecurityException
                Utilities.Log("Error when accessing local user data. Security exception: " & ex.Message, Journal.EntryType.Err)
            Catch ex As Exception
                Utilities.Log("Error when accessing local user data: " & ex.Message, Journal.EntryType.Err)
            End Try


            If file Is Nothing OrElse file.Root Is Nothing Then Return False

            Dim userElement = file.Elements(XName.Get("User", "")).FirstOrDefault()
            Dim parsedEmail As String = Nothing
            Dim parsedIDStripe As String = Nothing
            Dim parsedSubscriptionStatus As String = Nothing
            Dim parsedLastSuccessfullCheckLtn As DateTime? = New DateTime()
            Dim parsedLastSuccessfullCheckStripe As DateTime? = New DateTime()
            Dim parsedLicenseKey As String = Nothing
            Dim parsedUserEnabled As Boolean = False
            Dim byteCode As String = Nothing

            If userElement IsNot Nothing Then
                Dim a1Element = userElement.Elements(XName.Get("A1", "")).FirstOrDefault()
                parsedEmail = SafeGetValue(a1Element)
                If parsedEmail IsNot Nothing Then
                    parsedEmail = Utilities.UnwrapString(parsedEmail, 30)
                    parsedEmail = Utilities.Caesar(parsedEmail, -12)
                End If

                Dim a2Element = userElement.Elements(XName.Get("A2", "")).FirstOrDefault()
                parsedIDStripe = SafeGetValue(a2Element)
                If parsedIDStripe IsNot Nothing Then
                    parsedIDStripe = Utilities.UnwrapString(parsedIDStripe, 30)
                    parsedIDStripe = Utilities.Caesar(parsedIDStripe, -13)
                End If

                Dim a3Element = userElement.Elements(XName.Get("A3", "")).FirstOrDefault()
                parsedSubscriptionStatus = SafeGetValue(a3Element)
                If parsedSubscriptionStatus IsNot Nothing Then
                    parsedSubscriptionStatus = Utilities.UnwrapString(parsedSubscriptionStatus, 30)
                    parsedSubscriptionStatus = Utilities.Caesar(parsedSubscriptionStatus, -14)
                End If

                Dim b1Element = userElement.Elements(XName.Get("B1", "")).FirstOrDefault()
                Dim parsedLastSuccessfullCheckLtnText = SafeGetValue(b1Element)
                If parsedLastSuccessfullCheckLtnText IsNot Nothing Then
                    parsedLastSuccessfullCheckLtnText = Utilities.UnwrapString(parsedLastSuccessfullCheckLtnText, 30)
                    parsedLastSuccessfullCheckLtnText = Utilities.Caesar(parsedLastSuccessfullCheckLtnText, -15)
                    If Not DateTime.TryParse(parsedLastSuccessfullCheckLtnText, parsedLastSuccessfullCheckLtn) Then
                        parsedLastSuccessfullCheckLtn = Nothing
                    End If

                End If

                Dim b2Element = userElement.Elements(XName.Get("B2", "")).FirstOrDefault()
                Dim parsedLastSuccessfullCheckStripeText = SafeGetValue(b2Element)
                If parsedLastSuccessfullCheckStripeText IsNot Nothing Then
                    parsedLastSuccessfullCheckStripeText = Utilities.UnwrapString(parsedLastSuccessfullCheckStripeText, 30)
                    parsedLastSuccessfullCheckStripeText = Utilities.Caesar(parsedLastSuccessfullCheckStripeText, -16)
                    If Not DateTime.TryParse(parsedLastSuccessfullCheckStripeText, parsedLastSuccessfullCheckStripe) Then
                        parsedLastSuccessfullCheckStripe = Nothing
                    End If

                End If

                Dim b3Element = userElement.Elements(XName.Get("B3", "")).FirstOrDefault()
                parsedLicenseKey = SafeGetValue(b3Element)
                If parsedLicenseKey IsNot Nothing Then
                    parsedLicenseKey = Utilities.UnwrapString(parsedLicenseKey, LocalDataPerishDelay)
                    parsedLicenseKey = Utilities.Caesar(parsedLicenseKey, -16)

                End If

                Dim b4Element = userElement.Elements(XName.Get("B4", "")).FirstOrDefault()
                byteCode = SafeGetValue(b4Element)
                If byteCode Is Nothing Then
                    'Not byteCode -> user is not enabled
                Else
                    If byteCode.Length Mod 2 = 0 Then
                        parsedUserEnabled = True 'False if no length, True if even length
                    End If

                End If
            End If

            'Check if there is a data
            Dim emptyOrDistantData As Boolean = False
            emptyOrDistantData = emptyOrDistantData Or String.IsNullOrEmpty(parsedEmail)
            emptyOrDistantData = emptyOrDistantData Or String.IsNullOrEmpty(parsedSubscriptionStatus)
            emptyOrDistantData = emptyOrDistantData Or String.IsNullOrEmpty(parsedIDStripe)
            emptyOrDistantData = emptyOrDistantData Or String.IsNullOrEmpty(byteCode)
            emptyOrDistantData = emptyOrDistantData Or Not parsedLastSuccessfullCheckLtn.HasValue
            emptyOrDistantData = emptyOrDistantData Or Not parsedLastSuccessfullCheckStripe.HasValue
            emptyOrDistantData = emptyOrDistantData Or parsedLicenseKey Is Nothing
            'Check the both date are in the "past" (lesser)
            If Not String.IsNullOrEmpty(parsedEmail) Then emptyOrDistantData = emptyOrDistantData Or Not Utilities.IsValidEmailAddress(parsedEmail)
            If parsedLastSuccessfullCheckLtn.HasValue Then emptyOrDistantData = emptyOrDistantData Or parsedLastSuccessfullCheckLtn > DateTime.UtcNow
            If parsedLastSuccessfullCheckStripe.HasValue Then emptyOrDistantData = emptyOrDistantData Or parsedLastSuccessfullCheckStripe > DateTime.UtcNow
            If emptyOrDistantData Then
                Utilities.Log("No (usable) data found locally", Journal.EntryType.Eve)
                Return False
            End If

            If mUserEmail IsNot Nothing Then
                If Not String.Equals(parsedEmail, mUserEmail, StringComparison.OrdinalIgnoreCase) Then
                    'It sounds like this is a different user from before
                    'See if we should respect this user data
                    If respectEmail Then
                        Utilities.Log($"This user data does not match that of the authenticated user: {parsedEmail} vs. {mUserEmail}", Journal.EntryType.Eve)
                        Return False
                    Else
                        Reset()
                        mUserEmail = parsedEmail
                        mLastSuccessfullCheckLtn = parsedLastSuccessfullCheckLtn

                    End If
                End If
            Else
                Reset(eraseFile:=False)
                mUserEmail = parsedEmail
                mLastSuccessfullCheckLtn = parsedLastSuccessfullCheckLtn


            End If

            'Grow the in-memory variables
            mStripeClientId = parsedIDStripe
            mStripeSubscriptionStatus = parsedSubscriptionStatus
            mLastSuccesfullCheckStripe = parsedLastSuccessfullCheckStripe
            mLastLoadingFromDrive = DateTime.UtcNow
            mUserEnabled = parsedUserEnabled

            mLicenseKey = parsedLicenseKey

            Return True

        Catch ex As Exception
            'Ignore any errors
        End Try

        Return False
    End Function
    ''' <summary>
    '''[[get Stripe.Subscription.Status]]
    ''' 2)check if subscription is active >Status 'can be: Trialing (=grace period), active, incomplete (canceled not more than 23H), incomplete_expired, past_due, canceled, unpaid

    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetStripeStatus() As Task(Of String)
        If String.IsNullOrWhiteSpace(mUserEmail) Then
            Return String.Empty
        End If

        If Not Utilities.IsValidEmailAddress(mUserEmail) Then
            Return String.Empty
        End If

        mLastCheckAttemptStripe = DateTime.UtcNow
        mCts = New CancellationTokenSource()
        mCts.CancelAfter(10000) ' Set a timeout of 10 seconds

        ' If mStripeClientId is nothing yet, we must first retrieve it from Stripe.

        If mStripeClientId Is Nothing Then
            Utilities.Log("Retrieving the user's stripe ID: " & mUserEmail, Journal.EntryType.Eve)

            Dim customerOptions As CustomerListOptions
            Dim customerEmail As String = mUserEmail
            Dim expands As List(Of String) = New List(Of String) From {"data.subscriptions"}
            customerOptions = New CustomerListOptions() With {
                .Email = customerEmail
            }
            customerOptions.Limit = 1
            customerOptions.Expand = expands

            Try
                Dim customersAsync = Await New CustomerService().ListAsync(customerOptions, Nothing, CancellationToken.None)
                mStripeAccessThisSession = True

                ' Stripe allows multiple clients for the same email account. We need to see if this account has such double clients
                ' it not, we assume the initial client is the one we will stick to but since, for now, we don't have a function to signal, in Lightning, it user has to pay to access the dedicated client, we take the first client
                ' of course if multiple clients are found, we get the one flagged as "live"
                If customersAsync.Count() > 0 Then
                    Utilities.Log($"{customersAsync.Count()} client(s) found.", Journal.EntryType.Eve)
                    mStripeClientId = customersAsync(0).Id
                    Dim myCustomer = New CustomerService().[Get](mStripeClientId, Nothing, Nothing)

                Else
                    ' Handle the case where no customer data was returned
                    Utilities.Log("No Stripe clients found.", Journal.EntryType.Eve)
                    If Not IsNothing(mCts) Then
                        mCts.Cancel()
                        mCts = Nothing
                    End If
                    mLastSuccesfullCheckStripe = DateTime.UtcNow 'This matters if the user is undergoing a limited grace priod allowing access without updated status
                    mStripeSubscriptionStatus = ""
                    mStripeClientId = ""
                    Return ""


                End If
            Catch ex As OperationCanceledException
                Utilities.Log("Error when retrieving the client's Stripe ID - operation timed out:" & ex.Message, Journal.EntryType.Err)
                If Not IsNothing(mCts) Then
                    mCts.Cancel()
                    mCts = Nothing
                End If
                Return Nothing
            Catch ex As Exception
                Utilities.Log("Error when retrieving the client's Stripe ID:" & ex.Message, Journal.EntryType.Err)
                If Not IsNothing(mCts) Then
                    mCts.Cancel()
                    mCts = Nothing
                End If
                Return Nothing

            End Try
        End If

        'Now that we have a client Id, we can get the subscritions data
        ' Retrieve the subscription objects of the current email address
        Try
            Dim options = New SubscriptionListOptions()
            options.Limit = 1
            options.Customer = mStripeClientId
            Dim service = New SubscriptionService()

            Dim subscriptionsTemp = Await service.ListAsync(options, Nothing, CancellationToken.None)

            'subscriptionsTemp may not be resource efficient but it is quite safe/reliable by comparison to more elegant method like "GetList.Count" that can linger forever and spend too much ressource
            Dim subscriptions = Await service.ListAsync(options, Nothing, CancellationToken.None)
            ' Check if subscription data was successfully retrieved
            If subscriptions Is Nothing Then

                Utilities.Log($"No subscription object found for the user email: {mUserEmail}", Journal.EntryType.Eve)
                If Not IsNothing(mCts) Then
                    mCts.Cancel()
                    mCts = Nothing
                End If
                mStripeSubscriptionStatus = Nothing 'Leave empty as we don't know why 
                Return Nothing
            Else
                mStripeAccessThisSession = True
                ' Check  if the list is empty
                If subscriptions.Count() = 0 Then

                    Utilities.Log($"No subscriptions found for the user email: {mUserEmail}", Journal.EntryType.Eve)
                    If Not IsNothing(mCts) Then
                        mCts.Cancel()
                        mCts = Nothing
                    End If
                    mStripeSubscriptionStatus = ""
                    Return ""
                Else
                    Dim mySubscription = subscriptions.First()
                    mUserSubscription = mySubscription
                    If Not IsNothing(mCts) Then
                        mCts.Cancel()
                        mCts = Nothing
                    End If
                    mStripeSubscriptionStatus = mySubscription.Status
                    mLastSuccesfullCheckStripe = DateTime.UtcNow
                    Return mStripeSubscriptionStatus
                End If
            End If
        Catch ex As OperationCanceledException

            Utilities.Log("Error when retrieving the client's Stripe subscriptions - operation timed out:" & ex.Message, Journal.EntryType.Err)
        Catch ex As Exception
            Utilities.Log("Error when retrieving the client's Stripe subscriptions:" & ex.Message, Journal.EntryType.Err)
        End Try

        ' If we're here, there is no valid subscription to display.
        If Not IsNothing(mCts) Then
            mCts.Cancel()
            mCts = Nothing
        End If
        mStripeSubscriptionStatus = Nothing 'This matters if the user is undergoin a limited grace priod allowing access without updated status
        Return ""
    End Function

End Class

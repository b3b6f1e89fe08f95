' Backs a PowerPoint add-in. It copies a gap or a position from selected shapes and applies it to
' other shapes, keeps the ribbon's button state in step with the selection, and turns key
' combinations caught by a local keyboard hook into alignment, distribution, sizing and z-order
' commands. Startup creates the user account and the style factory, wires the host's events,
' restores saved options and marks every copied value with the -1000 sentinel. Each command first
' checks AccessGranted, then works on the active editing window's selection. After a change, a
' command invalidates the affected ribbon controls so they query this class's properties again.
' Options changed through the properties are written to My.Settings and saved straight away.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports FenroLix.Shape
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Timers
Imports Office = Microsoft.Office.Core
Imports InputHelper
Imports InputHelper.Hooks
Imports InputHelper.EventArgs
Imports System.Windows.Forms

<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObject(0)>
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0")>
    Friend WithEvents Application As Microsoft.Office.Interop.PowerPoint.Application
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection

#Region "variables"
    ''' <summary>
    ''' The four copied values are Integer, so a Single read from a shape is rounded to the nearest
    ''' whole point when stored (VB's implicit conversion rounds ties to even). -1000 in any of them
    ''' means nothing has been copied yet.
    ''' </summary>
    Private horizontalSpaceCopied As Integer
    Private verticalSpaceCopied As Integer
    Private topPositionCopied As Integer
    Private leftPositionCopied As Integer
    Private shapeTypeForDeletion As MsoShapeType
    Private autoshapeTypeForDeletion As MsoAutoShapeType
    Private topShapeForDeletion As Single
    Private leftShapeForDeletion As Single
    Private backgroundFillShapeForDeletion As Microsoft.Office.Interop.PowerPoint.ColorFormat
    Private boldColorForText As Integer
    ''' <summary>
    ''' Recomputed on every selection change by InWindowSelectionChanged, and read by the ribbon
    ''' through EnableAdjustToTextButton and ShapeAdjustsToText.
    ''' </summary>
    Dim mAdjustToTextEnabled As Boolean ' used for enabling and disabling the button which toggles adjust to text
    Dim mAdjustToTextChecked As Boolean ' used to set the state of the button which toggles adjust to text
    Dim mRoundedFlags As Boolean ' used to track if visual flags should be rounded or sharp
    Dim mAskForSpacingArrangingSt As Boolean ' if true a message box will ask for permission when arranging a shape table
    Dim mVisualStyle As ShapeStyleParameters
    ''' <summary>
    ''' Created in Startup and disposed in Shutdown. SelectStyleFile reads and sets its
    ''' FileStylePath, and PresentationClosed asks it to close the style file.
    ''' </summary>
    Dim mVisualFactory As VisualFactory
    ' local keyboard hook to activate the keyboard shortcuts
    Private WithEvents kbh As LocalKeyboardHook
    ' use to stop keyboard shortcuts after two ALT in the same pres window
    Private latestWdwWithKbShortCut As Integer
    ' dynamically changes when activating or deactivating the hook
    Dim mKeyboardShortcutsActivated As Boolean
    ''' <summary>
    ''' Raised by ActivateKeyboardHook and DeactivateKeyboardHook with the new activation state, so
    ''' listeners can update a toggle.
    ''' </summary>
    Public Event KeyboardShortcutsSwitched As KeyboardShortcutsSwitchedEventHandler

#End Region

#Region "Account Status"
    ''' <summary>
    ''' Assigned in CreateRibbonExtensibilityObject. The selection, presentation and copy handlers
    ''' use it to invalidate the whole ribbon or single controls.
    ''' </summary>
    Private mRibbon As Ribbon1      ' the ribbon object
    Private mUa As UserAccount      ' this object checks if the current user has account


    ''' <summary>
    ''' When the add-in runs from a ClickOnce deployment, returns the deployed version. Otherwise it
    ''' returns the fixed literal below, so the text can differ from the real build.
    ''' </summary>
    Public Shared Function GetCurrentVersion() As String
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            GetCurrentVersion = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
        Else
            GetCurrentVersion = "0.9.0.20"
        End If
    End Function

    ''' <summary>
    ''' Runs only under ClickOnce. It asks the deployment for a detailed update check and offers the
    ''' user the newer version. If accepted, it installs the update and restarts; otherwise it
    ''' reports the current version. Download, deployment and not-ClickOnce failures each get their
    ''' own message instead of propagating.
    ''' </summary>
    Public Sub CheckForUpdates()
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then

            Try
                ' Check for available updates
                Dim ad As System.Deployment.Application.ApplicationDeployment = System.Deployment.Application.ApplicationDeployment.CurrentDeployment
                ' Contacts the deployment location synchronously, so the UI waits until the check
                ' ends or throws one of the exceptions caught below.
                Dim info As System.Deployment.Application.UpdateCheckInfo = ad.CheckForDetailedUpdate

                If info.UpdateAvailable Then
                    Dim newVersion As Version = info.AvailableVersion

                    Dim result As DialogResult = MessageBox.Show(
                    $"A new version (Version {newVersion.ToString()}) is available. {vbCrLf}Do you want to install it now?",
                    "Update Available",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Information)

                    ' Update runs synchronously before the confirmation and the restart, so the
                    ' restart only happens after the update returns without an exception.
                    If result = DialogResult.Yes Then
                        ' Apply the update
                        ad.Update()

                        MessageBox.Show($"The application has been updated to version {newVersion.ToString()}. The application will now restart.")

                        ' Restart the application
                        System.Windows.Forms.Application.Restart()
                    End If
                Else
                    Dim currentVersion As Version = ad.CurrentVersion
                    MessageBox.Show($"You are using the latest version: {currentVersion.ToString()}.")
                End If

            Catch ex As System.Deployment.Application.DeploymentDownloadException
                ' Handle the exception if the update cannot be downloaded
                MessageBox.Show("Could not check for updates at this time. Please check your network connection or try again later.")
            Catch ex As System.Deployment.Application.InvalidDeploymentException
                ' Handle the exception if the ClickOnce deployment is not valid
                MessageBox.Show("The deployment is not valid. You might not be running a ClickOnce application.")
            Catch ex As InvalidOperationException
                ' Handle the exception if the application is not running as a ClickOnce-deployed application
                MessageBox.Show("This application cannot be updated. It's not a ClickOnce application.")
            End Try
        Else
            MessageBox.Show($"This application was not installed via ClickOnce. Its current version is: {GetCurrentVersion()}")
        End If
    End Sub


    ''' <summary>
    ''' Handler for the account's UserStatusUpdated event. Redrawing the ribbon makes enabled states
    ''' that depend on AccessGranted re-evaluate.
    ''' </summary>
    Private Sub UserStatusUpdated()
        ' invalidate the ribbon so it will redraw itself
        If Not IsNothing(mRibbon) Then
            mRibbon.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Writes the address and the access flag into one error entry through Utilities.Log.
    ''' </summary>
    Private Sub UnsuccessfulUserStatusCheck(ByVal accessGranted As Boolean, ByVal mUserEmail As String)
        Utilities.Log("Unsuccessful status check for " & mUserEmail & ": " & accessGranted, Journal.EntryType.Err)
    End Sub

    ''' <summary>
    ''' Called by the host to get the ribbon. The instance is kept so other methods can invalidate
    ''' it later.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        mRibbon = New Ribbon1(Me)
        Return mRibbon
    End Function

    ''' <summary>
    ''' Reads as False until Startup has created the account. Every command method exits early while
    ''' this is False.
    ''' </summary>
    Public ReadOnly Property AccessGranted As Boolean
        Get
            If IsNothing(mUa) Then Return False
            Return mUa.AccessGranted
        End Get
    End Property

    ''' <summary>
    ''' The setter writes the new value to the field and to My.Settings and saves it at once, so the
    ''' choice survives a restart. Startup reads it back.
    ''' </summary>
    Public Property AskForShapeTableSpacing As Boolean
        Get
            Return mAskForSpacingArrangingSt
        End Get
        Set(ByVal value As Boolean)
            mAskForSpacingArrangingSt = value
            My.Settings.askForShapeTableSpacing = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Does nothing when no account exists. Otherwise it logs the event, fills a modal licence form
    ''' from the account, and disposes the form once the dialog closes.
    ''' </summary>
    Public Sub ShowAccountDialog()
        If IsNothing(mUa) Then
        Else
            Utilities.journal.Log("ShowAccountDialog", Journal.EntryType.Eve)
            Dim accountForm As New LicenseForm(mUa)
            accountForm.LoadValueFromUserAccount()
            accountForm.ShowDialog()
            accountForm.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Opens a file dialog for a .pptx style file, starting in the folder of the current style file
    ''' with that file preselected. The factory's path changes only when the user confirms with OK,
    ''' and nothing happens if the factory was never created.
    ''' </summary>
    Public Sub SelectStyleFile()
        If Not mVisualFactory Is Nothing Then
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "PowerPoint Files (*.pptx)|*.pptx"
            openFileDialog.Title = "Select a PowerPoint Presentation"

            ' Set the initial directory
            Dim initialDirectory As String = Path.GetDirectoryName(mVisualFactory.FileStylePath)
            openFileDialog.InitialDirectory = initialDirectory

            ' Preselect the current style file
            openFileDialog.FileName = Path.GetFileName(mVisualFactory.FileStylePath)

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim selectedFilePath As String = openFileDialog.FileName

                ' Set the style file path
                mVisualFactory.FileStylePath = selectedFilePath
            End If
            openFileDialog.Dispose()
            openFileDialog = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When a presentation closes, the factory closes the style file and the whole ribbon is
    ''' redrawn.
    ''' </summary>
    Private Sub PresentationClosed(pres As Microsoft.Office.Interop.PowerPoint.Presentation)
        mVisualFactory.CloseStyleFile()
        mRibbon.Invalidate()
    End Sub

    ''' <summary>
    ''' Redraws the ribbon so button states reflect the newly opened presentation.
    ''' </summary>
    Private Sub PresentationOpened(pres As Microsoft.Office.Interop.PowerPoint.Presentation)
        mRibbon.Invalidate()
    End Sub

    ''' <summary>
    ''' Read by the ribbon for the pressed state of the adjust-to-text toggle. The value is cached
    ''' by InWindowSelectionChanged, not computed here.
    ''' </summary>
    Public ReadOnly Property ShapeAdjustsToText As Boolean
        Get
            Return mAdjustToTextChecked
        End Get
    End Property

    Public ReadOnly Property EnableAdjustToTextButton As Boolean
        Get
            Return mAdjustToTextEnabled
        End Get
    End Property

    ''' <summary>
    ''' Same persistence pattern as AskForShapeTableSpacing: the field changes and the setting is
    ''' saved immediately. Startup restores it.
    ''' </summary>
    Public Property UseRoundedFlags As Boolean
        Get
            Return mRoundedFlags
        End Get
        Set(ByVal value As Boolean)
            mRoundedFlags = value
            My.Settings.useRoundedFlags = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the journal's telemetry flag, with no local copy.
    ''' </summary>
    Public Property TelemetryOn As Boolean
        Get
            Return Utilities.journal.TelemetryActivated
        End Get
        Set(ByVal value As Boolean)
            Utilities.journal.TelemetryActivated = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the account's own text. Before Startup has created the account, it returns the fixed
    ''' fallback message.
    ''' </summary>
    Public ReadOnly Property StripeStatus As String
        Get
            If IsNothing(mUa) Then Return "No access controlers founds"
            Return mUa.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Runs on every selection change in any window. The three paste buttons are always invalidated
    ''' so their enabled state is queried again; the rest recomputes whether the adjust-to-text
    ''' toggle is enabled and pressed.
    ''' </summary>
    Private Sub InWindowSelectionChanged(Sel As Microsoft.Office.Interop.PowerPoint.Selection)

        mRibbon.Invalidate("PasteHorizontalSpaceButton")
        mRibbon.Invalidate("PasteVerticalSpaceButton")
        mRibbon.Invalidate("PastePositionButton")


        ' With nothing selected or only slides selected, there is no shape range to inspect, so
        ' the toggle is disabled and unpressed before ShapeRange is touched.
        If Sel.Type = PpSelectionType.ppSelectionNone Or Sel.Type = PpSelectionType.ppSelectionSlides Then
            mAdjustToTextEnabled = False
            mAdjustToTextChecked = False
            mRibbon.Invalidate("AdjustToTextButtonLarge")
            Exit Sub
        End If

        ' Selections of more than ten shapes are not scanned, so the toggle is disabled. For
        ' example, 11 shapes give a disabled, unpressed button, while 10 are scanned.
        If Sel.ShapeRange.Count > 10 Then
            mAdjustToTextEnabled = False
            mAdjustToTextChecked = False
            mRibbon.Invalidate("AdjustToTextButtonLarge")
            Exit Sub
        End If

        If Sel.Type = PowerPoint.PpSelectionType.ppSelectionShapes Or
           Sel.Type = PowerPoint.PpSelectionType.ppSelectionText Then


            ' The toggle is pressed only if every scanned text-bearing shape uses
            ' shape-to-fit-text autosize. The first shape with mixed, none or text-to-fit-shape
            ' ends the loop. Example: two text boxes, the first shape-to-fit-text and the second
            ' none, give enabled but unpressed.
            Dim allAdjustToText As Boolean = True
            Dim hasTextFrame As Boolean = False
            For Each shp As PowerPoint.Shape In Sel.ShapeRange
                ' Shapes for which IsMoon returns True are left out of both the text-frame test
                ' and the autosize test.
                If Not IsMoon(shp) AndAlso shp.HasTextFrame Then
                    hasTextFrame = True
                    If shp.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeMixed Or
                           shp.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeNone Or
                           shp.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeTextToFitShape Then
                        allAdjustToText = False
                        Exit For
                    End If
                End If
            Next
            ' If no shape has a text frame, the button is disabled and unchecked.
            If hasTextFrame Then
                mAdjustToTextEnabled = True
                mAdjustToTextChecked = allAdjustToText
            Else
                mAdjustToTextEnabled = False
                mAdjustToTextChecked = False
            End If
        End If
        ' For selection types other than shapes or text, the two flags keep their previous values,
        ' but the toggle is still invalidated.
        mRibbon.Invalidate("AdjustToTextButtonLarge")
    End Sub

    ''' <summary>
    ''' Every key event reaches this handler. It sets Block only when it consumes a combination, so
    ''' all other keys pass through to PowerPoint. Without access, or without an active editing
    ''' window, it does nothing.
    ''' </summary>
    Private Sub KeyboardHook_KeyEvent(ByVal sender As Object, ByVal e As KeyboardHookEventArgs) Handles kbh.KeyDown
        If AccessGranted = False Then Exit Sub
        e.Block = False
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) = False Then
            If e.KeyState = KeyState.Down Then
                ' A key arriving in a different document window than the last one recreates the
                ' hook before the key is interpreted.
                If myDocWindow.HWND <> latestWdwWithKbShortCut And IsNothing(kbh) = False Then
                    DeactivateKeyboardHook()
                    ActivateKeyboardHook()
                End If
                ' An Alt press recreates the hook and returns at once. It does not update the
                ' remembered window and is not matched against any combination.
                If e.KeyCode = Keys.Menu Then
                    If IsNothing(kbh) = False Then
                        DeactivateKeyboardHook()
                        ActivateKeyboardHook()
                        Exit Sub
                    End If
                Else
                    latestWdwWithKbShortCut = myDocWindow.HWND
                End If
                ' The Ctrl+Alt+arrow alignments are skipped while text is being edited. Block then
                ' stays False and the arrows keep their normal behaviour in the text.
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.Up Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        AlignShapes(MsoAlignCmd.msoAlignTops)
                        Exit Sub
                    End If
                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.Down Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        AlignShapes(MsoAlignCmd.msoAlignBottoms)
                        Exit Sub

                    End If
                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.Left Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        AlignShapes(MsoAlignCmd.msoAlignLefts)
                        Exit Sub
                    End If
                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.Right Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        AlignShapes(MsoAlignCmd.msoAlignRights)
                        Exit Sub
                    End If
                End If
                ' Ctrl+Alt+T and Ctrl+Alt+R distribute, and Ctrl+Alt+M and Ctrl+Alt+E align
                ' middles and centres. Unlike the arrow combinations, these four run even while
                ' text is being edited.
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.T Then
                    e.Block = True
                    DistributeShapes(MsoDistributeCmd.msoDistributeVertically)
                    Exit Sub

                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.R Then
                    e.Block = True
                    DistributeShapes(MsoDistributeCmd.msoDistributeHorizontally)
                    Exit Sub

                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.M Then
                    e.Block = True
                    AlignShapes(MsoAlignCmd.msoAlignMiddles)
                    Exit Sub
                End If
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.E Then
                    e.Block = True
                    AlignShapes(MsoAlignCmd.msoAlignCenters)
                    Exit Sub

                End If
                '#3
                If e.Modifiers = ModifierKeys.Shift AndAlso e.KeyCode = Keys.Z Then
                    ' Shift+Z is checked against the selection type, so typing a capital Z in text
                    ' is not blocked.
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        MakeSelectedShapesSameSize()
                        Exit Sub
                    End If
                End If
                '#4
                If e.Modifiers = ModifierKeys.Shift AndAlso e.KeyCode = Keys.A Then
                    ' Shift+A and Shift+N are not checked against the selection type, so they are
                    ' consumed even while text is being edited.
                    e.Block = True
                    ToggleFitToText()
                    Exit Sub

                End If
                '#5
                If e.Modifiers = ModifierKeys.Shift AndAlso e.KeyCode = Keys.N Then
                    e.Block = True
                    ToggleVerticalTextAnchorage()
                    Exit Sub
                End If
                '#7 switch shapes position on a slide
                If e.Modifiers = (ModifierKeys.Alt + ModifierKeys.Control) AndAlso e.KeyCode = Keys.I Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        SwitchShapesPosition()
                        Exit Sub
                    End If
                End If
                ' Keys.Next is Page Down and Keys.Prior is Page Up. Shift+Page Down sends the
                ' selection to the back, and Shift+Page Up brings it to the front.
                If e.Modifiers = ModifierKeys.Shift AndAlso e.KeyCode = Keys.Next Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        ChangeShapesAltitude(MsoZOrderCmd.msoSendToBack)
                        Exit Sub
                    End If
                End If
                If e.Modifiers = ModifierKeys.Shift AndAlso e.KeyCode = Keys.Prior Then
                    If myDocWindow.Selection.Type <> PpSelectionType.ppSelectionText Then
                        e.Block = True
                        ChangeShapesAltitude(MsoZOrderCmd.msoBringToFront)
                    End If
                End If
            End If
        End If
    End Sub


#End Region


    ''' <summary>
    ''' Declared without a type, so it returns Object. Activate and Deactivate set the flag it
    ''' returns.
    ''' </summary>
    Public ReadOnly Property KeyboardShortcutsActivated
        Get
            Return mKeyboardShortcutsActivated
        End Get
    End Property
    ''' <summary>
    ''' Disposes any existing hook first, so only one hook object is live. It then creates a new
    ''' one, subscribes this handler to its KeyUp event, sets the flag and raises
    ''' KeyboardShortcutsSwitched.
    ''' </summary>
    Public Sub ActivateKeyboardHook()


        If IsNothing(kbh) = False Then
            RemoveHandler kbh.KeyUp, AddressOf KeyboardHook_KeyEvent
            kbh.Dispose()
            kbh = Nothing
        End If
        If IsNothing(kbh) Then
            kbh = New LocalKeyboardHook()
            AddHandler kbh.KeyUp, AddressOf KeyboardHook_KeyEvent
            mKeyboardShortcutsActivated = True
            RaiseEvent KeyboardShortcutsSwitched(mKeyboardShortcutsActivated)
        End If
    End Sub

    ''' <summary>
    ''' Unsubscribes and disposes the current hook, clears the flag and raises the event. If no hook
    ''' exists, nothing happens and no event is raised.
    ''' </summary>
    Public Sub DeactivateKeyboardHook()


        If IsNothing(kbh) = False Then
            RemoveHandler kbh.KeyUp, AddressOf KeyboardHook_KeyEvent
            kbh.Dispose()
            mKeyboardShortcutsActivated = False
            RaiseEvent KeyboardShortcutsSwitched(mKeyboardShortcutsActivated)
        End If
    End Sub


    ''' <summary>
    ''' Centres the shape on the active presentation's slide. Example: slide width 960 and shape
    ''' width 200 give Left = (960 − 200) / 2 = 380. Without an editing window the shape is not
    ''' moved.
    ''' </summary>
    Public Sub CenterShapeOnSlide(ByVal shp As Microsoft.Office.Interop.PowerPoint.Shape)
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If Not IsNothing(myDocWindow) Then
            shp.Left = (myDocWindow.Presentation.PageSetup.SlideWidth - shp.Width) / 2
            shp.Top = (myDocWindow.Presentation.PageSetup.SlideHeight - shp.Height) / 2
        End If

    End Sub

    ''' <summary>
    ''' Needs at least two selected shapes. Each shape after the first gets its Top set to the first
    ''' shape's bottom plus the copied gap, so all of them land on the same row. Example: first
    ''' shape Top 100 and Height 50 with a gap of 20 put every other shape at Top 170.
    ''' </summary>
    Public Sub PasteVerticalSpace()
        If AccessGranted = False Then Exit Sub
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) = False Then
            Utilities.Log("PasteVerticalSpace", Journal.EntryType.Telemetry)
            If myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If myDocWindow.Selection.ShapeRange.Count >= 2 Then
                    For i = 2 To myDocWindow.Selection.ShapeRange.Count
                        myDocWindow.Selection.ShapeRange.Item(i).Top = myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height + verticalSpaceCopied
                    Next
                Else
                    MsgBox(My.Resources.Resources.SelectAtLeastTwoShapes)
                End If
            Else
                MsgBox(My.Resources.Resources.SelectAtLeastTwoShapes)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The horizontal counterpart of PasteVerticalSpace. Each shape after the first gets Left =
    ''' first shape's Left + Width + the copied gap. Example: Left 50, Width 100 and a gap of 10 put
    ''' the others at 160.
    ''' </summary>
    Public Sub PasteHorizontalSpace()
        If AccessGranted = False Then Exit Sub

        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) = False Then
            Utilities.Log("PasteHorizontalSpace", Journal.EntryType.Telemetry)
            If myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If myDocWindow.Selection.ShapeRange.Count >= 2 Then
                    For i = 2 To myDocWindow.Selection.ShapeRange.Count
                        myDocWindow.Selection.ShapeRange.Item(i).Left = myDocWindow.Selection.ShapeRange.Item(1).Left + myDocWindow.Selection.ShapeRange.Item(1).Width + horizontalSpaceCopied
                    Next
                Else
                    MsgBox(My.Resources.Resources.SelectAtLeastTwoShapes)
                End If
            Else
                MsgBox(My.Resources.Resources.SelectAtLeastTwoShapes)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs exactly one selected shape. It stores that shape's Top and Left, rounded to whole
    ''' points, and invalidates the paste button. It returns True only when a position was stored,
    ''' and shows a message for any other selection.
    ''' </summary>
    Public Function CopyPosition() As Boolean
        If Not AccessGranted Then Return False
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) = False Then
            Utilities.Log("CopyPosition", Journal.EntryType.Telemetry)
            If myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If myDocWindow.Selection.ShapeRange.Count = 1 Then
                    topPositionCopied = myDocWindow.Selection.ShapeRange.Item(1).Top
                    leftPositionCopied = myDocWindow.Selection.ShapeRange.Item(1).Left
                    mRibbon.Invalidate("PastePositionButton")
                    Return True
                Else
                    MsgBox(My.Resources.Resources.SelectOneShape)
                End If
            Else
                MsgBox(My.Resources.Resources.SelectOneShape)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' False without an editing window or while either copied coordinate is at or below the -1000
    ''' sentinel. A genuinely copied coordinate of -1000 or less therefore also reads as nothing
    ''' copied.
    ''' </summary>
    Public ReadOnly Property PastePositionReady
        Get
            Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
            If IsNothing(myDocWindow) Then Return False
            If topPositionCopied <= -1000 Or leftPositionCopied <= -1000 Then Return False
            Return myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes
        End Get
    End Property

    ''' <summary>
    ''' Moves every selected shape to the same copied Left and Top, so several shapes end up stacked
    ''' at one point.
    ''' </summary>
    Public Sub PastePosition()
        If AccessGranted = False Then Exit Sub
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) = False Then
            Utilities.Log("PastePosition", Journal.EntryType.Telemetry)
            If myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If myDocWindow.Selection.ShapeRange.Count > 0 Then
                    For i = 1 To myDocWindow.Selection.ShapeRange.Count
                        myDocWindow.Selection.ShapeRange.Item(i).Left = leftPositionCopied
                        myDocWindow.Selection.ShapeRange.Item(i).Top = topPositionCopied
                    Next
                Else
                    MsgBox(My.Resources.Resources.SelectAtLeastOneShape)

                End If
            Else
                MsgBox(My.Resources.Resources.SelectAtLeastOneShape)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Needs exactly two selected shapes and stores the gap as shape 2's Top minus shape 1's
    ''' bottom. All three branches compute the same value; only the case where shape 2 starts at or
    ''' above shape 1's Top also shows a warning. Example: shape 1 Top 100 and Height 50, with shape
    ''' 2 at 180, give 30; shape 2 at 120 gives −30 silently; shape 2 at 90 gives −60 with the
    ''' warning.
    ''' </summary>
    Public Function CopyVerticalSpace() As Boolean
        If AccessGranted = False Then Return False
        Dim myDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(myDocWindow) Then Return False
        Utilities.Log("CopyVerticalSpace", Journal.EntryType.Telemetry)
        If myDocWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If myDocWindow.Selection.ShapeRange.Count = 2 Then
                If myDocWindow.Selection.ShapeRange.Item(2).Top >= myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height Then
                    verticalSpaceCopied = myDocWindow.Selection.ShapeRange.Item(2).Top - (myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height)
                Else
                    If myDocWindow.Selection.ShapeRange.Item(2).Top < myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height And myDocWindow.Selection.ShapeRange.Item(2).Top > myDocWindow.Selection.ShapeRange.Item(1).Top Then
                        verticalSpaceCopied = myDocWindow.Selection.ShapeRange.Item(2).Top - (myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height)
                    Else
                        verticalSpaceCopied = myDocWindow.Selection.ShapeRange.Item(2).Top - (myDocWindow.Selection.ShapeRange.Item(1).Top + myDocWindow.Selection.ShapeRange.Item(1).Height)
                        MsgBox(My.Resources.Resources.NegativeVerticalSpaceCopied)
                    End If
                End If
                mRibbon.Invalidate("PasteVerticalSpaceButton")
                Return True
            Else
                MsgBox(My.Resources.Resources.SelectTwoShapes)
                Return False
            End If
        Else
            MsgBox(My.Resources.Resources.SelectTwoShapes)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs when the host has loaded the add-in: creates the user account, the style bank and the
    ''' shape styles, wires the host's and the account's events, restores the saved options, marks
    ''' nothing as copied or earmarked, and launches the licence checks and the telemetry upload.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' The account, factory and style objects are created before any handler is wired, because
        ' the handlers and ribbon callbacks use them.
        mUa = New UserAccount()
        mVisualFactory = New VisualFactory()
        mVisualStyle = New ShapeStyleParameters()
        AddHandler mUa.UserStatusUpdated, AddressOf UserStatusUpdated
        AddHandler Application.WindowSelectionChange, AddressOf InWindowSelectionChanged
        AddHandler Application.PresentationClose, AddressOf PresentationClosed
        AddHandler Application.AfterPresentationOpen, AddressOf PresentationOpened
        mRoundedFlags = My.Settings.useRoundedFlags
        mAskForSpacingArrangingSt = My.Settings.askForShapeTableSpacing
        ' The -1000 sentinels keep PastePositionReady False until a copy has actually been made.
        horizontalSpaceCopied = -1000
        verticalSpaceCopied = -1000
        topPositionCopied = -1000
        leftPositionCopied = -1000
        ResetEarmarkedVariables()
        ' The account's checks start only after its UserStatusUpdated handler is attached, so
        ' their result can redraw the ribbon.
        mUa.LaunchChecks()
        ' The timer, with a one-minute interval, is started only when telemetry is already
        ' switched on at startup.
        If journal.TelemetryActivated Then
            mTimer.Interval = 60000
            mTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Undoes the start: stops the checks, the timer and the keyboard hook, unwires the events and
    ''' closes the style bank.
    ''' </summary>
    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        ' The timer and the keyboard hook are stopped before the account and the factory are
        ' disposed, so neither can start work on disposed objects.
        mTimer.Stop()
        DeactivateKeyboardHook()
        RemoveHandler Application.WindowSelectionChange, AddressOf InWindowSelectionChanged
        RemoveHandler Application.PresentationClose, AddressOf PresentationClosed
        RemoveHandler Application.AfterPresentationOpen, AddressOf PresentationOpened
        RemoveHandler mUa.UserStatusUpdated, AddressOf UserStatusUpdated
        mUa.PauseChecks()
        mUa.Dispose()
        mVisualFactory.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the shape; a shape that can't be deleted is left in place and the error is logged.
    ''' </summary>
    Public Sub SafeDeleteShape(shape As Microsoft.Office.Interop.PowerPoint.Shape)
        ' Any exception from Delete is caught and logged with its message, and the method returns
        ' normally.
        Try
            shape.Delete()
        Catch ex As Exception
            Utilities.Log("Could not delete the shape: " & ex.Message, Journal.EntryType.Err)
        End Try
    End Sub

End Class

' Inserts prebuilt shapes from the visual factory onto the slide in the active PowerPoint window,
' adds titled slides at the end of a presentation, recognises tagged special shapes, retries the
' telemetry upload on a timer, and connects the add-in to the Office host at startup. Each Insert
' method follows the same path. It checks AccessGranted, finds the active window through
' GetActiveEditingDocWindow, logs a telemetry entry, fetches a shape from mVisualFactory, then
' copies that shape to the clipboard and pastes it onto the current slide. IsMoon builds on
' IsGroupedShape, and every tag check reads the SPECIAL_SHAPE_TYPE tag. Initialize fills
' Application and Globals.ThisAddIn and creates CustomTaskPanes before data binding and shutdown
' use them.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Threading
Imports System.Web.Script.Serialization
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports PowerPointLabs
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Stripe
Imports System.Security.Cryptography
Imports System.Net.Http
Imports System.Management
Imports System.IdentityModel.Tokens.Jwt


Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Private mDefaultStColumnSpacing As Single = 5
    Private mDefaultStRowSpacing As Single = 5

    ''' <summary>
    ''' Signature for handlers notified when keyboard shortcuts are switched; the new state arrives
    ''' as the Boolean status.
    ''' </summary>
    Public Delegate Sub KeyboardShortcutsSwitchedEventHandler(status As Boolean)

    ''' <summary>
    ''' Declared WithEvents so its Elapsed event reaches TelemetryTimerElapsed through the Handles
    ''' clause; System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread.
    ''' </summary>
    Private WithEvents mTimer As New System.Timers.Timer

    ''' <summary>
    ''' Pastes the above-title tracker shape onto the slide shown in the active window. Nothing
    ''' happens when access is not granted, when no window is active, or when the factory returns
    ''' Nothing. The shape travels through the clipboard, so whatever the user had copied is
    ''' replaced.
    ''' </summary>
    Public Sub InsertAboveTitleTracker()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertAboveTitleTracker", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetAboveTitleTracker()
                If Not IsNothing(bankShape) Then
                    ' Copy then Paste adds a new shape to this slide and leaves the factory's
                    ' source shape where it was.
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as InsertAboveTitleTracker, using the breadcrumb shape from the factory.
    ''' </summary>
    Public Sub InsertBreadcrumb()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertBreadcrumb", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetBreadcrumb()
                If Not IsNothing(bankShape) Then
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow, using the source box shape.
    ''' </summary>
    Public Sub InsertSourceBox()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertSourceBox", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetSourceBox()
                If Not IsNothing(bankShape) Then
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow, using the factory's notes box as the footnote box.
    ''' </summary>
    Public Sub InsertFootnoteBox()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertFootnoteBox", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetNotesBox()
                If Not IsNothing(bankShape) Then
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow with the page number box, except that the telemetry entry is written after the
    ''' factory lookup, so a lookup that throws leaves no log entry.
    ''' </summary>
    Public Sub InsertPageNumber()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetPageNumberBox()
                Utilities.Log("InsertPageNumber", Journal.EntryType.Telemetry)
                If Not IsNothing(bankShape) Then
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts the headed box centered on the current slide.
    ''' </summary>
    Public Sub InsertHeadedBox()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertHeadedBox", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetHeadedBox()
                If Not IsNothing(bankShape) Then
                    ' Centering is applied to the factory shape before Copy, so the pasted copy
                    ' carries the centered position. Doing it after Paste would move the source
                    ' shape, because bankShape still refers to it, not to the new shape.
                    CenterShapeOnSlide(bankShape)
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as InsertHeadedBox but with the callout shape, which is also centered before copying.
    ''' </summary>
    Public Sub InsertCallout()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertCallout", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetCallout()
                If Not IsNothing(bankShape) Then
                    CenterShapeOnSlide(bankShape)
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pastes the stamp shape without centering it; its telemetry entry is logged under the name
    ''' "InsertAnnotation".
    ''' </summary>
    Public Sub InsertStamp()
        If AccessGranted Then
            Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(DocWindow) Then
                Utilities.Log("InsertAnnotation", Journal.EntryType.Telemetry)
                Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
                Dim bankShape As PowerPoint.Shape = mVisualFactory.GetStamp()
                If Not IsNothing(bankShape) Then
                    bankShape.Copy()
                    Slide.Shapes.Paste()
                End If
            End If
        End If
    End Sub
#Region "Utilities"
    ''' <summary>
    ''' Returns the first window in Application.Windows whose Active flag is set. It returns Nothing
    ''' when no window is active, for example when no presentation window is open. Every Insert
    ''' method and CreateNewSlideLast stop quietly on Nothing.
    ''' </summary>
    Public Function GetActiveEditingDocWindow() As PowerPoint.DocumentWindow
        Dim DocWindows As PowerPoint.DocumentWindows = Globals.ThisAddIn.Application.Windows
        For Each docWindow As PowerPoint.DocumentWindow In DocWindows
            If docWindow.Active Then
                Return docWindow
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Appends a slide with the given title at the end of the active presentation and returns it.
    ''' It returns Nothing when there is no active window or the window shows no slide. The new
    ''' slide reuses the current slide's layout, or a titled layout when the current one has no
    ''' title.
    ''' </summary>
    Private Function CreateNewSlideLast(title As String) As PowerPoint.Slide
        Dim DocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(DocWindow) Then
            Return Nothing
        End If

        Dim Slide As PowerPoint.Slide = DocWindow.View.Slide
        If IsNothing(Slide) Then
            Return Nothing
        End If

        Dim cLayout As PowerPoint.CustomLayout = Slide.CustomLayout

        ' Check if no title box and build new layout if needed to add one
        If Not cLayout.Shapes.HasTitle Then
            ' Takes the first custom layout of the slide master that has a title. If none has one,
            ' the current slide's layout is kept and the title placement falls back further below.
            For Each sLayout In DocWindow.Presentation.SlideMaster.CustomLayouts
                If sLayout.shapes.hasTitle Then
                    cLayout = sLayout
                    Exit For
                End If
            Next
        End If

        Dim presentationSlides As PowerPoint.Slides = Globals.ThisAddIn.Application.ActivePresentation.Slides
        ' Index Count + 1 places the new slide after the last one; with 12 slides it becomes slide
        ' 13.
        Dim newSlide As PowerPoint.Slide = presentationSlides.AddSlide(presentationSlides.Count + 1, cLayout)

        ' Add title if possible, otherwise create a form that retains the layout branding
        Dim titleAdded As Boolean = False
        If newSlide.Shapes.HasTitle() Then
            newSlide.Shapes.Title.TextFrame2.TextRange.Text = title
            titleAdded = True
        Else
            ' Falls back to the first placeholder, in shape order, that can hold text, and writes
            ' the title there.
            For Each shape As PowerPoint.Shape In newSlide.Shapes
                If shape.Type = MsoShapeType.msoPlaceholder AndAlso shape.HasTextFrame() Then
                    shape.TextFrame2.TextRange.Text = title
                    titleAdded = True
                    Exit For
                End If
            Next

            ' Last resort: a rectangle covering most of the slide holds the title. Its width is
            ' the slide width minus both side margins and its height is the slide height minus the
            ' top margin, each at least 100. A 960 by 540 slide gives a 940 by 530 box at (10,
            ' 10).
            If Not titleAdded Then
                Dim marginTop As Integer = 10
                Dim marginLeft As Integer = 10
                Dim boxWidth As Integer = CInt(DocWindow.Presentation.PageSetup.SlideWidth - (marginLeft * 2))
                boxWidth = Math.Max(boxWidth, 100)

                Dim boxHeight As Integer = CInt(DocWindow.Presentation.PageSetup.SlideHeight - (marginTop * 1))
                boxHeight = Math.Max(boxHeight, 100)
                Dim titleBox As PowerPoint.Shape = newSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, marginLeft, marginTop, boxWidth, boxHeight)
                titleBox.TextFrame2.TextRange.Text = title
                titleAdded = True

                ' Styles the rectangle as a standard text box so it matches the add-in's other
                ' text boxes.
                mVisualStyle.TextBoxStyle.StyleStandardTextBox(titleBox, MsoTriState.msoTriStateMixed)

                If titleBox IsNot Nothing Then
                    ' Releases this wrapper's COM reference to the rectangle after styling; the
                    ' shape itself stays on the slide.
                    If System.Runtime.InteropServices.Marshal.IsComObject(titleBox) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(titleBox)
                End If
            End If
        End If

        If presentationSlides IsNot Nothing Then
            ' Releases the Slides collection reference only; newSlide is returned unreleased so
            ' the caller can keep using it.
            If System.Runtime.InteropServices.Marshal.IsComObject(presentationSlides) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(presentationSlides)
        End If

        Return newSlide

    End Function

    ''' <summary>
    ''' Returns True when any tag on the shape is SPECIAL_SHAPE_TYPE with the value ST_SOURCE. Tags
    ''' are indexed from 1, and a shape with no tags returns False.
    ''' </summary>
    Public Function IsSpecialShape(shp As PowerPoint.Shape) As Boolean
        For i As Integer = 1 To shp.Tags.Count
            If shp.Tags.Name(i) = "SPECIAL_SHAPE_TYPE" And shp.Tags.Value(i) = "ST_SOURCE" Then
                Return True
            End If
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Returns True only for a shape that is not Nothing and whose type is msoGroup. Nothing is
    ''' treated as not grouped rather than raising an error.
    ''' </summary>
    Public Function IsGroupedShape(shp As PowerPoint.Shape) As Boolean
        'Check to make sure object is valid

        If shp Is Nothing Then
            Return False
        End If

        If (shp.Type = MsoShapeType.msoGroup) Then
            Return True
        End If

        Return False

    End Function
    'Checks if shape is moon consisting of background and foreground
    Public Function IsMoon(shp As PowerPoint.Shape) As Boolean
        ' A moon must pass three checks: it is a group of exactly two items, both items share the
        ' same Left, Top, Width and Height, and both ST_MOON_FOREGROUND and ST_MOON_BACKGROUND
        ' appear among the items' tags.
        Dim i As Integer
        Dim j As Integer
        Dim backgroundPresent As Boolean
        Dim foregroundPresent As Boolean

        'Check that the shape is a group and the correct number of elements are included
        If IsGroupedShape(shp) = False Then
            Return False
        End If
        ' Any exception while reading GroupItems counts as not a moon.
        Try
            If shp.GroupItems.Count() <> 2 Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        'Check that the background and foreground are same shape
        Dim samePosition As Boolean = ((shp.GroupItems(1).Left = shp.GroupItems(2).Left) And (shp.GroupItems(1).Top = shp.GroupItems(2).Top))
        Dim sameSize As Boolean = ((shp.GroupItems(1).Width = shp.GroupItems(2).Width) And (shp.GroupItems(1).Height = shp.GroupItems(2).Height))
        If ((samePosition) And (sameSize)) = False Then
            Return False
        End If


        'Check foreground and background tags are properly set
        backgroundPresent = False
        foregroundPresent = False
        ' Both flags are gathered across the two items, so either item may carry either tag. The
        ' flags record only that each tag is present, not which item holds it.
        For i = 1 To shp.GroupItems.Count()
            For j = 1 To shp.GroupItems.Item(i).Tags.Count
                If shp.GroupItems.Item(i).Tags.Name(j) = "SPECIAL_SHAPE_TYPE" And shp.GroupItems.Item(i).Tags.Value(j) = "ST_MOON_FOREGROUND" Then
                    foregroundPresent = True
                End If
                If shp.GroupItems.Item(i).Tags.Name(j) = "SPECIAL_SHAPE_TYPE" And shp.GroupItems.Item(i).Tags.Value(j) = "ST_MOON_BACKGROUND" Then
                    backgroundPresent = True
                End If
            Next j
        Next i

        'Check that the tags are both present
        If backgroundPresent = False Or foregroundPresent = False Then
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Retries the telemetry upload each time the timer fires. The timer stops when telemetry is
    ''' turned off or when an upload succeeds, and uploaded data is cleared first in the success
    ''' case. A False result or an exception resets the interval and starts the timer again.
    ''' </summary>
    Private Async Sub TelemetryTimerElapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles mTimer.Elapsed

        ' Checked first so that a disabled journal never attempts an upload.
        If Not journal.TelemetryActivated Then
            mTimer.Stop()
            Exit Sub
        End If

        Try
            Dim result As Boolean = Await journal.UploadTelemetryToSftpAsync()
            If result = True Then
                ' Data is voided only after a confirmed upload, so failed attempts keep it for the
                ' next try.
                journal.VoidTelemetryData(True)
                mTimer.Stop()
                Exit Sub
            End If
        Catch ex As Exception
            Utilities.Log("Exception during SFTP upload: " + ex.Message, Journal.EntryType.Err)
        End Try

        ' if upload failed set the timer again
        mTimer.Interval = 900000
        mTimer.Start()

    End Sub

#End Region

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        ' Passes the factory to the base class and stores it in Globals.Factory, which
        ' InitializeControls later uses to build the task pane collection.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overrides Sub Initialize()
        ' Base initialization runs first. Application and Globals.ThisAddIn are then filled so the
        ' rest of the add-in can reach the host. InitializeControls creates CustomTaskPanes, which
        ' BeginInitialization and EndInitialization later rely on.
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.PowerPoint.Application)(GetType(Global.Microsoft.Office.Interop.PowerPoint.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overrides Sub FinishInitialization()
        ' Startup work begins only after initialization has finished.
        Me.OnStartup()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overrides Sub InitializeDataBindings()
        ' BeginInitialization and EndInitialization bracket BindToData, so the add-in and its task
        ' panes stay in their initialization state while binding runs; BindToData itself is empty.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeCachedData()
        ' Cached data is filled only when a data host exists and its cache is initialized;
        ' otherwise nothing happens.
        If Me.DataHost IsNot Nothing AndAlso Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Sub StartCaching(ByVal MemberName As String)
        ' Forwards to DataHost for the named member. This and the following helpers assume
        ' DataHost is not Nothing, unlike InitializeCachedData, which checks for it.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub BeginInitialization()
        ' Opens initialization on the add-in before its task panes; EndInitialization closes them
        ' in reverse order.
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeControls()
        ' Builds the CustomTaskPanes collection from Globals.Factory, so the constructor must have
        ' stored the factory first.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overrides Sub OnShutdown()
        ' Task panes are disposed before the base shutdown runs.
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

End Class

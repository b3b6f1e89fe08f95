' Lazily opens a PowerPoint style deck, hands out named template shapes from it, and closes the
' deck again after a spell of no requests. The constructor chooses the deck path: the saved
' setting if that file exists, otherwise a working copy under the app data folder, which it seeds
' from a bundled resource when missing. Every shape getter first calls ConsiderLoadingStyleFile,
' which opens the deck and starts the timer if needed. The timer's Elapsed event runs
' CloseStyleFile, which saves the path to settings and disposes the deck. Flag lookup is separate
' and only checks files under the application folder.
Imports Microsoft.Office.Interop.PowerPoint
Imports System.Timers

Public Class VisualFactory
    Implements IDisposable

    Dim mParagraphStyle As ParagraphStyleParameters = New ParagraphStyleParameters

    Dim mStyleFile As StyleFile = Nothing
    Dim mShapesStyle As ShapeStyleParameters = New ShapeStyleParameters
    Private mDefaultStyleFilePath As String
    Private mDefaultReserveStyleFilePath As String
    Private mStyleFilePath As String
    ''' <summary>
    ''' Declared WithEvents so the Elapsed handler on CloseStyleFile stays attached when the
    ''' constructor replaces this instance.
    ''' </summary>
    Private WithEvents mTimer As System.Timers.Timer = New System.Timers.Timer
    ''' <summary>
    ''' In milliseconds; it sets the first interval and is assigned again by each shape getter.
    ''' </summary>
    Private Const styleFileDuration As Integer = 150000 '150 seconds time to leave to close style file (= write-akable) once created

    Public Sub New()
        mTimer = New System.Timers.Timer
        mTimer.Interval = styleFileDuration
        Dim fileName As String = "default-fr-standard16x9.pptx"
        ' Bundled fallback copy,
        ' BaseDirectory\Resources\Visuals\ppt-banks\default-fr-standard16x9.pptx, which ships with
        ' the application.
        mDefaultReserveStyleFilePath = IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Resources\Visuals\ppt-banks")
        mDefaultReserveStyleFilePath = IO.Path.Combine(mDefaultReserveStyleFilePath, fileName)

        ' Working copy in the app data folder; this is the default deck path even when the copy
        ' step below does not happen.
        mDefaultStyleFilePath = IO.Path.Combine(Utilities.GetAppDataFolderPath(), "ppt-banks")
        mDefaultStyleFilePath = IO.Path.Combine(mDefaultStyleFilePath, fileName)
        mStyleFilePath = mDefaultStyleFilePath
        ' A saved path wins only when it is non-empty and the file still exists; otherwise the app
        ' data copy is used.
        If Not String.IsNullOrEmpty(My.Settings.styleFilePath) AndAlso Utils.FileExists(My.Settings.styleFilePath) Then
            mStyleFilePath = My.Settings.styleFilePath
        End If

        ' Seeds the app data copy from the bundled file the first time; the second argument is the
        ' target folder, not the file path.
        If Not Utils.FileExists(mDefaultStyleFilePath) AndAlso Utils.FileExists(mDefaultReserveStyleFilePath) Then
            Utilities.CopyFileToNewDirectory(mDefaultReserveStyleFilePath, IO.Path.Combine(Utilities.GetAppDataFolderPath(), "ppt-banks"))
        End If
    End Sub

    ''' <summary>
    ''' Records the open deck's path before closing it, so the next session starts with the same
    ''' deck.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        If mStyleFile IsNot Nothing Then
            My.Settings.styleFilePath = mStyleFile.FilePath
            My.Settings.Save()
        End If
        CloseStyleFile()
        GC.SuppressFinalize(Me)
    End Sub
    Public Sub RestoreDefaults()
        mParagraphStyle.RestoreDefaultParameters()
    End Sub

    Public Function ParagraphStyle() As ParagraphStyleParameters
        Return mParagraphStyle
    End Function

    Public Function Shapes() As ShapeStyleParameters
        Return mShapesStyle
    End Function

    ''' <summary>
    ''' Opens the deck only if none is open and starts the inactivity countdown; callers rely on
    ''' mStyleFile being non-null afterwards.
    ''' </summary>
    Private Sub ConsiderLoadingStyleFile()
        If IsNothing(mStyleFile) Then
            mStyleFile = New StyleFile(mStyleFilePath)
            mTimer.Start()
        End If
    End Sub

    Public Property FileStylePath() As String
        Get
            ' Falls back to the open deck's own path only when no path is stored.
            If mStyleFilePath Is Nothing AndAlso mStyleFile IsNot Nothing Then
                Return mStyleFile.FilePath
            Else
                Return mStyleFilePath
            End If
        End Get
        Set(value As String)
            ' Empty values, the current path, and files that do not exist are ignored, leaving the
            ' open deck untouched.
            If Not String.IsNullOrEmpty(value) AndAlso value <> mStyleFilePath AndAlso Utils.FileExists(value) Then
                If mStyleFile IsNot Nothing Then
                    ' The old deck is disposed before the new one is opened so two decks are never
                    ' held at once.
                    mStyleFile.Dispose()
                    mStyleFile = Nothing
                End If
                ' Unlike the getters, a new path opens its deck right away and restarts the
                ' countdown.
                mStyleFile = New StyleFile(value)
                mTimer.Start()
                mStyleFilePath = value
                My.Settings.styleFilePath = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the bundled resource path, not the app data working copy used as the default deck.
    ''' </summary>
    Public ReadOnly Property DefaultStyleFilePath As String
        Get
            Return mDefaultReserveStyleFilePath
        End Get
    End Property

    ''' <summary>
    ''' Runs on timer expiry and from Dispose; System.Timers.Timer raises Elapsed on a thread-pool
    ''' thread unless a synchronizing object is set.
    ''' </summary>
    Public Sub CloseStyleFile() Handles mTimer.Elapsed
        If Not IsNothing(mStyleFile) Then
            mTimer.Stop()
            My.Settings.styleFilePath = mStyleFile.FilePath
            My.Settings.Save()
            mStyleFile.Dispose()
        End If
        ' Cleared even when nothing was open, so the next getter call reopens the deck.
        mStyleFile = Nothing
    End Sub

    Public Function GetChartTitle() As Shape
        ConsiderLoadingStyleFile()
        ' Assigning Interval on a running System.Timers.Timer restarts its count, so each request
        ' keeps the deck open another 150 seconds from now.
        mTimer.Interval = styleFileDuration
        ' Looks up the template shape by its key in the deck; the other getters below follow the
        ' same open, reset, look-up sequence with their own keys.
        Return mStyleFile.GetShape("chartTitle")
    End Function

    Public Function GetPageSubtitle() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("subTitle")
    End Function

    Public Function GetBreadcrumb() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("breadcrumb")
    End Function

    Public Function GetCallout() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("callout")
    End Function

    Public Function GetStamp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("stamp")
    End Function


    Public Function GetSourceBox() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("source")
    End Function

    Public Function GetNotesBox() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("notes")
    End Function

    Public Function GetPageNumberBox() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("pageNumber")
    End Function

    Public Function GetTitleTracker() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("titleTracker")
    End Function

    Public Function GetAboveTitleTracker() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("aboveTitleTracker")
    End Function
    Public Function GetHeadedBox() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        ' The headed box is stored in the deck under the key "defaultBox".
        Return mStyleFile.GetShape("defaultBox")
    End Function

    Public Function GetRectanglesLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("rectanglesLegend")
    End Function

    Public Function GetLinesLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("linesLegend")
    End Function

    Public Function GetMathsLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        ' Uses the key "mathLegend", without the s in the method name.
        Return mStyleFile.GetShape("mathLegend")
    End Function

    Public Function GetColorGradientLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        ' The color gradient legend is keyed "colorLegend".
        Return mStyleFile.GetShape("colorLegend")
    End Function

    Public Function GetMoonLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("moonLegend")
    End Function

    Public Function GetArrowsLegend() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        ' The arrows legend is read from the shape keyed "growthLegend".
        Return mStyleFile.GetShape("growthLegend")
    End Function

    Public Function GetScaleLegendShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("scaleLegend")
    End Function


    Public Function GetTrafficLegendShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("trafficLegend")
    End Function

    Public Function GetScaleBreakShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("scaleBreak")
    End Function


    Public Function GetGrowthBubbleShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("growthBubble")
    End Function

    Public Function GetGrowthLineShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("growthLine")
    End Function


    Public Function GetSquaredGrowthLineShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("squaredGrowthLine")
    End Function

    Public Function GetTrafficLightShp() As Shape
        ConsiderLoadingStyleFile()
        mTimer.Interval = styleFileDuration
        Return mStyleFile.GetShape("trafficLight")
    End Function

    Public Function GetFlagPath(country As String, rounded As Boolean) As String
        Dim flagDefaultFolder As String
        ' Null or empty input returns Nothing, while a name with no matching file returns an empty
        ' string, so the two cases can be told apart.
        If IsNothing(country) OrElse country = "" Then Return Nothing
        Dim directoryPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' The path is built by string concatenation, not Path.Combine, so a trailing backslash is
        ' added when BaseDirectory lacks one.
        If Not directoryPath.EndsWith("\") Then
            directoryPath = directoryPath & "\"
        End If
        ' The country value is used unchanged as the file name, with no extension added; for
        ' example "fr.png" with rounded True gives
        ' BaseDirectory\Resources\Visuals\rounded-flags\fr.png.
        Dim flagName As String = country

        If rounded Then
            flagDefaultFolder = directoryPath & "Resources\Visuals\rounded-flags\"
        Else
            flagDefaultFolder = directoryPath & "Resources\Visuals\square-flags\"
        End If
        Dim flagDefaultpath As String = flagDefaultFolder & flagName
        If Utils.FileExists(flagDefaultpath) Then
            Return flagDefaultpath
        Else
            Return ""
        End If
    End Function
End Class

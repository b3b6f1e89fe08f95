' Loads a PowerPoint file of reusable shapes into the add-in's PowerPoint application without a
' window, then indexes it so that callers can fetch a shape by slide title. Load opens the file
' once and maps each slide's trimmed title to the first shape on that slide that is not the title.
' GetShape reads only from that map. Dispose releases the mapped shapes, then closes and releases
' the presentation. The shapes stay valid only until Dispose runs.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint

Public Class StyleFile
    Implements IDisposable

    Private mPowerPointBank As Presentation
    Private mShapesDict As New Dictionary(Of String, Shape)
    Private mFilePath As String

    Public Sub New(filePath As String)
        Load(filePath)
    End Sub

    ''' <summary>
    ''' The bank is chosen by naming convention. For example, style "modern", language "en" and size
    ''' "a4" resolve to "modern-en-a4.pptx" in the "ppt-banks" subfolder of the folder that
    ''' GetAppDataFolderPath returns.
    ''' </summary>
    Public Sub New(style As String, language As String, size As String)
        Dim fileName As String = String.Format("{0}-{1}-{2}.pptx", style, language, size)
        Dim filePath As String = IO.Path.Combine(GetAppDataFolderPath(), "ppt-banks")
        filePath = IO.Path.Combine(filePath, fileName)

        Load(filePath)
    End Sub

#Region "Load and get shapes"
    ''' <summary>
    ''' A null or empty path, or a missing file, leaves the object empty. In that case FilePath
    ''' stays Nothing and every GetShape call logs an error and returns Nothing.
    ''' </summary>
    Private Sub Load(filePath As String)
        If String.IsNullOrEmpty(filePath) Then
            Return
        End If

        ' Check if the file exists
        If Not FileExists(filePath) Then
            journal.Log("The ppt bank file does not exist:" & filePath, Journal.EntryType.Err)
            Return
        End If

        ' load the file
        If mPowerPointBank Is Nothing Then
            OpenPresentationInBackground(filePath)
        End If

        If Not IsNothing(mPowerPointBank) Then
            ' Iterate through all slides to find a title match
            mFilePath = filePath
            For Each slide As Slide In mPowerPointBank.Slides
                If slide.Shapes.HasTitle Then
                    Dim title As String = slide.Shapes.Title.TextFrame.TextRange.Text.Trim()
                    ' The first slide with a given title wins, and later slides with the same
                    ' title are skipped. Dictionary keys compare case-sensitively, so "Logo" and
                    ' "logo" become separate entries.
                    If Not String.IsNullOrWhiteSpace(title) AndAlso Not mShapesDict.ContainsKey(title) Then

                        ' Get the first shape that is not the title
                        Dim firstNonTitleShape As Shape = GetFirstNonTitleShape(slide)
                        If firstNonTitleShape IsNot Nothing Then

                            ' Add the shape to the dictionary
                            mShapesDict.Add(title, firstNonTitleShape)
                        End If
                    End If
                End If
            Next
        End If
    End Sub
#End Region

    ReadOnly Property FilePath() As String
        Get
            Return mFilePath
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If (mPowerPointBank IsNot Nothing) Then
            ' The shape references are released before the presentation is closed, because they
            ' all point into it.
            For Each shape As Shape In mShapesDict.Values
                If System.Runtime.InteropServices.Marshal.IsComObject(shape) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(shape)
            Next
            Try
                mPowerPointBank.Close()

                ' Release the COM object to decrement its reference count
                If System.Runtime.InteropServices.Marshal.IsComObject(mPowerPointBank) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(mPowerPointBank)
            Catch ex As Exception
                journal.Log("Could not close the style file", Journal.EntryType.Err)
            End Try
        End If

        ' Suppress finalization
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Returns False without opening anything when a presentation with the same full path is
    ''' already open. mPowerPointBank then stays Nothing, so Load indexes no shapes.
    ''' </summary>
    Private Function OpenPresentationInBackground(filePath As String) As Boolean
        ' Check if the presentation is already open
        For Each presentation As Presentation In Globals.ThisAddIn.Application.Presentations
            If presentation.FullName.Equals(filePath, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
        Next

        Try
            ' Open the presentation without making it visible
            mPowerPointBank = Globals.ThisAddIn.Application.Presentations.Open(filePath, MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoFalse)
        Catch ex As Exception
            journal.Log($"Error opening the PPT bank in the background ({filePath}): " & ex.Message, Journal.EntryType.Err)
            mPowerPointBank = Nothing
            Return False
        End Try
        Return True
    End Function

    Private Function FindSlideByTitle(title As String) As Slide
        ' Returns the slide in mPowerPointBank with the matching title, or Nothing if not found
        If mPowerPointBank Is Nothing Then Return Nothing
        For Each slide As Slide In mPowerPointBank.Slides
            ' Titles are trimmed and compared case-insensitively here, unlike the dictionary
            ' lookup in GetShape.
            If slide.Shapes.HasTitle AndAlso slide.Shapes.Title.TextFrame.TextRange.Text.Trim.Equals(title.Trim, StringComparison.OrdinalIgnoreCase) Then
                Return slide
            End If
        Next
        Return Nothing
    End Function

    Private Function GetFirstNonTitleShape(slide As Slide) As Shape
        ' Returns the first non-title shape on the given slide, or Nothing if none exist
        If slide.Shapes.Count > 0 Then
            For Each shape As Shape In slide.Shapes
                ' A slide without a title returns its first shape. Otherwise the title shape is
                ' skipped, and the next shape in Shapes order is returned.
                If slide.Shapes.HasTitle = MsoTriState.msoFalse OrElse Not shape.Equals(slide.Shapes.Title) Then
                    Return shape
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The identifier must match a stored title exactly, after that title was trimmed at load time.
    ''' </summary>
    Function GetShape(identifier As String) As Object
        ' Return the shape from the dictionary based on the identifier
        If mShapesDict.ContainsKey(identifier) Then

            Return mShapesDict(identifier)
        End If

        journal.Log("Could not find the following shape in the ppt bank: " & identifier, Journal.EntryType.Err)
        Return Nothing
    End Function

End Class

' Stand-in for PowerPoint's Application, presentations, windows, views and selection
' (Microsoft.Office.Interop.PowerPoint), kept in memory for the host program.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>Error helper: the stand-ins fail as the real object model does, with a COMException.</summary>
    Friend Module OfficeErrors
        Friend Function Fail(message As String) As Exception
            Return New System.Runtime.InteropServices.COMException(message)
        End Function

        ''' <summary>Turns a 1-based index given as an Object into a list index, or fails.</summary>
        Friend Function ItemAt(Of T)(items As IList(Of T), index As Object) As T
            ' Only numeric indexes are taken here: a name string, which PowerPoint's
            ' Presentations.Item also accepts, fails in this stub with the cast error from CInt
            ' instead of returning the presentation of that name.
            Dim i As Integer = CInt(index)
            If i < 1 OrElse i > items.Count Then
                Throw Fail("The index into the specified collection is out of bounds.")
            End If
            Return items(i - 1)
        End Function
    End Module

    ''' <summary>
    ''' What the stand-in's collections share: their items in a list, PowerPoint's 1-based Item,
    ''' Count, and For Each over a copy (so a loop may add or delete items).
    ''' </summary>
    Public MustInherit Class OfficeCollection(Of T)
        Implements IEnumerable

        Friend ReadOnly mItems As List(Of T)

        Friend Sub New(items As List(Of T))
            mItems = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As T
            Get
                Return ItemAt(mItems, index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>The application: presentations, windows, the clipboard and the events the add-in handles.</summary>
    Public Class Application
        Private ReadOnly mPresentations As Presentations
        Private ReadOnly mWindows As DocumentWindows
        Private mNextHwnd As Integer = 1000

        Public Event WindowSelectionChange(Sel As Selection)
        Public Event PresentationClose(Pres As Presentation)
        Public Event AfterPresentationOpen(Pres As Presentation)

        Public Sub New()
            mPresentations = New Presentations(Me)
            mWindows = New DocumentWindows()
        End Sub

        ''' <summary>What Copy or Cut put there last: a List(Of Shape), a List(Of Slide) or a text fragment.</summary>
        Friend Property Clipboard As Object

        Public ReadOnly Property Presentations As Presentations
            Get
                Return mPresentations
            End Get
        End Property

        Public ReadOnly Property Windows As DocumentWindows
            Get
                Return mWindows
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As DocumentWindow
            Get
                Return ActiveWindowFor("Application (unknown member)")
            End Get
        End Property

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                Return ActiveWindow.Presentation
            End Get
        End Property

        ''' <summary>The active window, or Nothing when there is none.</summary>
        Friend Function FindActiveWindow() As DocumentWindow
            Return mWindows.mItems.FirstOrDefault(Function(w) w.Active = MsoTriState.msoTrue)
        End Function

        ''' <summary>The active window; without one, fails as that member (such as "Slide.Select") does.</summary>
        Friend Function ActiveWindowFor(member As String) As DocumentWindow
            Dim w As DocumentWindow = FindActiveWindow()
            If w Is Nothing Then Throw Fail(member & " : Invalid request.  There is no active window.")
            Return w
        End Function

        ''' <summary>Opens a window on the presentation, shows its first slide and makes it the active one.</summary>
        Friend Function NewWindow(pres As Presentation) As DocumentWindow
            ' The handle is only a counter, so windows get 1002, 1004, 1006 and so on; in
            ' PowerPoint, HWND is the window's real Windows handle, which can be passed to Windows
            ' API calls, while these numbers name no window at all.
            mNextHwnd += 2
            Dim w As New DocumentWindow(Me, pres, mNextHwnd)
            For Each other As DocumentWindow In mWindows.mItems
                other.Active = MsoTriState.msoFalse
            Next
            mWindows.mItems.Add(w)
            w.Active = MsoTriState.msoTrue
            If pres.Slides.Count > 0 Then w.View.ShowSlide(pres.Slides(1))
            Return w
        End Function

        Friend Sub CloseWindow(w As DocumentWindow)
            mWindows.mItems.Remove(w)
            If w.Active = MsoTriState.msoTrue AndAlso mWindows.mItems.Count > 0 Then
                mWindows.mItems(mWindows.mItems.Count - 1).Active = MsoTriState.msoTrue
            End If
            w.Active = MsoTriState.msoFalse
        End Sub

        Friend Sub OnSelectionChange(sel As Selection)
            Raise("WindowSelectionChange", Sub() RaiseEvent WindowSelectionChange(sel))
        End Sub

        Friend Sub OnPresentationClose(pres As Presentation)
            Raise("PresentationClose", Sub() RaiseEvent PresentationClose(pres))
        End Sub

        Friend Sub OnAfterPresentationOpen(pres As Presentation)
            Raise("AfterPresentationOpen", Sub() RaiseEvent AfterPresentationOpen(pres))
        End Sub

        ''' <summary>Raises the event; as with COM events, a failing handler does not reach the caller.</summary>
        Private Sub Raise(name As String, handlers As Action)
            Try
                handlers()
            Catch ex As Exception
                Console.WriteLine("error: " & name & " handler: " & ex.Message)
            End Try
        End Sub

        ''' <summary>Takes a shape out of every window's selection (after a delete, cut or group).</summary>
        Friend Sub ForgetShape(shp As Shape)
            For Each w As DocumentWindow In mWindows.mItems
                w.Selection.Forget(shp)
            Next
        End Sub

        ''' <summary>Takes a slide out of every window's selection and view.</summary>
        Friend Sub ForgetSlide(sld As Slide)
            For Each w As DocumentWindow In mWindows.mItems
                w.Selection.Forget(sld)
                If w.View.Slide Is sld Then
                    Dim slides As Slides = w.Presentation.Slides
                    If slides.Count = 0 Then
                        w.View.ShowSlide(Nothing)
                    Else
                        w.View.ShowSlide(slides(Math.Min(sld.mLastIndex, slides.Count)))
                    End If
                End If
            Next
        End Sub
    End Class

    ''' <summary>The open presentations.</summary>
    Public Class Presentations
        Inherits OfficeCollection(Of Presentation)
        Private ReadOnly mApp As Application

        Friend Sub New(app As Application)
            MyBase.New(New List(Of Presentation))
            mApp = app
        End Sub

        ''' <summary>Reads a .pptx file: slides, shapes, groups, geometry, text and title placeholders.</summary>
        Public Function Open(FileName As String, Optional [ReadOnly] As MsoTriState = MsoTriState.msoFalse,
                             Optional Untitled As MsoTriState = MsoTriState.msoFalse,
                             Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            ' The ReadOnly and Untitled arguments are ignored in this stub; in PowerPoint they
            ' open the file read-only or as an untitled copy with no file name.
            Dim path As String = System.IO.Path.GetFullPath(FileName)
            If Not System.IO.File.Exists(path) Then
                Throw Fail("PowerPoint could not open the file " & FileName & ".")
            End If
            Dim pres As New Presentation(mApp, path)
            PptxReader.Load(pres, path)
            mItems.Add(pres)
            If WithWindow <> MsoTriState.msoFalse Then mApp.NewWindow(pres)
            mApp.OnAfterPresentationOpen(pres)
            Return pres
        End Function

        ''' <summary>A new presentation of 960 x 540 points with one title slide, in a new window.</summary>
        Friend Function AddNew() As Presentation
            Dim pres As New Presentation(mApp, "Presentation" & (mItems.Count + 1))
            pres.Slides.AddSlide(1, pres.SlideMaster.CustomLayouts(1))
            mItems.Add(pres)
            mApp.NewWindow(pres)
            Return pres
        End Function
    End Class

    ''' <summary>A presentation: slides, page size, master layouts.</summary>
    Public Class Presentation
        Private ReadOnly mApp As Application
        Private ReadOnly mSlides As Slides
        Private ReadOnly mPageSetup As New PageSetup()
        Private ReadOnly mMaster As Master
        Private mFullName As String
        Private mClosed As Boolean
        Friend mNextSlideNumber As Integer = 1

        Friend Sub New(app As Application, fullName As String)
            mApp = app
            mFullName = fullName
            mSlides = New Slides(Me)
            mMaster = New Master(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mApp
            End Get
        End Property

        Public ReadOnly Property Slides As Slides
            Get
                Return mSlides
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return mPageSetup
            End Get
        End Property

        Public ReadOnly Property SlideMaster As Master
            Get
                Return mMaster
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return mFullName
            End Get
        End Property

        ''' <summary>Closes the presentation and its windows, after raising PresentationClose; closing it again fails.</summary>
        Public Sub Close()
            If mClosed Then Throw Fail("Presentation.Close : Object does not exist.")
            mClosed = True
            mApp.OnPresentationClose(Me)
            For Each w As DocumentWindow In mApp.Windows.mItems.ToList()
                If w.Presentation Is Me Then mApp.CloseWindow(w)
            Next
            mApp.Presentations.mItems.Remove(Me)
        End Sub
    End Class

    ''' <summary>The slide size in points.</summary>
    Public Class PageSetup
        Public Property SlideWidth As Single = 960
        Public Property SlideHeight As Single = 540
    End Class

    ''' <summary>The slide master: its layouts.</summary>
    Public Class Master
        Private ReadOnly mLayouts As CustomLayouts

        Friend Sub New(pres As Presentation)
            mLayouts = New CustomLayouts()
            mLayouts.mItems.Add(New CustomLayout(pres, "Title Only", True))
            mLayouts.mItems.Add(New CustomLayout(pres, "Blank", False))
        End Sub

        Public ReadOnly Property CustomLayouts As CustomLayouts
            Get
                Return mLayouts
            End Get
        End Property
    End Class

    ''' <summary>The layouts of a master.</summary>
    Public Class CustomLayouts
        Inherits OfficeCollection(Of CustomLayout)

        Friend Sub New()
            MyBase.New(New List(Of CustomLayout))
        End Sub
    End Class

    ''' <summary>A slide layout: its name and placeholders (a title placeholder or none).</summary>
    Public Class CustomLayout
        Private ReadOnly mShapes As Shapes

        Friend Sub New(pres As Presentation, name As String, withTitle As Boolean)
            Me.Name = name
            mShapes = New Shapes(pres.Application, Nothing)
            If withTitle Then mShapes.AddTitlePlaceholder(66, 28.75F, 828, 104.4F)
        End Sub

        Public Property Name As String

        Public ReadOnly Property Shapes As Shapes
            Get
                Return mShapes
            End Get
        End Property
    End Class

    ''' <summary>The document windows.</summary>
    Public Class DocumentWindows
        Inherits OfficeCollection(Of DocumentWindow)

        Friend Sub New()
            MyBase.New(New List(Of DocumentWindow))
        End Sub
    End Class

    ''' <summary>A window showing one slide of a presentation, with its selection.</summary>
    Public Class DocumentWindow
        Private ReadOnly mApp As Application
        Private ReadOnly mPres As Presentation
        Private ReadOnly mHwnd As Integer
        Private ReadOnly mView As View
        Private ReadOnly mSelection As Selection
        Private mActive As MsoTriState = MsoTriState.msoFalse

        Friend Sub New(app As Application, pres As Presentation, hwnd As Integer)
            mApp = app
            mPres = pres
            mHwnd = hwnd
            mView = New View()
            mSelection = New Selection(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mApp
            End Get
        End Property

        Public ReadOnly Property Presentation As Presentation
            Get
                Return mPres
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return mSelection
            End Get
        End Property

        Public ReadOnly Property View As View
            Get
                Return mView
            End Get
        End Property

        Public ReadOnly Property HWND As Integer
            Get
                Return mHwnd
            End Get
        End Property

        Public Property Active As MsoTriState
            Get
                Return mActive
            End Get
            Friend Set(value As MsoTriState)
                mActive = value
            End Set
        End Property
    End Class

    ''' <summary>The view of a window: the slide it shows.</summary>
    Public Class View
        Private mSlide As Slide

        ''' <summary>The slide shown; an Object, as in the real library.</summary>
        Public ReadOnly Property Slide As Object
            Get
                Return mSlide
            End Get
        End Property

        Friend Sub ShowSlide(sld As Slide)
            mSlide = sld
        End Sub
    End Class

    ''' <summary>What is selected in a window: nothing, slides, shapes, or text in one shape.</summary>
    Public Class Selection
        Private ReadOnly mWindow As DocumentWindow
        Private mType As PpSelectionType = PpSelectionType.ppSelectionNone
        Private ReadOnly mShapes As New List(Of Shape)
        Private ReadOnly mSlides As New List(Of Slide)
        Private mTextShape As Shape
        Private mTextStart As Integer
        Private mTextLength As Integer

        Friend Sub New(window As DocumentWindow)
            mWindow = window
        End Sub

        Public ReadOnly Property Type As PpSelectionType
            Get
                Return mType
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Select Case mType
                    Case PpSelectionType.ppSelectionShapes
                        Return New ShapeRange(mWindow.Application, mShapes)
                    Case PpSelectionType.ppSelectionText
                        Return New ShapeRange(mWindow.Application, New List(Of Shape) From {mTextShape})
                    Case Else
                        Throw Fail("Selection (unknown member) : Invalid request.  Nothing appropriate is currently selected.")
                End Select
            End Get
        End Property

        Public ReadOnly Property SlideRange As SlideRange
            Get
                Select Case mType
                    Case PpSelectionType.ppSelectionSlides
                        Return New SlideRange(mSlides)
                    Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                        Return New SlideRange(New List(Of Slide) From {CType(mWindow.View.Slide, Slide)})
                    Case Else
                        Return Nothing
                End Select
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange
            Get
                Return New TextRange(SelectedText())
            End Get
        End Property

        Public ReadOnly Property TextRange2 As TextRange2
            Get
                Return New TextRange2(SelectedText())
            End Get
        End Property

        ''' <summary>The selected characters, or all the text of the one selected shape.</summary>
        Private Function SelectedText() As TextSpan
            If mType = PpSelectionType.ppSelectionText Then Return New TextSpan(mTextShape, mTextStart, mTextLength, False)
            If mType = PpSelectionType.ppSelectionShapes AndAlso mShapes.Count = 1 AndAlso mShapes(0).Body IsNot Nothing Then
                Return New TextSpan(mShapes(0), 1, -1, False)
            End If
            Throw Fail("Selection (unknown member) : Invalid request.  Nothing appropriate is currently selected.")
        End Function

        Public Sub Unselect()
            Clear()
            mWindow.Application.OnSelectionChange(Me)
        End Sub

        ''' <summary>Cuts the selected slides to the application's clipboard (the add-in cuts only a slides selection).</summary>
        Public Sub Cut()
            ' Only a slides selection can be cut in this stub, and the slides go to the in-memory
            ' Clipboard property rather than to the Windows clipboard; PowerPoint's Selection.Cut
            ' also cuts selected shapes or text.
            If mType <> PpSelectionType.ppSelectionSlides Then Throw Fail("Selection.Cut : Invalid request.  No slides are selected.")
            Dim slides As List(Of Slide) = mSlides.ToList()
            For Each s As Slide In slides
                mWindow.Presentation.Slides.RemoveSlide(s)
            Next
            mWindow.Application.Clipboard = slides
            Clear()
            mWindow.Application.OnSelectionChange(Me)
        End Sub

        Private Sub Clear()
            For Each s As Shape In mShapes
                s.ClearCellSelection()
            Next
            mType = PpSelectionType.ppSelectionNone
            mShapes.Clear()
            mSlides.Clear()
            mTextShape = Nothing
        End Sub

        ''' <summary>Selects shapes, replacing the selection or adding to it, and shows their slide.</summary>
        Friend Sub SelectShapes(shapes As IEnumerable(Of Shape), replace As Boolean, Optional beforeEvent As Action = Nothing)
            If replace OrElse mType <> PpSelectionType.ppSelectionShapes Then Clear()
            For Each s As Shape In shapes
                If Not mShapes.Contains(s) Then mShapes.Add(s)
            Next
            mType = If(mShapes.Count > 0, PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionNone)
            If mShapes.Count > 0 AndAlso mShapes(0).Slide IsNot Nothing Then mWindow.View.ShowSlide(mShapes(0).Slide)
            If beforeEvent IsNot Nothing Then beforeEvent()
            mWindow.Application.OnSelectionChange(Me)
        End Sub

        ''' <summary>Selects characters in a shape's text (length 0: the cursor).</summary>
        Friend Sub SelectText(shp As Shape, start As Integer, length As Integer)
            Clear()
            mType = PpSelectionType.ppSelectionText
            mTextShape = shp
            mTextStart = start
            mTextLength = length
            If shp.Slide IsNot Nothing Then mWindow.View.ShowSlide(shp.Slide)
            mWindow.Application.OnSelectionChange(Me)
        End Sub

        ''' <summary>Selects slides (the first one is shown).</summary>
        Friend Sub SelectSlides(slides As IEnumerable(Of Slide))
            Clear()
            mSlides.AddRange(slides)
            mType = If(mSlides.Count > 0, PpSelectionType.ppSelectionSlides, PpSelectionType.ppSelectionNone)
            If mSlides.Count > 0 Then mWindow.View.ShowSlide(mSlides(0))
            mWindow.Application.OnSelectionChange(Me)
        End Sub

        Friend Sub Forget(shp As Shape)
            If mShapes.Remove(shp) AndAlso mShapes.Count = 0 Then mType = PpSelectionType.ppSelectionNone
            If mTextShape Is shp Then Clear()
        End Sub

        Friend Sub Forget(sld As Slide)
            If mSlides.Remove(sld) AndAlso mSlides.Count = 0 Then mType = PpSelectionType.ppSelectionNone
            If mType <> PpSelectionType.ppSelectionSlides AndAlso mWindow.View.Slide Is sld Then Clear()
        End Sub

        ''' <summary>The selected shapes, for the host's printout.</summary>
        Friend ReadOnly Property Shapes As List(Of Shape)
            Get
                Return mShapes
            End Get
        End Property

        Friend ReadOnly Property Slides As List(Of Slide)
            Get
                Return mSlides
            End Get
        End Property

        Friend ReadOnly Property TextShape As Shape
            Get
                Return mTextShape
            End Get
        End Property

        ''' <summary>The selected characters: start (1-based) and length.</summary>
        Friend ReadOnly Property SelectedSpan As Tuple(Of Integer, Integer)
            Get
                Return Tuple.Create(mTextStart, mTextLength)
            End Get
        End Property
    End Class

End Namespace

' Stand-in for PowerPoint's slides (Microsoft.Office.Interop.PowerPoint): the Slides collection,
' slide ranges and slides, kept in memory.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>The slides of a presentation, in order.</summary>
    Public Class Slides
        Inherits OfficeCollection(Of Slide)
        Private ReadOnly mPres As Presentation

        Friend Sub New(pres As Presentation)
            MyBase.New(New List(Of Slide))
            mPres = pres
        End Sub

        ''' <summary>Adds a slide at Index (1-based) on the layout, with the layout's placeholders.</summary>
        Public Function AddSlide(Index As Integer, pCustomLayout As CustomLayout) As Slide
            Dim sld As New Slide(mPres, pCustomLayout)
            For Each ph As Shape In pCustomLayout.Shapes.mItems
                sld.Shapes.Place(ph.Clone(), False)
            Next
            Insert(sld, Index)
            Return sld
        End Function

        ''' <summary>All slides (no Index), or the one at Index.</summary>
        Public Function Range(Optional Index As Object = Nothing) As SlideRange
            Return New SlideRange(If(Index Is Nothing, mItems.ToList(), New List(Of Slide) From {Item(Index)}))
        End Function

        ''' <summary>Pastes the slides on the application's clipboard at the end.</summary>
        Public Function Paste() As SlideRange
            Dim clip = TryCast(mPres.Application.Clipboard, List(Of Slide))
            If clip Is Nothing OrElse clip.Count = 0 Then
                Throw Fail("Slides.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            End If
            Dim at As Integer = mItems.Count + 1
            Dim pasted As New List(Of Slide)
            For Each s As Slide In clip
                Dim copy As Slide = s.Clone(mPres)
                If Not mItems.Any(Function(x) x.Name = s.Name) Then copy.Name = s.Name
                Insert(copy, at)
                pasted.Add(copy)
                at += 1
            Next
            Return New SlideRange(pasted)
        End Function

        Friend Sub Insert(sld As Slide, index As Integer)
            If index < 1 OrElse index > mItems.Count + 1 Then
                Throw Fail("Slides.AddSlide : Index out of bounds.")
            End If
            mItems.Insert(index - 1, sld)
        End Sub

        ''' <summary>Takes a slide out of the presentation (cut or delete).</summary>
        Friend Sub RemoveSlide(sld As Slide)
            sld.mLastIndex = mItems.IndexOf(sld) + 1
            mItems.Remove(sld)
            mPres.Application.ForgetSlide(sld)
        End Sub
    End Class

    ''' <summary>A set of slides, as a selection or a Range gives them.</summary>
    Public Class SlideRange
        Inherits OfficeCollection(Of Slide)

        Friend Sub New(items As List(Of Slide))
            MyBase.New(items)
        End Sub

        ''' <summary>Selects these slides in the active window.</summary>
        Public Sub [Select]()
            If mItems.Count = 0 Then Return
            mItems(0).Application.ActiveWindowFor("SlideRange.Select").Selection.SelectSlides(mItems)
        End Sub
    End Class

    ''' <summary>A slide: its shapes, layout, name and theme colours.</summary>
    Public Class Slide
        Private ReadOnly mPres As Presentation
        Private ReadOnly mShapes As Shapes
        Private ReadOnly mColors As New ThemeColorScheme()
        Friend mNextShapeId As Integer = 2
        Friend mLastIndex As Integer = 1

        Friend Sub New(pres As Presentation, layout As CustomLayout)
            mPres = pres
            CustomLayout = layout
            Name = "Slide" & pres.mNextSlideNumber
            pres.mNextSlideNumber += 1
            mShapes = New Shapes(pres.Application, Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mPres.Application
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return mShapes
            End Get
        End Property

        Public Property CustomLayout As CustomLayout

        Public Property Name As String

        Public ReadOnly Property ThemeColorScheme As ThemeColorScheme
            Get
                Return mColors
            End Get
        End Property

        ''' <summary>Its 1-based position in the presentation (0 once cut).</summary>
        Public ReadOnly Property SlideIndex As Integer
            Get
                Return mPres.Slides.mItems.IndexOf(Me) + 1
            End Get
        End Property

        Friend ReadOnly Property Presentation As Presentation
            Get
                Return mPres
            End Get
        End Property

        ''' <summary>Selects this slide (a slides selection) in the active window.</summary>
        Public Sub [Select]()
            Application.ActiveWindowFor("Slide.Select").Selection.SelectSlides({Me})
        End Sub

        ''' <summary>A copy of the slide with copies of its shapes, for a presentation.</summary>
        Friend Function Clone(pres As Presentation) As Slide
            Dim layout As CustomLayout = CustomLayout
            If Not pres.SlideMaster.CustomLayouts.mItems.Contains(layout) Then
                layout = pres.SlideMaster.CustomLayouts(If(layout IsNot Nothing AndAlso layout.Shapes.HasTitle = MsoTriState.msoTrue, 1, 2))
            End If
            Dim copy As New Slide(pres, layout)
            For Each s As Shape In mShapes.mItems
                copy.Shapes.Place(s.Clone(), False)
            Next
            Return copy
        End Function
    End Class

End Namespace

' Stand-in for PowerPoint's shape collections (Microsoft.Office.Interop.PowerPoint): Shapes,
' ShapeRange, GroupShapes and FreeformBuilder, kept in memory.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>The shapes of a slide (or the placeholders of a layout), back to front.</summary>
    Public Class Shapes
        Inherits OfficeCollection(Of Shape)
        Private ReadOnly mApp As Application
        Private ReadOnly mSlide As Slide
        Private mNextLayoutId As Integer = 2

        Friend Sub New(app As Application, sld As Slide)
            MyBase.New(New List(Of Shape))
            mApp = app
            mSlide = sld
        End Sub

        ''' <summary>The slide these shapes are on (Nothing for a layout's placeholders).</summary>
        Friend ReadOnly Property Slide As Slide
            Get
                Return mSlide
            End Get
        End Property

        Public ReadOnly Property HasTitle As MsoTriState
            Get
                Return If(mItems.Any(Function(s) s.IsTitle), MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property Title As Shape
            Get
                Dim t As Shape = mItems.FirstOrDefault(Function(s) s.IsTitle)
                If t Is Nothing Then Throw Fail("Shapes.Title : Invalid request.  The slide has no title.")
                Return t
            End Get
        End Property

        ''' <summary>Puts a shape on top of these, with a new id (and a new name when renameOnClash and the name is taken).</summary>
        Friend Sub Place(shp As Shape, renameOnClash As Boolean)
            AssignIds(shp)
            If renameOnClash AndAlso mItems.Any(Function(s) s.Name = shp.Name) Then
                shp.Name = shp.BaseName() & " " & (shp.Id - 1)
            End If
            shp.Container = Me
            shp.ParentGroupShape = Nothing
            mItems.Add(shp)
        End Sub

        Private Sub AssignIds(shp As Shape)
            If mSlide IsNot Nothing Then
                shp.mId = mSlide.mNextShapeId
                mSlide.mNextShapeId += 1
            Else
                shp.mId = mNextLayoutId
                mNextLayoutId += 1
            End If
            If shp.Items IsNot Nothing Then
                For Each child As Shape In shp.Items
                    AssignIds(child)
                Next
            End If
        End Sub

        ''' <summary>Creates a shape of a kind, places it on top and names it after its kind and id.</summary>
        Friend Function NewShape(kind As MsoShapeType, autoType As MsoAutoShapeType, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim shp As New Shape(mApp, kind, autoType)
            shp.SetBox(left, top, width, height)
            Place(shp, False)
            shp.Name = shp.BaseName() & " " & (shp.Id - 1)
            Return shp
        End Function

        Friend Function AddTitlePlaceholder(left As Single, top As Single, width As Single, height As Single) As Shape
            Dim shp As Shape = NewShape(MsoShapeType.msoPlaceholder, MsoAutoShapeType.msoShapeRectangle, left, top, width, height)
            shp.IsTitle = True
            shp.Name = "Title " & (shp.Id - 1)
            Return shp
        End Function

        Public Function AddShape(Type As MsoAutoShapeType, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return NewShape(MsoShapeType.msoAutoShape, Type, Left, Top, Width, Height)
        End Function

        ''' <summary>Adds a text box; its height follows its text (shape-to-fit), as PowerPoint's do.</summary>
        Public Function AddTextbox(Orientation As MsoTextOrientation, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            ' Orientation is ignored, so every box gets the default text direction, while
            ' PowerPoint sets the new box's text orientation from this argument.
            Dim shp As Shape = NewShape(MsoShapeType.msoTextBox, MsoAutoShapeType.msoShapeRectangle, Left, Top, Width, Height)
            shp.Body.AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText
            Return shp
        End Function

        Public Function AddLine(BeginX As Single, BeginY As Single, EndX As Single, EndY As Single) As Shape
            Dim shp As Shape = NewShape(MsoShapeType.msoLine, MsoAutoShapeType.msoShapeMixed,
                                        Math.Min(BeginX, EndX), Math.Min(BeginY, EndY), Math.Abs(EndX - BeginX), Math.Abs(EndY - BeginY))
            If EndX < BeginX Then shp.mHorizontalFlip = MsoTriState.msoTrue
            If EndY < BeginY Then shp.mVerticalFlip = MsoTriState.msoTrue
            Return shp
        End Function

        ''' <summary>
        ''' The connector type is ignored and a plain straight line is added. PowerPoint draws a
        ''' connector of the asked kind (straight, elbow or curved), and that shape's Connector
        ''' property is msoTrue.
        ''' </summary>
        Public Function AddConnector(Type As MsoConnectorType, BeginX As Single, BeginY As Single, EndX As Single, EndY As Single) As Shape
            Return AddLine(BeginX, BeginY, EndX, EndY)
        End Function

        ''' <summary>Adds a picture; a width or height of -1 takes the picture's own size (pixels at its resolution).</summary>
        Public Function AddPicture2(FileName As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState,
                                    Left As Single, Top As Single, Optional Width As Single = -1, Optional Height As Single = -1,
                                    Optional compress As MsoPictureCompress = MsoPictureCompress.msoPictureCompressDocDefault) As Shape
            ' LinkToFile, SaveWithDocument and compress are ignored: the picture is only measured
            ' from the file and no link to it is kept, unlike PowerPoint when LinkToFile is
            ' msoTrue.
            If Not System.IO.File.Exists(FileName) Then Throw Fail("The specified file wasn't found: " & FileName)
            Dim nativeW As Single, nativeH As Single
            ' read through a stream: Mono's file API maps the Windows path, the image loader's own does not
            Using stream As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read),
                  img As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                Dim dpiX As Single = If(img.HorizontalResolution > 0, img.HorizontalResolution, 96)
                Dim dpiY As Single = If(img.VerticalResolution > 0, img.VerticalResolution, 96)
                nativeW = img.Width * 72.0F / dpiX
                nativeH = img.Height * 72.0F / dpiY
            End Using
            Dim w As Single = If(Width = -1, If(Height = -1, nativeW, nativeW * Height / nativeH), Width)
            Dim h As Single = If(Height = -1, If(Width = -1, nativeH, nativeH * Width / nativeW), Height)
            Dim shp As Shape = NewShape(MsoShapeType.msoPicture, MsoAutoShapeType.msoShapeRectangle, Left, Top, w, h)
            shp.SetPictureSize(w, h)
            Return shp
        End Function

        Public Function AddTable(NumRows As Integer, NumColumns As Integer, Optional Left As Single = 0, Optional Top As Single = 0,
                                 Optional Width As Single = 0, Optional Height As Single = 0) As Shape
            Dim shp As Shape = NewShape(MsoShapeType.msoTable, MsoAutoShapeType.msoShapeRectangle, Left, Top, Width, Height)
            shp.MakeTable(NumRows, NumColumns)
            Return shp
        End Function

        ''' <summary>Puts back the layout's title placeholder on a slide that lost it.</summary>
        Public Function AddTitle() As Shape
            If HasTitle = MsoTriState.msoTrue Then Throw Fail("Shapes.AddTitle : Invalid request.  The slide already has a title.")
            Dim l As Single = 66, t As Single = 28.75F, w As Single = 828, h As Single = 104.4F
            If mSlide IsNot Nothing AndAlso mSlide.CustomLayout IsNot Nothing AndAlso mSlide.CustomLayout.Shapes.HasTitle = MsoTriState.msoTrue Then
                Dim lt As Shape = mSlide.CustomLayout.Shapes.Title
                l = lt.Left : t = lt.Top : w = lt.Width : h = lt.Height
            End If
            Dim shp As Shape = AddTitlePlaceholder(l, t, w, h)
            mItems.Remove(shp)
            mItems.Insert(0, shp)
            Return shp
        End Function

        Public Function BuildFreeform(EditingType As MsoEditingType, X1 As Single, Y1 As Single) As FreeformBuilder
            Return New FreeformBuilder(Me, X1, Y1)
        End Function

        ''' <summary>Pastes copies of the shapes on the application's clipboard, at their own positions.</summary>
        Public Function Paste() As ShapeRange
            Dim fragment = TryCast(mApp.Clipboard, TextBody)
            If fragment IsNot Nothing Then
                Dim box As Shape = AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 100, 100, 300, 30)
                box.Body = fragment.Clone()
                box.Body.AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText
                box.Body.Fit(box)
                SelectIfShown({box})
                Return New ShapeRange(mApp, New List(Of Shape) From {box})
            End If
            Dim clip = TryCast(mApp.Clipboard, List(Of Shape))
            If clip Is Nothing OrElse clip.Count = 0 Then
                Throw Fail("Shapes.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            End If
            Dim pasted As New List(Of Shape)
            For Each s As Shape In clip
                Dim copy As Shape = s.Clone()
                Place(copy, True)
                pasted.Add(copy)
            Next
            SelectIfShown(pasted)
            Return New ShapeRange(mApp, pasted)
        End Function

        ''' <summary>As a paste in PowerPoint, leaves the pasted shapes selected when their slide is the one shown.</summary>
        Private Sub SelectIfShown(pasted As IEnumerable(Of Shape))
            Dim w As DocumentWindow = mApp.FindActiveWindow()
            If w IsNot Nothing AndAlso mSlide IsNot Nothing AndAlso w.View.Slide Is mSlide Then w.Selection.SelectShapes(pasted, True)
        End Sub

        ''' <summary>The shapes named in Index, an array of names.</summary>
        Public Function Range(Index As Object) As ShapeRange
            Dim list As New List(Of Shape)
            ' Index is taken only as an array of names. PowerPoint's Shapes.Range also accepts a
            ' single index number or name, or an array of index numbers. Here a single value fails
            ' the cast to Array, and a number in the array is compared as text with the names, so
            ' it is reported as not found.
            For Each name As Object In CType(Index, Array)
                Dim found As Shape = mItems.FirstOrDefault(Function(s) s.Name = CStr(name))
                If found Is Nothing Then Throw Fail("Item " & CStr(name) & " not found in the Shapes collection.")
                list.Add(found)
            Next
            Return New ShapeRange(mApp, list)
        End Function
    End Class

    ''' <summary>A set of shapes, as a selection, a Range or a Paste gives them.</summary>
    Public Class ShapeRange
        Inherits OfficeCollection(Of Shape)
        Private ReadOnly mApp As Application

        Friend Sub New(app As Application, items As List(Of Shape))
            MyBase.New(items.ToList())
            mApp = app
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mApp
            End Get
        End Property

        Public ReadOnly Property HasTextFrame As MsoTriState
            Get
                If mItems.Count = 0 Then Return MsoTriState.msoFalse
                Dim withText As Integer = mItems.Where(Function(s) s.Body IsNot Nothing).Count()
                If withText = mItems.Count Then Return MsoTriState.msoTrue
                If withText = 0 Then Return MsoTriState.msoFalse
                Return MsoTriState.msoTriStateMixed
            End Get
        End Property

        ''' <summary>The slide size of the shapes' presentation.</summary>
        Private Function SlideSize() As System.Drawing.SizeF
            Dim sld As Slide = mItems(0).Slide
            If sld Is Nothing Then Return New System.Drawing.SizeF(960, 540)
            Return New System.Drawing.SizeF(sld.Presentation.PageSetup.SlideWidth, sld.Presentation.PageSetup.SlideHeight)
        End Function

        ''' <summary>Lines the shapes up with each other (RelativeTo msoFalse, two or more shapes) or with the slide.</summary>
        Public Sub Align(AlignCmd As MsoAlignCmd, RelativeTo As MsoTriState)
            If mItems.Count = 0 Then Return
            Dim minL As Single, minT As Single, maxR As Single, maxB As Single
            If RelativeTo = MsoTriState.msoFalse AndAlso mItems.Count > 1 Then
                minL = mItems.Min(Function(s) s.Left)
                minT = mItems.Min(Function(s) s.Top)
                maxR = mItems.Max(Function(s) s.Left + s.Width)
                maxB = mItems.Max(Function(s) s.Top + s.Height)
            Else
                Dim size As System.Drawing.SizeF = SlideSize()
                minL = 0 : minT = 0 : maxR = size.Width : maxB = size.Height
            End If
            For Each s As Shape In mItems
                Select Case AlignCmd
                    Case MsoAlignCmd.msoAlignLefts : s.Left = minL
                    Case MsoAlignCmd.msoAlignCenters : s.Left = (minL + maxR) / 2 - s.Width / 2
                    Case MsoAlignCmd.msoAlignRights : s.Left = maxR - s.Width
                    Case MsoAlignCmd.msoAlignTops : s.Top = minT
                    Case MsoAlignCmd.msoAlignMiddles : s.Top = (minT + maxB) / 2 - s.Height / 2
                    Case MsoAlignCmd.msoAlignBottoms : s.Top = maxB - s.Height
                End Select
            Next
        End Sub

        ''' <summary>Spaces the shapes evenly between the outer two (RelativeTo msoFalse) or across the slide.</summary>
        Public Sub Distribute(DistributeCmd As MsoDistributeCmd, RelativeTo As MsoTriState)
            If mItems.Count = 0 Then Return
            Dim horizontal As Boolean = (DistributeCmd = MsoDistributeCmd.msoDistributeHorizontally)
            Dim pos As Func(Of Shape, Single) = If(horizontal, Function(s As Shape) s.Left, Function(s As Shape) s.Top)
            Dim len As Func(Of Shape, Single) = If(horizontal, Function(s As Shape) s.Width, Function(s As Shape) s.Height)
            Dim ordered As List(Of Shape) = mItems.OrderBy(pos).ToList()
            Dim first As Single, last As Single
            If RelativeTo = MsoTriState.msoFalse AndAlso mItems.Count > 1 Then
                first = ordered.Min(pos)
                last = ordered.Max(Function(s) pos(s) + len(s))
            Else
                Dim size As System.Drawing.SizeF = SlideSize()
                first = 0
                last = If(horizontal, size.Width, size.Height)
            End If
            Dim total As Single = ordered.Sum(len)
            Dim at As Single
            Dim gap As Single
            If ordered.Count = 1 Then
                at = (first + last - total) / 2
                gap = 0
            Else
                at = first
                gap = (last - first - total) / (ordered.Count - 1)
            End If
            For Each s As Shape In ordered
                If horizontal Then s.Left = at Else s.Top = at
                at += len(s) + gap
            Next
        End Sub

        Public Sub ZOrder(ZOrderCmd As MsoZOrderCmd)
            Dim ordered As List(Of Shape) = mItems.OrderBy(Function(s) s.ZOrderPosition).ToList()
            If ZOrderCmd = MsoZOrderCmd.msoSendToBack Then ordered.Reverse()
            For Each s As Shape In ordered
                s.ZOrder(ZOrderCmd)
            Next
        End Sub

        ''' <summary>Groups the shapes (all on one slide) into a new group shape, at the place of the frontmost one.</summary>
        Public Function Group() As Shape
            If mItems.Count < 2 Then Throw Fail("ShapeRange.Group : This member can only be accessed for a group of two or more shapes.")
            Dim container As Shapes = mItems(0).Container
            If container Is Nothing OrElse mItems.Any(Function(s) s.Container IsNot container) Then
                Throw Fail("ShapeRange.Group : Invalid request.  The shapes must be on one slide and not in a group.")
            End If
            Dim ordered As List(Of Shape) = mItems.OrderBy(Function(s) container.mItems.IndexOf(s)).ToList()
            Dim at As Integer = container.mItems.IndexOf(ordered.Last()) - (ordered.Count - 1)
            Dim grp As New Shape(mApp, MsoShapeType.msoGroup, MsoAutoShapeType.msoShapeMixed)
            For Each s As Shape In ordered
                container.mItems.Remove(s)
                mApp.ForgetShape(s)
                s.Container = Nothing
                s.ParentGroupShape = grp
                grp.Items.Add(s)
            Next
            container.mItems.Insert(at, grp)
            grp.Container = container
            If container.Slide IsNot Nothing Then
                grp.mId = container.Slide.mNextShapeId
                container.Slide.mNextShapeId += 1
            End If
            grp.Name = "Group " & (grp.Id - 1)
            Return grp
        End Function

        ''' <summary>Puts copies of the shapes on the application's clipboard.</summary>
        Public Sub Copy()
            mApp.Clipboard = mItems.Select(Function(s) s.Clone()).ToList()
        End Sub

        ''' <summary>Selects these shapes in the active window.</summary>
        Public Sub [Select](Optional Replace As MsoTriState = MsoTriState.msoTrue)
            mApp.ActiveWindowFor("ShapeRange.Select").Selection.SelectShapes(mItems, Replace <> MsoTriState.msoFalse)
        End Sub
    End Class

    ''' <summary>The items of a group shape, back to front.</summary>
    Public Class GroupShapes
        Inherits OfficeCollection(Of Shape)

        Friend Sub New(items As List(Of Shape))
            MyBase.New(items)
        End Sub
    End Class

    ''' <summary>Collects the nodes of a freeform; ConvertToShape makes a shape of their bounding box.</summary>
    Public Class FreeformBuilder
        Private ReadOnly mShapes As Shapes
        Private ReadOnly mXs As New List(Of Single)
        Private ReadOnly mYs As New List(Of Single)

        Friend Sub New(shapes As Shapes, x As Single, y As Single)
            mShapes = shapes
            mXs.Add(x)
            mYs.Add(y)
        End Sub

        ''' <summary>Adds a node: a line to (X1, Y1), the only segment the add-in draws.</summary>
        Public Sub AddNodes(SegmentType As MsoSegmentType, EditingType As MsoEditingType, X1 As Single, Y1 As Single,
                            Optional X2 As Single = 0, Optional Y2 As Single = 0, Optional X3 As Single = 0, Optional Y3 As Single = 0)
            ' The segment type, the editing type and the control points X2 to Y3 are ignored, so
            ' every segment is kept as a straight line to (X1, Y1). PowerPoint uses them to draw
            ' curved segments.
            mXs.Add(X1)
            mYs.Add(Y1)
        End Sub

        Public Function ConvertToShape() As Shape
            Dim l As Single = mXs.Min(), t As Single = mYs.Min()
            Return mShapes.NewShape(MsoShapeType.msoFreeform, MsoAutoShapeType.msoShapeNotPrimitive, l, t, mXs.Max() - l, mYs.Max() - t)
        End Function
    End Class

End Namespace

' Stand-in for PowerPoint's Shape and the small objects hanging off it
' (Microsoft.Office.Interop.PowerPoint): adjustments, tags, connector and picture formats.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>
    ''' A shape: autoshape, text box, placeholder, line, picture, table, freeform or group. A group's
    ''' box is the union of its items' boxes; moving or sizing the group moves or sizes its items.
    ''' </summary>
    Public Class Shape
        Private ReadOnly mApp As Application
        Private ReadOnly mType As MsoShapeType
        Private mAutoShapeType As MsoAutoShapeType
        Private mLeft As Single
        Private mTop As Single
        Private mWidth As Single
        Private mHeight As Single
        Private mRotation As Single
        Private mFill As FillFormat
        Private mLine As LineFormat
        Private mAdjustments As Adjustments
        Private mTags As New Tags()
        Private mTable As Table
        Private mPictureFormat As PictureFormat
        Private ReadOnly mConnectorFormat As New ConnectorFormat()
        Private mPictureWidth As Single
        Private mPictureHeight As Single
        Friend mId As Integer
        Friend mHorizontalFlip As MsoTriState = MsoTriState.msoFalse
        Friend mVerticalFlip As MsoTriState = MsoTriState.msoFalse

        ''' <summary>The items of a group, back to front (Nothing for other shapes).</summary>
        Friend ReadOnly Items As List(Of Shape)

        ''' <summary>The collection the shape is in, when it is not inside a group.</summary>
        Friend Property Container As Shapes

        ''' <summary>The group the shape is in, if any.</summary>
        Friend Property ParentGroupShape As Shape

        ''' <summary>True for the title placeholder.</summary>
        Friend Property IsTitle As Boolean

        ''' <summary>The text of shapes that hold text; Nothing for lines, pictures, tables and groups.</summary>
        Friend Property Body As TextBody

        Friend Sub New(app As Application, kind As MsoShapeType, autoType As MsoAutoShapeType)
            mApp = app
            mType = kind
            mAutoShapeType = autoType
            mAdjustments = New Adjustments(autoType)
            Select Case kind
                Case MsoShapeType.msoAutoShape, MsoShapeType.msoFreeform
                    mFill = New FillFormat(True, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorAccent1))
                    mLine = New LineFormat(True, &H8F522F, 1)
                    Body = New TextBody()
                Case MsoShapeType.msoTextBox, MsoShapeType.msoPlaceholder
                    mFill = New FillFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorBackground1))
                    mLine = New LineFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorText1), 0.75F)
                    Body = New TextBody()
                Case MsoShapeType.msoLine
                    mFill = New FillFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorAccent1))
                    mLine = New LineFormat(True, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorAccent1), 0.5F)
                Case MsoShapeType.msoPicture
                    mFill = New FillFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorBackground1))
                    mLine = New LineFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorText1), 0.75F)
                    mPictureFormat = New PictureFormat()
                    LockAspectRatio = MsoTriState.msoTrue
                Case MsoShapeType.msoGroup
                    mFill = New FillFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorAccent1))
                    mLine = New LineFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorAccent1), 0.75F)
                    Items = New List(Of Shape)
                Case Else
                    mFill = New FillFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorBackground1))
                    mLine = New LineFormat(False, OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorText1), 0.75F)
            End Select
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mApp
            End Get
        End Property

        Public Property Name As String

        Public ReadOnly Property Id As Integer
            Get
                Return mId
            End Get
        End Property

        Public ReadOnly Property [Type] As MsoShapeType
            Get
                Return mType
            End Get
        End Property

        ''' <summary>The preset geometry; setting it resets the adjustments to the new geometry's own.</summary>
        Public Property AutoShapeType As MsoAutoShapeType
            Get
                Return mAutoShapeType
            End Get
            Set(value As MsoAutoShapeType)
                mAutoShapeType = value
                mAdjustments = New Adjustments(value)
            End Set
        End Property

        Public Property Visible As MsoTriState = MsoTriState.msoTrue

        Public Property LockAspectRatio As MsoTriState = MsoTriState.msoFalse

#Region "Geometry"
        Public Property Left As Single
            Get
                If Items IsNot Nothing Then Return If(Items.Count = 0, 0, Items.Min(Function(s) s.Left))
                Return mLeft
            End Get
            Set(value As Single)
                If Items IsNot Nothing Then
                    Dim dx As Single = value - Left
                    For Each s As Shape In Items
                        s.Left += dx
                    Next
                Else
                    mLeft = value
                End If
            End Set
        End Property

        Public Property Top As Single
            Get
                If Items IsNot Nothing Then Return If(Items.Count = 0, 0, Items.Min(Function(s) s.Top))
                Return mTop
            End Get
            Set(value As Single)
                If Items IsNot Nothing Then
                    Dim dy As Single = value - Top
                    For Each s As Shape In Items
                        s.Top += dy
                    Next
                Else
                    mTop = value
                End If
            End Set
        End Property

        ''' <summary>The width; with LockAspectRatio on, the height follows in proportion.</summary>
        Public Property Width As Single
            Get
                If Items IsNot Nothing Then Return If(Items.Count = 0, 0, Items.Max(Function(s) s.Left + s.Width) - Left)
                Return mWidth
            End Get
            Set(value As Single)
                Dim old As Single = Width
                If Items IsNot Nothing Then
                    If old = 0 Then Return
                    Dim f As Single = value / old
                    ScaleBox(f, If(LockAspectRatio = MsoTriState.msoTrue, f, 1), Left, Top)
                Else
                    If old <> 0 Then ScaleCrop(value / old, If(LockAspectRatio = MsoTriState.msoTrue, value / old, 1))
                    If LockAspectRatio = MsoTriState.msoTrue AndAlso old <> 0 Then mHeight = mHeight * value / old
                    mWidth = value
                End If
            End Set
        End Property

        ''' <summary>The height; with LockAspectRatio on, the width follows in proportion.</summary>
        Public Property Height As Single
            Get
                If Items IsNot Nothing Then Return If(Items.Count = 0, 0, Items.Max(Function(s) s.Top + s.Height) - Top)
                Return mHeight
            End Get
            Set(value As Single)
                Dim old As Single = Height
                If Items IsNot Nothing Then
                    If old = 0 Then Return
                    Dim f As Single = value / old
                    ScaleBox(If(LockAspectRatio = MsoTriState.msoTrue, f, 1), f, Left, Top)
                Else
                    If old <> 0 Then ScaleCrop(If(LockAspectRatio = MsoTriState.msoTrue, value / old, 1), value / old)
                    If LockAspectRatio = MsoTriState.msoTrue AndAlso old <> 0 Then mWidth = mWidth * value / old
                    mHeight = value
                End If
            End Set
        End Property

        ''' <summary>Sets the box as it is, with no aspect-ratio lock.</summary>
        Friend Sub SetBox(left As Single, top As Single, width As Single, height As Single)
            mLeft = left
            mTop = top
            mWidth = width
            mHeight = height
        End Sub

        ''' <summary>Scales the box (and a group's items) about the point (ox, oy), with no aspect-ratio lock.</summary>
        Friend Sub ScaleBox(fx As Single, fy As Single, ox As Single, oy As Single)
            If Items IsNot Nothing Then
                For Each s As Shape In Items
                    s.ScaleBox(fx, fy, ox, oy)
                Next
            Else
                mLeft = ox + (mLeft - ox) * fx
                mTop = oy + (mTop - oy) * fy
                mWidth *= fx
                mHeight *= fy
                ScaleCrop(fx, fy)
            End If
        End Sub

        ''' <summary>A picture's image is stretched with its frame, so what is cropped stays cropped in proportion.</summary>
        Private Sub ScaleCrop(fx As Single, fy As Single)
            If mPictureFormat Is Nothing Then Return
            mPictureFormat.Crop.PictureWidth *= fx
            mPictureFormat.Crop.PictureHeight *= fy
        End Sub

        Public Property Rotation As Single
            Get
                Return mRotation
            End Get
            Set(value As Single)
                mRotation = value Mod 360
                If mRotation < 0 Then mRotation += 360
            End Set
        End Property

        Public Sub IncrementRotation(Increment As Single)
            Rotation = mRotation + Increment
        End Sub

        Public ReadOnly Property HorizontalFlip As MsoTriState
            Get
                Return mHorizontalFlip
            End Get
        End Property

        Public ReadOnly Property VerticalFlip As MsoTriState
            Get
                Return mVerticalFlip
            End Get
        End Property

        ''' <summary>Flips the shape upside down (the only flip the add-in makes); a group's items are mirrored inside the group's box.</summary>
        Public Sub Flip(FlipCmd As MsoFlipCmd)
            If Items IsNot Nothing Then
                Dim t As Single = Top, h As Single = Height
                For Each s As Shape In Items
                    s.Flip(FlipCmd)
                    s.Top = 2 * t + h - s.Top - s.Height
                Next
            End If
            ' FlipCmd is never read, so every call toggles VerticalFlip, even for
            ' msoFlipHorizontal, which in PowerPoint toggles HorizontalFlip instead; nothing in
            ' this class changes HorizontalFlip after creation or cloning.
            mVerticalFlip = If(mVerticalFlip = MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoTrue)
        End Sub

        ''' <summary>Scales the height by Factor about the top edge (the only fScale the add-in passes).</summary>
        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As MsoTriState, fScale As MsoScaleFrom)
            ' The fScale argument is ignored, so the top edge always stays put; PowerPoint instead
            ' keeps the middle or the bottom edge fixed when msoScaleFromMiddle or
            ' msoScaleFromBottomRight is passed.
            ScaleSide(True, Factor, RelativeToOriginalSize)
        End Sub

        ''' <summary>Scales the width by Factor about the left edge (the only fScale the add-in passes).</summary>
        Public Sub ScaleWidth(Factor As Single, RelativeToOriginalSize As MsoTriState, fScale As MsoScaleFrom)
            ' Here too fScale is ignored and the left edge always stays fixed, unlike PowerPoint,
            ' which honours msoScaleFromMiddle and msoScaleFromBottomRight.
            ScaleSide(False, Factor, RelativeToOriginalSize)
        End Sub

        ''' <summary>Scales the height (or width) to Factor times itself or (pictures, RelativeToOriginalSize) the picture's own.</summary>
        Private Sub ScaleSide(vertical As Boolean, Factor As Single, RelativeToOriginalSize As MsoTriState)
            Dim old As Single = If(vertical, Height, Width)
            Dim own As Single = If(vertical, mPictureHeight, mPictureWidth)
            ' For a shape that is not a picture, RelativeToOriginalSize set to true is quietly
            ' treated as relative to the current size in this stub, whereas PowerPoint accepts
            ' true only for pictures and OLE objects and raises an error otherwise.
            Dim target As Single = If(RelativeToOriginalSize <> MsoTriState.msoFalse AndAlso mType = MsoShapeType.msoPicture, own, old) * Factor
            If old <> 0 Then
                Dim f As Single = target / old
                ScaleBox(If(vertical, 1, f), If(vertical, f, 1), Left, Top)
            ElseIf Items Is Nothing Then
                If vertical Then mHeight = target Else mWidth = target
            End If
        End Sub

        ''' <summary>The list the shape sits in: its group's items or its slide's shapes.</summary>
        Private Function OwnerList() As List(Of Shape)
            If ParentGroupShape IsNot Nothing Then Return ParentGroupShape.Items
            If Container IsNot Nothing Then Return Container.mItems
            Return Nothing
        End Function

        Public Sub ZOrder(ZOrderCmd As MsoZOrderCmd)
            Dim list As List(Of Shape) = OwnerList()
            If list Is Nothing Then Return
            list.Remove(Me)
            ' Only msoSendToBack is told apart here; every other command, including
            ' msoBringForward and msoSendBackward, moves the shape to the very front, while
            ' PowerPoint moves it just one step for those two.
            If ZOrderCmd = MsoZOrderCmd.msoSendToBack Then list.Insert(0, Me) Else list.Add(Me)
        End Sub

        ''' <summary>1-based position from the back.</summary>
        Public ReadOnly Property ZOrderPosition As Integer
            Get
                Dim list As List(Of Shape) = OwnerList()
                Return If(list Is Nothing, 0, list.IndexOf(Me) + 1)
            End Get
        End Property
#End Region

#Region "Text, table, group, formats"
        Public ReadOnly Property HasTextFrame As MsoTriState
            Get
                Return If(Body IsNot Nothing, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(Me)
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As Microsoft.Office.Core.TextFrame2
            Get
                Return New Microsoft.Office.Core.TextFrame2(Me)
            End Get
        End Property

        Public ReadOnly Property HasTable As MsoTriState
            Get
                Return If(mTable IsNot Nothing, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                If mTable Is Nothing Then Throw Fail("Shape.Table : Invalid request.  This shape does not have a table.")
                Return mTable
            End Get
        End Property

        Public ReadOnly Property GroupItems As GroupShapes
            Get
                If Items Is Nothing Then Throw Fail("Shape.GroupItems : This member can only be accessed for a group.")
                Return New GroupShapes(Items)
            End Get
        End Property

        Public ReadOnly Property ParentGroup As Shape
            Get
                If ParentGroupShape Is Nothing Then Throw Fail("Shape.ParentGroup : This member can only be accessed for a shape inside a group.")
                Return ParentGroupShape
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return mFill
            End Get
        End Property

        Public ReadOnly Property Line As LineFormat
            Get
                Return mLine
            End Get
        End Property

        Public ReadOnly Property PictureFormat As PictureFormat
            Get
                If mPictureFormat Is Nothing Then Throw Fail("Shape.PictureFormat : This member can only be accessed for a picture.")
                Return mPictureFormat
            End Get
        End Property

        Public ReadOnly Property ConnectorFormat As ConnectorFormat
            Get
                ' Every shape returns a ConnectorFormat in this stub; PowerPoint raises an error
                ' when this property is read on a shape that is not a connector.
                Return mConnectorFormat
            End Get
        End Property

        Public ReadOnly Property Adjustments As Adjustments
            Get
                Return mAdjustments
            End Get
        End Property

        Public ReadOnly Property Tags As Tags
            Get
                Return mTags
            End Get
        End Property
#End Region

#Region "Actions"
        ''' <summary>Selects the shape in the window showing its presentation (replacing the selection, or adding to it).</summary>
        Public Sub [Select](Optional Replace As MsoTriState = MsoTriState.msoTrue)
            Dim sld As Slide = Slide
            Dim w As DocumentWindow = Nothing
            If sld IsNot Nothing Then
                w = mApp.Windows.mItems.FirstOrDefault(Function(x) x.Presentation Is sld.Presentation AndAlso x.Active = MsoTriState.msoTrue)
                If w Is Nothing Then w = mApp.Windows.mItems.FirstOrDefault(Function(x) x.Presentation Is sld.Presentation)
            End If
            If w Is Nothing Then Throw Fail("Shape.Select : Invalid request.  To select a shape, its view must be active.")
            w.Selection.SelectShapes({Me}, Replace <> MsoTriState.msoFalse)
        End Sub

        ''' <summary>Puts a copy of the shape on the application's clipboard.</summary>
        Public Sub Copy()
            ' The copy goes to the Application's own Clipboard list, not to the Windows clipboard
            ' that PowerPoint's Copy fills, so only code reading that list can paste it.
            mApp.Clipboard = New List(Of Shape) From {Clone()}
        End Sub

        Public Sub Delete()
            Detach()
        End Sub
#End Region

#Region "Stand-in plumbing"
        ''' <summary>The slide the shape is on (Nothing when it is on a layout or the clipboard).</summary>
        Friend ReadOnly Property Slide As Slide
            Get
                If ParentGroupShape IsNot Nothing Then Return ParentGroupShape.Slide
                If Container IsNot Nothing Then Return Container.Slide
                Return Nothing
            End Get
        End Property

        ''' <summary>Takes the shape off its slide or out of its group, and out of every selection.</summary>
        Friend Sub Detach()
            Dim list As List(Of Shape) = OwnerList()
            If list IsNot Nothing Then list.Remove(Me)
            Dim parent As Shape = ParentGroupShape
            mApp.ForgetShape(Me)
            Container = Nothing
            ParentGroupShape = Nothing
            If parent IsNot Nothing AndAlso parent.Items.Count = 0 Then parent.Detach()
        End Sub

        ''' <summary>The first part of the names PowerPoint gives new shapes of this kind.</summary>
        Friend Function BaseName() As String
            Select Case mType
                Case MsoShapeType.msoAutoShape : Return mAutoShapeType.ToString().Replace("msoShape", "")
                Case MsoShapeType.msoTextBox : Return "TextBox"
                Case MsoShapeType.msoLine : Return "Straight Connector"
                Case MsoShapeType.msoPicture : Return "Picture"
                Case MsoShapeType.msoTable : Return "Table"
                Case MsoShapeType.msoGroup : Return "Group"
                Case MsoShapeType.msoFreeform : Return "Freeform"
                Case MsoShapeType.msoPlaceholder : Return If(IsTitle, "Title", "Placeholder")
                Case Else : Return "Shape"
            End Select
        End Function

        ''' <summary>A detached copy: geometry, formats, adjustments, tags, text, table and group items.</summary>
        Friend Function Clone() As Shape
            Dim c As New Shape(mApp, mType, mAutoShapeType)
            c.SetBox(mLeft, mTop, mWidth, mHeight)
            c.mRotation = mRotation
            c.mHorizontalFlip = mHorizontalFlip
            c.mVerticalFlip = mVerticalFlip
            c.Name = Name
            c.Visible = Visible
            c.LockAspectRatio = LockAspectRatio
            c.IsTitle = IsTitle
            c.mFill = mFill.Clone()
            c.mLine = mLine.Clone()
            c.mAdjustments = mAdjustments.Clone()
            c.mTags = mTags.Clone()
            c.Body = If(Body Is Nothing, Nothing, Body.Clone())
            c.mPictureWidth = mPictureWidth
            c.mPictureHeight = mPictureHeight
            If mPictureFormat IsNot Nothing Then c.mPictureFormat = mPictureFormat.Clone()
            If mTable IsNot Nothing Then c.mTable = mTable.Clone(c)
            If Items IsNot Nothing Then
                For Each s As Shape In Items
                    Dim child As Shape = s.Clone()
                    child.ParentGroupShape = c
                    c.Items.Add(child)
                Next
            End If
            Return c
        End Function

        ''' <summary>Makes the shape a table of rows x columns empty cells.</summary>
        Friend Sub MakeTable(rows As Integer, columns As Integer)
            mTable = New Table(Me, rows, columns)
        End Sub

        ''' <summary>Records a picture's own size (for ScaleHeight/ScaleWidth relative to it, and its crop).</summary>
        Friend Sub SetPictureSize(width As Single, height As Single)
            mPictureWidth = width
            mPictureHeight = height
            mPictureFormat = New PictureFormat()
            mPictureFormat.Crop.PictureWidth = width
            mPictureFormat.Crop.PictureHeight = height
        End Sub

        ''' <summary>Unmarks the selected cells of a table.</summary>
        Friend Sub ClearCellSelection()
            If mTable IsNot Nothing Then mTable.ClearSelection()
        End Sub
#End Region
    End Class

    ''' <summary>The adjustment values of an autoshape (their number and defaults depend on its geometry).</summary>
    Public Class Adjustments
        Private ReadOnly mValues As List(Of Single)
        ' how many of the first values are angles in degrees, read back in (-180, 180] as PowerPoint does
        Private ReadOnly mAngles As Integer

        Friend Sub New(kind As MsoAutoShapeType)
            mValues = New List(Of Single)(DefaultsOf(kind))
            If kind = MsoAutoShapeType.msoShapePie Then mAngles = 2
        End Sub

        Private Sub New(values As List(Of Single), angles As Integer)
            mValues = values
            mAngles = angles
        End Sub

        Private Shared Function DefaultsOf(kind As MsoAutoShapeType) As Single()
            Select Case kind
                Case MsoAutoShapeType.msoShapeRoundedRectangle, MsoAutoShapeType.msoShapeFoldedCorner
                    Return {0.16667F}
                Case MsoAutoShapeType.msoShapeChevron, MsoAutoShapeType.msoShapePentagon, MsoAutoShapeType.msoShapeIsoscelesTriangle
                    Return {0.5F}
                Case MsoAutoShapeType.msoShapeParallelogram
                    Return {0.25F}
                Case MsoAutoShapeType.msoShapePie
                    Return {0F, -90.0F}
                Case MsoAutoShapeType.msoShapeRightArrow, MsoAutoShapeType.msoShapeUpArrow, MsoAutoShapeType.msoShapeDownArrow
                    Return {0.5F, 0.5F}
                Case MsoAutoShapeType.msoShapeMathPlus, MsoAutoShapeType.msoShapeMathMinus, MsoAutoShapeType.msoShapeMathMultiply
                    Return {0.2352F}
                Case MsoAutoShapeType.msoShapeMathDivide
                    Return {0.2352F, 0.0588F, 0.1176F}
                Case MsoAutoShapeType.msoShapeMathEqual, MsoAutoShapeType.msoShapeMathNotEqual
                    Return {0.2352F, 0.1176F}
                Case Else
                    ' Geometries not listed get no adjustment values in this stub, so Count is 0
                    ' for them, while in PowerPoint many others have some (a hexagon or a donut,
                    ' for example).
                    Return {}
            End Select
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return mValues.Count
            End Get
        End Property

        Default Public Property Item(Index As Integer) As Single
            Get
                Return ItemAt(mValues, Index)
            End Get
            Set(value As Single)
                ItemAt(mValues, Index)
                If Index <= mAngles Then
                    value = value Mod 360
                    If value > 180 Then value -= 360
                    If value <= -180 Then value += 360
                End If
                mValues(Index - 1) = value
            End Set
        End Property

        Friend Function Clone() As Adjustments
            Return New Adjustments(mValues.ToList(), mAngles)
        End Function
    End Class

    ''' <summary>Named string values kept on a shape (names are upper-cased, as PowerPoint does).</summary>
    Public Class Tags
        Private ReadOnly mNames As New List(Of String)
        Private ReadOnly mValues As New List(Of String)

        ''' <summary>Adds a tag, or replaces the value of a tag of that name.</summary>
        Public Sub Add(Name As String, Value As String)
            Dim key As String = Name.ToUpperInvariant()
            Dim i As Integer = mNames.IndexOf(key)
            If i >= 0 Then
                mValues(i) = Value
            Else
                mNames.Add(key)
                mValues.Add(Value)
            End If
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mNames.Count
            End Get
        End Property

        Public Function Name(Index As Integer) As String
            Return ItemAt(mNames, Index)
        End Function

        Public Function Value(Index As Integer) As String
            Return ItemAt(mValues, Index)
        End Function

        Friend Function Clone() As Tags
            Dim c As New Tags()
            c.mNames.AddRange(mNames)
            c.mValues.AddRange(mValues)
            Return c
        End Function
    End Class

    ''' <summary>A connector's ends. No shape is ever glued here, so disconnecting leaves nothing to undo.</summary>
    Public Class ConnectorFormat
        Public Sub BeginDisconnect()
        End Sub

        Public Sub EndDisconnect()
        End Sub
    End Class

    ''' <summary>A picture's crop, brightness and contrast.</summary>
    Public Class PictureFormat
        Private mCrop As New Crop()

        Public ReadOnly Property Crop As Crop
            Get
                Return mCrop
            End Get
        End Property

        Public Property Brightness As Single = 0.5F
        Public Property Contrast As Single = 0.5F

        Friend Function Clone() As PictureFormat
            Dim c As New PictureFormat()
            c.mCrop.PictureWidth = mCrop.PictureWidth
            c.mCrop.PictureHeight = mCrop.PictureHeight
            c.Brightness = Brightness
            c.Contrast = Contrast
            Return c
        End Function
    End Class

End Namespace

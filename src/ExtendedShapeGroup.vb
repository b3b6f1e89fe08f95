Imports Office = Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint


''' <summary>Collection of shapes behaving as a group</summary>
''' <remarks>Created 2020, re-created 2022</remarks>
Public Class ExtendedShapeGroup

    ' The index of shapes in Globals.ThisAddIn.Application.ActivePresentation.Slides(i).Shapes
    ' It is not the index of the slide that contains the shapes, not the i value
    Private Property mListShapes As Generic.List(Of PowerPoint.Shape)

    Private mLeft As Single
    Private mTop As Single
    Private mBottom As Single
    Private mRight As Single

    ''' <summary>Creates an empty group</summary>
    ''' <remarks></remarks>
    Public Sub New()
        mListShapes = New Generic.List(Of PowerPoint.Shape)
    End Sub

    ''' <summary>Creates a group from a single PowerPoint shape.</summary>
    ''' <param name="shp">The only shape of the group, can't be void, must be valid</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal shp As PowerPoint.Shape)
        mListShapes = New Generic.List(Of PowerPoint.Shape)
        AddShape(shp)
    End Sub

    ''' <summary>
    ''' Equality compares only the count and the bounding box, never the shapes themselves. Two
    ''' different groups with the same number of shapes over the same rectangle are equal. A Nothing
    ''' on either side makes the result False, even when both are Nothing.
    ''' </summary>
    Public Shared Operator =(ByVal left As ExtendedShapeGroup, ByVal right As ExtendedShapeGroup) As Boolean
        If left Is Nothing Then
            Return False
        End If
        If right Is Nothing Then
            Return False
        End If

        If left.Count <> right.Count Then
            Return False
        End If
        If left.Left <> right.Left Then
            Return False
        End If
        If left.Top <> right.Top Then
            Return False
        End If
        If left.Width <> right.Width Then
            Return False
        End If
        If left.Height <> right.Height Then
            Return False
        End If
        Return True
    End Operator

    ''' <summary>
    ''' Mirrors the = operator test for test, so that &lt;&gt; is always its negation when both
    ''' operands are set.
    ''' </summary>
    Public Shared Operator <>(ByVal left As ExtendedShapeGroup, ByVal right As ExtendedShapeGroup) As Boolean
        If left Is Nothing Then
            Return True
        End If
        If right Is Nothing Then
            Return True
        End If
        If left.Count <> right.Count Then
            Return True
        End If
        If left.Left <> right.Left Then
            Return True
        End If
        If left.Top <> right.Top Then
            Return True
        End If
        If left.Width <> right.Width Then
            Return True
        End If
        If left.Height <> right.Height Then
            Return True
        End If
        Return False
    End Operator


#Region "Properties (size, aspect...)"

    ''' <summary>Top of the group, moves all shapes whenever set.</summary>
    ''' <remarks>Position will change if Left is lesser than 0 or higher than the sllde width</remarks>
    Public Property Top As Single
        Get
            ' Min and Max on an empty list throw InvalidOperationException, so the bounds must not
            ' be read on an empty group. The setters check Count first for this reason.
            Return mListShapes.Min(Function(x) x.Top)
        End Get
        Set(value As Single)
            If Count <= 0 Then
                Exit Property
            End If
            ' Every shape moves by the same offset, so the layout inside the group is kept.
            ' Example: a Top of 50 set to 80 moves each shape down by 30.
            Dim dif As Single = value - Me.Top
            For Each sh In mListShapes
                sh.Top += dif
            Next
        End Set
    End Property

    ''' <summary>Left of the group, moves all shapes whenever set.</summary>
    ''' <remarks>Position will change if Left is lesser than 0 or higher than the sllde width</remarks>
    Public Property Left As Single
        Get
            Return mListShapes.Min(Function(x) x.Left)
        End Get
        Set(value As Single)
            If Count <= 0 Then
                Exit Property
            End If
            Dim dif As Single = value - Me.Left
            For Each sh In mListShapes
                sh.Left += dif
            Next
        End Set
    End Property

    Public Property Bottom As Single
        Get
            Return mListShapes.Max(Function(x) x.Top + x.Height)
        End Get
        Private Set(value As Single)
            If Count <= 0 Then
                Exit Property
            End If
            Dim dif As Single = value - Me.Bottom
            For Each sh In mListShapes
                sh.Top += dif
            Next
        End Set
    End Property

    Public Property Right As Single
        Get
            Return mListShapes.Max(Function(x) x.Left + x.Width)
        End Get
        Set(value As Single)
            If Count <= 0 Then
                Exit Property
            End If
            Dim dif As Single = value - Me.Right
            ' Every shape shifts horizontally by the same offset, keeping widths unchanged.
            For Each sh In mListShapes
                sh.Left += dif
            Next
        End Set
    End Property

    Public Enum LineDir As Integer
        Vertical
        AlmostVertical
        Horizontal
        AlmostHorizontal
        CannotTell
        IsntLine
    End Enum

    ''' <summary>Tells if a colletcion is just a fucking line...</summary>
    ''' <returns>True is the group is just a line, False otherwise</returns>
    ''' <remarks>April 2024</remarks>
    Public ReadOnly Property IsLine() As Boolean
        Get
            ' Only a group of exactly one msoLine shape counts as a line.
            Return Me.mListShapes IsNot Nothing AndAlso Me.mListShapes.Count = 1 AndAlso Me.mListShapes(0).Type = Office.MsoShapeType.msoLine
        End Get
    End Property

    ''' <summary>Obtains the LineDir type of a group of shapes that contains a line</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property LineDirection() As ExtendedShapeGroup.LineDir
        Get
            If Me.IsLine = False Then
                Return LineDir.IsntLine
            End If

            If Me.Right - Me.Left = 0 Then
                Return LineDir.Vertical
            End If

            If Math.Abs(Me.Right - Me.Left) < 5 Then
                Return LineDir.AlmostVertical
            End If

            If Me.Bottom - Me.Top = 0 Then
                Return LineDir.Horizontal
            End If

            If Math.Abs(Me.Bottom - Me.Top) < 5 Then
                Return LineDir.AlmostHorizontal
            End If

            Return LineDir.CannotTell
        End Get
    End Property

    ''' <summary>Straightens isolated lines just a little, using a 5px threshold</summary>
    ''' <remarks>April 2024</remarks>
    Public Function StraightenLine() As ExtendedShapeGroup.LineDir
        If Not Me.IsLine Then
            Return LineDir.IsntLine
        ElseIf Me.LineDirection = LineDir.AlmostVertical Then
            ' Width goes through Resize with CInt, so the line's height is also rounded to a whole
            ' point.
            Me.Width = 0
            Return LineDir.Vertical
        ElseIf Me.LineDirection = LineDir.AlmostHorizontal Then
            Me.Height = 0
            Return LineDir.Horizontal

        End If
        Return LineDir.CannotTell
    End Function

    ''' <summary>Returns the most frequent vertical anchorage type in the group of shapes</summary>
    ''' <returns>Vertical anchorage type af the group as an MsoVerticalAnchor</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MainVerticalTextAnchorage() As Office.MsoVerticalAnchor
        Get
            If Me.mListShapes Is Nothing Then
                Return Office.MsoVerticalAnchor.msoVerticalAnchorMixed
            End If
            If Me.mListShapes.Count = 0 Then
                Return Office.MsoVerticalAnchor.msoVerticalAnchorMixed
            End If

            Dim iBottom As Integer = 0 : Dim iMiddle As Integer = 0 : Dim iTop As Integer = 0
            For Each sh In Me.mListShapes
                If CBool(sh.HasTextFrame) Then
                    ' Each anchor is weighted by the number of characters, so a long text
                    ' outweighs several short ones. Empty texts and other anchor values count for
                    ' nothing.
                    Select Case sh.TextFrame2.VerticalAnchor
                        Case Office.MsoVerticalAnchor.msoAnchorBottom
                            iBottom += 1 * sh.TextFrame2.TextRange.Text.Length
                        Case Office.MsoVerticalAnchor.msoAnchorBottomBaseLine
                            iBottom += 1 * sh.TextFrame2.TextRange.Text.Length
                        Case Office.MsoVerticalAnchor.msoAnchorMiddle
                            iMiddle += 1 * sh.TextFrame2.TextRange.Text.Length
                        Case Office.MsoVerticalAnchor.msoAnchorTop
                            iTop += 1 * sh.TextFrame2.TextRange.Text.Length
                        Case Office.MsoVerticalAnchor.msoAnchorTopBaseline
                            iTop += 1 * sh.TextFrame2.TextRange.Text.Length
                    End Select
                End If
            Next

            ' Strict comparisons: any tie for first place, including all zero, gives
            ' msoVerticalAnchorMixed. Example: 10 bottom and 10 middle characters give Mixed.
            If iBottom > iMiddle And iBottom > iTop Then
                Return Office.MsoVerticalAnchor.msoAnchorBottom
            End If

            If iMiddle > iBottom And iMiddle > iTop Then
                Return Office.MsoVerticalAnchor.msoAnchorMiddle
            End If

            If iTop > iBottom And iTop > iMiddle Then
                ' Both top anchors report msoAnchorTopBaseline, while both bottom anchors report
                ' msoAnchorBottom.
                Return Office.MsoVerticalAnchor.msoAnchorTopBaseline
            End If

            Return Office.MsoVerticalAnchor.msoVerticalAnchorMixed

        End Get
    End Property


    ''' <summary>Width (Right property - Left property)</summary>
    ''' <remarks></remarks>
    Public Property Width As Single
        Get
            Return Me.Right - Me.Left
        End Get
        Set(value As Single)
            ' CInt rounds half to even and also rounds the other dimension, so setting Width also
            ' snaps Height to a whole number. Example: a height of 10.5 becomes 10, and 11.5
            ' becomes 12.
            Me.Resize(CInt(value), CInt(Me.Height))
        End Set
    End Property

    ''' <summary>Height (Bottom property - Top property)</summary>
    ''' <remarks></remarks>
    Public Property Height As Single
        Get
            Return Me.Bottom - Me.Top
        End Get
        Set(value As Single)
            Me.Resize(CInt(Me.Width), CInt(value))
        End Set
    End Property

    ''' <summary>Total surface</summary>
    ''' <remarks>July 2022</remarks>
    Public ReadOnly Property Surface As Single
        Get
            ' This is the area of the bounding box, not the sum of the shapes' areas. Gaps and
            ' overlaps are both ignored.
            Return Me.Width * Me.Height
        End Get
    End Property

#End Region

#Region "Operations on the group"

    Public Sub Delete()
        If mListShapes.Count = 0 Then
            Exit Sub
        End If
        ' Walking backwards keeps RemoveAt from shifting entries that are not yet visited.
        For ilist As Integer = mListShapes.Count - 1 To 0 Step -1
            ' error handler here...
            Try
                ' A failed delete is ignored, and the entry is removed from the list anyway, so
                ' the group ends empty either way.
                Globals.ThisAddIn.SafeDeleteShape(mListShapes(ilist))
            Catch ex As Exception

            End Try
            mListShapes.RemoveAt(ilist)
        Next
    End Sub

    Public Function GetBackGroundShape()

    End Function

    ''' <summary>Returns a deep copy of the current group.</summary>
    ''' <returns>ExtemdedGroup, a deep copy of the current group if it is non void, or a void group if it is void</returns>
    ''' <remarks></remarks>
    Public Function Duplicate() As ExtendedShapeGroup

        Dim sldActive As PowerPoint.Slide
        Dim doc As PowerPoint.DocumentWindow
        Dim shrg As PowerPoint.ShapeRange
        Dim egrpDup As ExtendedShapeGroup
        Dim errorMessage As String

        If Me.mListShapes.Count = 0 Then
            Return Nothing
        End If

        ' Create a Copy of of shapes, whether of a single shape or a group of shapes
        shrg = ToShapeRange()
        shrg.Copy()
        ' Go paste on the active slide of the active window
        doc = shrg.Application.ActiveWindow
        If IsNothing(doc) Then
            Return Nothing
        End If

        sldActive = CType(doc.View.Slide, PowerPoint.Slide)
        If IsNothing(sldActive) Then
            Return Nothing
        End If

        errorMessage = "Certaines formes ne peuvent être dupliquées (p.ex., placeholders PowerPoint...)"
        Try
            shrg = sldActive.Shapes.Paste
        Catch ex As Exception
            Throw New Exception(errorMessage)
        End Try

        If IsNothing(shrg) Then
            Throw New Exception(errorMessage)
        End If

        ' Build the new ExtendedShapeGroup from cpy
        egrpDup = New ExtendedShapeGroup
        ' AddShape skips unauthorized types, so the duplicate may hold fewer shapes than the
        ' source.
        For Each sh In shrg
            egrpDup.AddShape(sh)
        Next
        ' Moves the pasted copy onto the original's position.
        egrpDup.Top = Me.Top
        egrpDup.Left = Me.Left
        ' Done, return the duplicate
        Return egrpDup

    End Function

    Public Sub Copy()


    End Sub

    ''' <summary>Resizes an elements of a groupe of shapes in accordance with the resizing of the group.</summary>
    ''' <param name="newWidth">Group size as an Int32 (measured in px or pt), must be >= 0</param>
    ''' <param name="newHeight">Group height as an Int32 (measured in px or pt), must be >= 0</param>
    ''' <remarks>During the main loop, if a group contains a rounded rectangle (p.ex.), re-adjusting the size of the shape happens much later and triggers some resizing, which needs a second run from this procedure (add-in 2.2.5.0)</remarks>
    Public Sub Resize(newWidth As Integer, newHeight As Integer)

        Dim xzoom As Double
        Dim yzoom As Double
        Dim xpos As Single
        Dim ypos As Single

        If Me.mListShapes Is Nothing Then
            Exit Sub
        End If

        If Me.mListShapes.Count = 0 Then
            Exit Sub
        End If

        ' The zooms stay 0 for a dimension of zero, and every use below is guarded by the same
        ' test, so no division by zero happens.
        If Me.Height > 0 Then
            yzoom = newHeight / Me.Height
        End If

        If Me.Width > 0 Then
            xzoom = newWidth / Me.Width
        End If

        ' The group's corner and surface are captured before the loop because moving and resizing
        ' the shapes changes them as they are read.
        xpos = Me.Left
        ypos = Me.Top
        Dim groupSurface As Single = Me.Surface

        ' Special Case, a single line can always be resized
        If mListShapes.Count = 1 AndAlso mListShapes.First.Type() = Office.MsoShapeType.msoLine Then
            mListShapes.First.Width = newWidth
            mListShapes.First.Height = newHeight
            Exit Sub
        End If

        For Each i In mListShapes

            ' Shapes matching this test keep their proportions instead of stretching: pictures and
            ' web videos, shapes without a text frame, and shapes with under 3 characters covering
            ' less than 20% of the group's area. A shape covering 75% or more of the group's area
            ' always stretches. Example: in a 100 x 100 group (area 10000), a 30 x 30 label
            ' holding "A" (area 900, under 2000) keeps its proportions, and an 80 x 100 rectangle
            ' (area 8000, at least 7500) stretches.
            Dim keepsProportions As Boolean = (
                    (((i.Type = Office.MsoShapeType.msoPicture) Or (i.Type = Office.MsoShapeType.msoWebVideo)) _
                        Or (Not i.HasTextFrame) _
                        Or ((CBool(i.HasTextFrame) AndAlso CBool(i.TextFrame2.HasText) _
                                    AndAlso (i.TextFrame2.TextRange.Length < 3)) And (i.Width * i.Height < groupSurface * 0.2)) _
                        ) _
            AndAlso Not (i.Width * i.Height >= groupSurface * 0.75))

            If Not keepsProportions Then

                Dim dy As Single = i.Top - ypos
                Dim dx As Single = i.Left - xpos

                If Me.Height > 0 Then
                    dy *= yzoom
                End If
                If Me.Width > 0 Then
                    dx *= xzoom
                End If

                i.Top = ypos + dy
                i.Left = xpos + dx
                If Me.Width > 0 Then
                    i.Width *= xzoom
                End If
                If Me.Height > 0 Then
                    ' With the aspect ratio locked, PowerPoint already changed the height when the
                    ' width was set, so scaling it again would apply the zoom twice.
                    If Not CBool(i.LockAspectRatio) Then
                        i.Height *= yzoom
                    End If
                End If
            Else

                ' The old centre is kept so that, on the axis with the larger zoom, the shape
                ' stays centred where it was instead of being pushed by the zoom.
                Dim centerX As Single = i.Left + i.Width / 2
                Dim centerY As Single = i.Top + i.Height / 2
                Dim savedLockAspectRatio As Office.MsoTriState = i.LockAspectRatio
                ' With the aspect ratio locked, setting Width would also change Height and the
                ' scaling would apply twice. The lock is turned off here and restored below.
                i.LockAspectRatio = Office.MsoTriState.msoFalse

                Dim dy As Single = i.Top - ypos
                Dim dx As Single = i.Left - xpos

                If Me.Width > 0 Then
                    If Me.Height > 0 Then
                        ' Both axes use the smaller zoom, so the shape never grows past the space
                        ' the tighter axis allows. Example: xzoom 0.5 and yzoom 2 turn a 40 x 40
                        ' icon into 20 x 20.
                        i.Width *= Math.Min(xzoom, yzoom)
                    Else
                        i.Width *= xzoom
                    End If
                End If

                If Me.Height > 0 Then
                    If Me.Width > 0 Then
                        i.Height *= Math.Min(xzoom, yzoom)
                    Else
                        i.Height *= (yzoom)
                    End If
                End If

                If Me.Width > 0 And Me.Height > 0 Then
                    ' The offset is scaled only on the axis with the smaller zoom. On the other
                    ' axis the shape is re-centred on its old centre, in slide coordinates, not
                    ' scaled.
                    If xzoom < yzoom Then
                        dx *= xzoom
                        i.Left = xpos + dx
                        i.Top = centerY - i.Height / 2
                    Else
                        dy *= yzoom
                        i.Top = ypos + dy
                        i.Left = centerX - i.Width / 2
                    End If
                End If
                i.LockAspectRatio = savedLockAspectRatio
            End If

        Next

    End Sub

    ''' <summary>Forces the width of all shapes in a group to a new width</summary>
    ''' <param name="newWidth">New width expressed as a Single (in pt), must be >= 0</param>
    ''' <remarks></remarks>
    Public Sub ForceNewWidth(newWidth As Single)

        If mListShapes Is Nothing Then
            Exit Sub
        End If

        If mListShapes.Count = 0 Then
            Exit Sub
        End If

        If Me.Width <= 0 Then
            Exit Sub
        End If

        If newWidth <= 0 Then
            Exit Sub
        End If

        ' Every shape is scaled by the same ratio while positions stay put. Example: a group 200
        ' wide forced to 100 halves each width, which can leave gaps between shapes.
        Dim xzoom As Double = newWidth / Me.Width
        For Each i In mListShapes
            i.Width = i.Width * xzoom
        Next

    End Sub

    ''' <summary>Forces the height of all shapes in a group to a new width</summary>
    ''' <param name="newHeight">New havght expressed as a Single (in pt), must be >= 0</param>
    ''' <remarks></remarks>
    Public Sub ForceNewHeight(newHeight As Single)

        If mListShapes Is Nothing Then
            Exit Sub
        End If

        If mListShapes.Count = 0 Then
            Exit Sub
        End If

        If Me.Height <= 0 Then
            Exit Sub
        End If

        If newHeight <= 0 Then
            Exit Sub
        End If

        ' Same rule as ForceNewWidth, on heights, with tops unchanged.
        Dim yzoom As Double = newHeight / Me.Height
        For Each i In mListShapes
            i.Height = i.Height * yzoom
        Next


    End Sub

#End Region


#Region "part II, manage shape collection, counting, adding, contains"

    Public ReadOnly Property Count As Integer
        Get
            ' Both constructors create the list, so Count is safe to read from either of them.
            Return mListShapes.Count
        End Get
    End Property

    ''' <summary>Add a shape to an ExtendedShapeGroupe, if shape type is not excluded</summary>
    ''' <param name="sh">The shape to add</param>
    ''' <returns>The number of shapes in the group after addition</returns>
    ''' <remarks></remarks>
    Public Function AddShape(ByRef sh As PowerPoint.Shape) As Integer
        ' Duplicates are not checked, so the same shape added twice counts twice.
        If Me.IsAuthorizedShapeType(sh) Then
            mListShapes.Add(sh)
        End If
        Return Count
    End Function


    ''' <summary>Adds all the shapes of a group of shapes to an EC.ShapeGroup</summary>
    ''' <param name="gp">An extended group of shapes</param>
    ''' <returns>The number of shapes after all shapes have been added</returns>
    ''' <remarks></remarks>
    Public Function AddShape(ByRef gp As ExtendedShapeGroup) As Integer
        If gp.Count <= 0 Then
            Return Count
        End If

        For Each sh In gp.mListShapes
            Me.AddShape(sh)
        Next
        Return Count
    End Function

    ''' <summary>SHows if a given shape is part of tye allowed types</summary>
    ''' <param name="sh">The shape to check</param>
    ''' <returns>False is the shape is one of these types: msoComment, msoEmbeddedOLEObject, msoInkComment, msoLinkedOLEObject, msoOLEControlObject, msoSlicer, msoPlaceholder, msoScriptAnchor, msoTextEffect or msoWebVideo, True otherise.</returns>
    ''' <remarks></remarks>
    Public Function IsAuthorizedShapeType(ByRef sh As PowerPoint.Shape) As Boolean
        If sh.Type = Office.MsoShapeType.msoComment Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoEmbeddedOLEObject Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoInkComment Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoLinkedOLEObject Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoOLEControlObject Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoSlicer Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoPlaceholder Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoScriptAnchor Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoTextEffect Then
            Return False
        End If
        If sh.Type = Office.MsoShapeType.msoWebVideo Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>Merges an extended group and a shape into a new group</summary>
    ''' <param name="eshgp">The group to merge</param>
    ''' <param name="sh">The shape</param>
    ''' <returns>The extende group made of existing group + given shape</returns>
    ''' <remarks></remarks>
    Public Shared Operator +(ByVal eshgp As ExtendedShapeGroup, ByVal sh As PowerPoint.Shape) As ExtendedShapeGroup
        ' The left group itself is changed and returned, and no new group is built.
        eshgp.AddShape(sh)
        Return eshgp
    End Operator

    ''' <summary>Merges two extended groups into a new group</summary>
    ''' <param name="eshgp1">First extended group</param>
    ''' <param name="eshgp2">Second extended group</param>
    ''' <returns>The extended group made of the two groups + the first group properties</returns>
    ''' <remarks></remarks>
    Public Shared Operator +(ByVal eshgp1 As ExtendedShapeGroup, ByVal eshgp2 As ExtendedShapeGroup) As ExtendedShapeGroup
        ' Changes the first group in place. The second group is left unchanged.
        eshgp1.AddShape(eshgp2)
        Return eshgp1
    End Operator

    Public Shared Operator +(ByVal eshgp1 As ExtendedShapeGroup, ByVal shrg As PowerPoint.ShapeRange) As ExtendedShapeGroup
        Dim sh As PowerPoint.Shape
        For Each sh In shrg
            eshgp1.AddShape(sh)
        Next
        Return eshgp1
    End Operator

    ''' <summary>Checks wether this shape's dimensions (Top, Left, Right, Bottom) are contained in the extended group's enclosing rectangle</summary>
    ''' <param name="sh">The shape to check</param>
    ''' <returns>True if the shape is contained in the enclosing rectangle, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function Contains(ByRef sh As PowerPoint.Shape) As Boolean
        If Me.Count < 1 Then
            Return False
        End If
        ' The 0.01 pt tolerance absorbs rounding in Single positions, so a shape exactly on the
        ' edge still counts as inside. Example: Left 10.005 against a group Left of 10.01 passes.
        Return (Me.Left - 0.01 <= sh.Left) And (Me.Top - 0.01 <= sh.Top) And
                 (Me.Right + 0.01 >= (sh.Left + sh.Width)) And (Me.Bottom + 0.01 >= (sh.Top + sh.Height))
    End Function

    ''' <summary>Checks wether a group of shape's dimensions (Top, Left, Right, Bottom) are contained in the extended group's enclosing rectangle</summary>
    ''' <param name="gp">The group of shapes to check</param>
    ''' <returns>True if the group is contained in the enclosing rectangle, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function [Contains](ByRef gp As ExtendedShapeGroup) As Boolean
        If Me.Count < 1 Then
            Return False
        End If
        Return (Me.Left - 0.01 <= gp.Left) And (Me.Top - 0.01 <= gp.Top) And
                  (Me.Right + 0.01 >= (gp.Left + gp.Width)) And (Me.Bottom + 0.01 >= (gp.Top + gp.Height))
    End Function

    ''' <summary>Percentage of a shape (top, left, width, height) that is contained in an extended group of shapes</summary>
    ''' <param name="sh">The shape to place in the extended group</param>
    ''' <returns>If the percentage is 100%, The </returns>
    ''' <remarks></remarks>
    Public Function PercentageContained(ByRef sh As PowerPoint.Shape) As Integer
    End Function


#End Region


#Region "Miscellaneous functions"

    Public Overrides Function ToString() As String
        Return "Extended group of shapes, count = " & Me.Count & ", Top = " & Me.Top & ", Left = " & Me.Left & ", Height = " & Me.Height & ", Width = " & Me.Width & ", Longest text = " & Me.GetLongestText
    End Function

    ''' <summary>Gives the longest text in the group's collection of shapes</summary>
    ''' <returns>The longest text</returns>
    ''' <remarks></remarks>
    Public Function GetLongestText() As String
        If Me.mListShapes.Count = 0 Then
            Return ""
        End If
        Dim s As String = ""
        For Each i In Me.mListShapes
            If CBool(i.HasTextFrame) Then
                ' On equal lengths the first text found is kept. Shapes with an empty frame never
                ' replace it.
                If s.Length < i.TextFrame2.TextRange.Text.Length Then
                    s = i.TextFrame2.TextRange.Text
                End If
            End If
        Next
        Return s
    End Function

    ''' <summary>When a group contains a single text-holding shape, resize it so that it has no right margin</summary>
    ''' <returns>TRUE if it has succeeded, FALSE elsewhere</returns>
    ''' <remarks></remarks>
    Public Function AdjustHeightToText() As Boolean

        If mListShapes.Count = 0 Then
            Return False
        End If

        If mListShapes.Count = 1 AndAlso Not IsNothing(mListShapes(0)) AndAlso CBool(mListShapes(0).HasTextFrame) Then
            ' Special case, there's a single shape with text frame, like a text box
            Dim currentValue As Office.MsoAutoSize = mListShapes(0).TextFrame2.AutoSize
            ' Switching to shape-to-fit and back resizes the box to its text once, while leaving
            ' its own autosize setting unchanged.
            mListShapes(0).TextFrame2.AutoSize = Office.MsoAutoSize.msoAutoSizeShapeToFitText
            mListShapes(0).TextFrame2.AutoSize = currentValue
            Return True
        End If

        Dim index As Integer = 0
        Dim textShapeIndex As Integer = 0
        Dim found As Boolean = False
        ' Exactly one shape with a text frame must exist. A second one makes the method return
        ' without changing anything.
        For Each sh In mListShapes
            If CBool(sh.HasTextFrame) Then
                If Not found Then
                    found = True
                    textShapeIndex = index
                Else
                    ' multiple shapes with text frame, don't change anything
                    Return False
                End If
            End If
            index += 1
        Next

        If found Then
            Dim currentValue As Office.MsoAutoSize = mListShapes(textShapeIndex).TextFrame2.AutoSize
            mListShapes(textShapeIndex).TextFrame2.AutoSize = Office.MsoAutoSize.msoAutoSizeShapeToFitText
            mListShapes(textShapeIndex).TextFrame2.AutoSize = currentValue
            Return True
        End If

        Return False

    End Function

    ''' <summary>Replaces the whole text in the text frame of the group if there's only one shape in the group</summary>
    ''' <param name="t">New text for the group's text frame</param>
    ''' <remarks></remarks>
    Public Sub SetText(t As String)

        If mListShapes.Count = 0 Then
            Exit Sub
        End If

        If mListShapes.Count = 1 AndAlso Not IsNothing(mListShapes(0)) AndAlso CBool(mListShapes(0).HasTextFrame) Then
            ' Special case, there's a single shape with text frame, like a text box
            mListShapes(0).TextFrame2.TextRange.Text = t
            Exit Sub
        End If

        Dim index As Integer = 0
        Dim textShapeIndex As Integer = 0
        Dim found As Boolean = False
        ' Same rule as AdjustHeightToText: with more than one text frame, no text is changed.
        For Each sh In mListShapes
            If CBool(sh.HasTextFrame) Then
                If Not found Then
                    found = True
                    textShapeIndex = index
                Else
                    ' multiple shapes with text frame, don't change anything
                    Exit Sub
                End If
            End If
            index += 1
        Next

        If found Then
            mListShapes(textShapeIndex).TextFrame2.TextRange.Text = t
        End If


    End Sub

    ''' <summary>Adds text to the shape's text range that has the only text frame in the extendeg group</summary>
    ''' <param name="t">Text to add at the end of the existing text</param>
    ''' <returns>The text range object if successful, Nothing elsewhere</returns>
    ''' <remarks></remarks>
    Public Function AppendText(t As String) As Boolean

        If mListShapes.Count = 0 Then
            Return False
        End If

        If mListShapes.Count = 1 AndAlso Not IsNothing(mListShapes(0)) AndAlso CBool(mListShapes(0).HasTextFrame) Then
            ' Special case, there's a single shape with text frame, like a text box
            mListShapes(0).TextFrame2.TextRange.Text &= t
            Return True
        End If

        Dim index As Integer = 0
        Dim textShapeIndex As Integer = 0
        Dim found As Boolean = False
        ' Same rule: with more than one text frame, nothing is appended and False is returned.
        For Each sh In mListShapes
            If CBool(sh.HasTextFrame) Then
                If Not found Then
                    found = True
                    textShapeIndex = index
                Else
                    ' multiple shapes with text frame, don't change anything
                    Return False
                End If
            End If
            index += 1
        Next

        If found Then
            mListShapes(textShapeIndex).TextFrame2.TextRange.Text &= t
            Return True
        End If

        Return False

    End Function

    ''' <summary>Returns the shape range underlying the group of shapes...</summary>
    ''' <returns>Shape range for this extended group</returns>
    ''' <remarks>Select it on the Powerpoint main window...</remarks>
    Public Function ToShapeRange() As PowerPoint.ShapeRange
        Dim first As Boolean = True
        Dim dw As PowerPoint.DocumentWindow
        For Each sh In mListShapes
            If first Then
                ' Select with msoTrue replaces the current selection, and msoFalse adds to it, so
                ' the selection ends up holding exactly the group's shapes.
                sh.Select(Office.MsoTriState.msoTrue)
                dw = sh.Application.ActiveWindow
                first = False
            Else
                sh.Select(Office.MsoTriState.msoFalse)
            End If
        Next
        ' The range is read back from the window's selection, so all shapes must be on the slide
        ' shown in the active window.
        Return dw.Application.ActiveWindow.Selection.ShapeRange
    End Function

    ''' <summary>Answers the question: "a single circle contained in thos grp?"</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsMoon() As Boolean
        If Me.mListShapes Is Nothing Then
            Return False
        End If
        ' Only a one-shape group is passed on, so Globals.ThisAddIn.IsMoon always receives a
        ' single shape.
        If Me.mListShapes.Count <> 1 Then
            Return False
        End If
        Return Globals.ThisAddIn.IsMoon(Me.mListShapes.First)
    End Function

    ''' <summary>True if the group contains a single rectangle, a single textbox, or a single rounded rectangle</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSimpleBox()
        If Me.mListShapes Is Nothing Then
            Return False
        End If
        If Me.mListShapes.Count <> 1 Then
            Return False
        End If

        ' A lone text box qualifies whatever its shape. An autoshape qualifies only as a plain or
        ' rounded rectangle.
        Return Me.mListShapes.First.Type = Office.MsoShapeType.msoTextBox Or
            (Me.mListShapes.First.Type = Office.MsoShapeType.msoAutoShape And
            (Me.mListShapes.First.AutoShapeType = Office.MsoAutoShapeType.msoShapeRectangle Or
             Me.mListShapes.First.AutoShapeType = Office.MsoAutoShapeType.msoShapeRoundedRectangle))
    End Function


    ''' <summary>Answers if all elements in a collection are lines</summary>
    ''' <returns>False if at least one of the shapes is not a line, True otherwise.</returns>
    ''' <remarks>June 2022</remarks>
    Public ReadOnly Property IsLines() As Boolean
        Get
            ' An empty group returns True.
            Dim b As Boolean = True
            For Each sh In mListShapes

                b = sh.Type = Office.MsoShapeType.msoLine
                If (Not b) Then
                    Return False
                End If
            Next
            Return b

        End Get
    End Property

#End Region


End Class

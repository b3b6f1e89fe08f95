' Shape layout commands for the shapes selected in the active PowerPoint editing window. Every
' command method gets that window through GetActiveEditingDocWindow and returns quietly when there
' is none. It then logs a telemetry entry and checks the selection type and shape count before it
' moves or resizes anything. When the selection does not fit, most commands show a message box
' with a resource string. CopyHorizontalSpace writes the shared horizontalSpaceCopied field and
' refreshes a ribbon control, and the two Paste...Ready properties read that field or
' verticalSpaceCopied to decide whether a paste can run. The four Extend commands use the first
' selected shape as the reference and resize the other unrotated shapes up to one edge of its
' rotated outline.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Win32
Imports FenroLix.Utils
Imports FenroLix.Utilities
Imports Application = Microsoft.Office.Interop.PowerPoint.Application
Imports ColorFormat = Microsoft.Office.Interop.PowerPoint.ColorFormat
Imports Shape = Microsoft.Office.Interop.PowerPoint.Shape

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Reports whether a vertical paste can run. Access must be granted, an editing window must
    ''' exist, a vertical gap must be stored and at least two shapes must be selected. The selection
    ''' is read each time the property is queried, so the answer follows the current selection.
    ''' </summary>
    Public ReadOnly Property PasteVerticalReady As Boolean
        Get
            If Not AccessGranted Then Return False
            Dim dw As DocumentWindow = GetActiveEditingDocWindow()
            If IsNothing(dw) Then Return False

            ' A stored value of -1000 or lower means no gap has been copied yet. Any larger value
            ' counts as ready, including zero or a negative overlap.
            If verticalSpaceCopied <= -1000 Then
                Return False
            End If

            ' Text, slide or empty selections all answer False. Only a shape selection of two or
            ' more qualifies, because a gap needs a pair of shapes.
            If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
                Return dw.Selection.ShapeRange.Count >= 2
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Measures the horizontal gap, in points, as the second shape's Left minus the first shape's
    ''' right edge, and keeps it in horizontalSpaceCopied for a later paste. Returns True when a
    ''' value was stored, or False after a message when the selection is not exactly two shapes.
    ''' Item(1) and Item(2) follow the order of the ShapeRange, so the shape that counts as first
    ''' decides the sign.
    ''' </summary>
    Public Function CopyHorizontalSpace() As Boolean
        If Not AccessGranted Then Return False
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Return False
        Utilities.Log("CopyHorizontalSpace", Journal.EntryType.Telemetry)
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count = 2 Then
                ' All three branches compute the same difference and differ only in whether a
                ' message appears. Example: first shape Left 100 and Width 50 with the second at
                ' Left 170 gives 20. A second shape at Left 130 gives -20 with no message, and one
                ' at Left 80 gives -70 and shows the negative-gap message.
                If dw.Selection.ShapeRange.Item(2).Left >= dw.Selection.ShapeRange.Item(1).Left + dw.Selection.ShapeRange.Item(1).Width Then
                    ' CInt rounds to the nearest whole point, with halves going to the even
                    ' integer, so a gap of 12.5 is stored as 12.
                    horizontalSpaceCopied = CInt(dw.Selection.ShapeRange.Item(2).Left - (dw.Selection.ShapeRange.Item(1).Left + dw.Selection.ShapeRange.Item(1).Width))
                ElseIf dw.Selection.ShapeRange.Item(2).Left < dw.Selection.ShapeRange.Item(1).Left + dw.Selection.ShapeRange.Item(1).Width And dw.Selection.ShapeRange.Item(2).Left > dw.Selection.ShapeRange.Item(1).Left Then
                    horizontalSpaceCopied = CInt(dw.Selection.ShapeRange.Item(2).Left - (dw.Selection.ShapeRange.Item(1).Left + dw.Selection.ShapeRange.Item(1).Width))
                Else
                    horizontalSpaceCopied = CInt(dw.Selection.ShapeRange.Item(2).Left - (dw.Selection.ShapeRange.Item(1).Left + dw.Selection.ShapeRange.Item(1).Width))
                    ' The negative value is stored before the message appears, so it remains
                    ' available for pasting.
                    MsgBox(My.Resources.ResourceManager.GetString("NegativeHorizontalSpaceCopied"))
                End If
                ' Refreshes the horizontal paste control on the ribbon after the stored gap
                ' changes.
                mRibbon.Invalidate("PasteHorizontalSpaceButton")
                Return True
            Else
                ' Any count other than two, such as one or three, is rejected and the previously
                ' stored gap is kept.
                MsgBox(My.Resources.ResourceManager.GetString("SelectTwoShapes"))
                Return False
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectTwoShapes"))
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same checks as PasteVerticalReady, but against horizontalSpaceCopied, which
    ''' CopyHorizontalSpace sets. A value of -1000 or lower means nothing usable is stored.
    ''' </summary>
    Public ReadOnly Property PasteHorizontalReady As Boolean
        Get
            If Not AccessGranted Then Return False
            Dim dw As DocumentWindow = GetActiveEditingDocWindow()
            If IsNothing(dw) Then Return False

            If horizontalSpaceCopied <= -1000 Then
                Return False
            End If

            If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
                Return dw.Selection.ShapeRange.Count >= 2
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Aligns the selected shapes along the edge or centre given by dir. Two or more shapes align
    ''' relative to each other within the selection's own bounds. A single shape aligns relative to
    ''' the slide, because aligning it only to itself would not move it.
    ''' </summary>
    Public Sub AlignShapes(dir As MsoAlignCmd)
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub
        Utilities.Log("AlignShapes", Journal.EntryType.Telemetry)
        ' A text selection is excluded first. Any other non-shape selection then falls through
        ' with no change and no message.
        If Not dw.Selection.Type = PpSelectionType.ppSelectionText Then
            If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If dw.Selection.ShapeRange.Count >= 2 Then
                    ' With RelativeTo set to msoFalse the shapes align within their combined
                    ' extent. For example, a left alignment moves every shape to the smallest Left
                    ' among them.
                    dw.Selection.ShapeRange.Align(dir, MsoTriState.msoFalse)
                ElseIf dw.Selection.ShapeRange.Count = 1 Then
                    dw.Selection.ShapeRange.Align(dir, MsoTriState.msoTrue)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Distributes the selection along dir. One shape is positioned relative to the slide, while
    ''' two or more are spread within their own span.
    ''' </summary>
    Public Sub DistributeShapes(dir As MsoDistributeCmd)
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub
        Utilities.Log("DistributeShapes", Journal.EntryType.Telemetry)
        ' An empty or non-shape selection does nothing and shows no message.
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count = 1 Then
                dw.Selection.ShapeRange.Distribute(dir, MsoTriState.msoTrue)
            ElseIf dw.Selection.ShapeRange.Count >= 2 Then
                dw.Selection.ShapeRange.Distribute(dir, MsoTriState.msoFalse)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the top-left corners of exactly two selected shapes and leaves their sizes unchanged,
    ''' so shapes of different sizes trade corners rather than centres. Example: A at (10, 20) and B
    ''' at (200, 50) end with A at (200, 50) and B at (10, 20).
    ''' </summary>
    Public Sub SwitchShapesPosition()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("SwitchShapesPosition", Journal.EntryType.Telemetry)

        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count = 2 Then
                ' The first shape's position must be saved before it is overwritten, or the second
                ' shape would get its own coordinates back. CInt rounds the saved values, so the
                ' second shape lands on whole points even when the first had fractions.
                Dim topOfFirstShape As Integer = CInt(dw.Selection.ShapeRange.Item(1).Top)
                Dim leftOfFirstShape As Integer = CInt(dw.Selection.ShapeRange.Item(1).Left)
                dw.Selection.ShapeRange.Item(1).Top = dw.Selection.ShapeRange.Item(2).Top
                dw.Selection.ShapeRange.Item(1).Left = dw.Selection.ShapeRange.Item(2).Left
                dw.Selection.ShapeRange.Item(2).Top = topOfFirstShape
                dw.Selection.ShapeRange.Item(2).Left = leftOfFirstShape
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectTwoShapes"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectTwoShapes"))
        End If

    End Sub

    ''' <summary>
    ''' Applies one z-order command to the whole selected range at once. Any number of shapes is
    ''' accepted, and a non-shape selection is ignored without a message.
    ''' </summary>
    Public Sub ChangeShapesAltitude(cmd As MsoZOrderCmd)
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("ChangeShapesAltitude", Journal.EntryType.Telemetry)

        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            dw.Selection.ShapeRange.ZOrder(cmd)
        End If
    End Sub

    ''' <summary>
    ''' Lays the selected shapes out as a grid, row by row in selection order, using the counts and
    ''' spacings entered in ArrangeAsTableForm. The grid is anchored at the first shape's top-left
    ''' corner, so that shape keeps its place. Each row is as tall as its tallest shape plus the row
    ''' spacing.
    ''' </summary>
    Public Sub StackShapes()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("StackShapes", Journal.EntryType.Telemetry)

        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count >= 2 Then
                ' The dialog is given the shape count, and the layout runs only when it closes
                ' with FormResult.proceed. Any other result leaves the shapes untouched, and the
                ' dialog is closed and disposed in either case.
                Dim arrangeDlg As New ArrangeAsTableForm(dw.Selection.ShapeRange.Count)
                arrangeDlg.ShowDialog()

                If arrangeDlg.actionAfterClose = ArrangeAsTableForm.FormResult.proceed Then
                    Dim progressDlg As ProgressForm = Nothing
                    ' A progress window appears only for 15 or more shapes. Below that,
                    ' progressDlg stays Nothing and every progress step in the loop is skipped.
                    If dw.Selection.ShapeRange.Count >= 15 Then
                        progressDlg = New ProgressForm("Alignement en tableau", "Le repositionnement des formes" & vbLf & "peut prendre un moment", dw.Selection.ShapeRange.Count)
                        progressDlg.Show()
                    End If

                    ' The numeric field values are converted to whole points before the layout
                    ' starts.
                    Dim rowsCount As Integer = Convert.ToInt32(arrangeDlg.RowNbrField.Value)
                    Dim columnsCount As Integer = Convert.ToInt32(arrangeDlg.ColNbrField.Value)
                    Dim rowsPadding As Integer = Convert.ToInt32(arrangeDlg.RowSpacingField.Value)
                    Dim columnsPadding As Integer = Convert.ToInt32(arrangeDlg.ColSpacingField.Value)

                    Dim intRowNo As Integer = 1
                    Dim intColNo = 1
                    Dim maxShapeHeight As Integer = 0
                    ' nextLeft and rowTop hold the position for the next shape. gridLeft keeps the
                    ' first shape's Left so that every new row restarts at the same x.
                    Dim nextLeft As Integer = CInt(dw.Selection.ShapeRange.Item(1).Left)
                    Dim rowTop As Integer = CInt(dw.Selection.ShapeRange.Item(1).Top)
                    Dim gridLeft As Integer = nextLeft
                    Dim shpCpt As Integer = 1

                    For Each currentShape As Shape In dw.Selection.ShapeRange
                        currentShape.Left = nextLeft
                        currentShape.Top = rowTop
                        ' The next column starts after this shape's own width plus the column
                        ' spacing. Columns therefore follow each shape's width rather than a fixed
                        ' cell width. Example: widths 50 and spacing 10 put three columns at
                        ' gridLeft, gridLeft+60 and gridLeft+120.
                        nextLeft = CInt(nextLeft + currentShape.Width)
                        nextLeft = nextLeft + columnsPadding
                        ' maxShapeHeight tracks the tallest shape in the current row, so the next
                        ' row starts below all of them.
                        If currentShape.Height > maxShapeHeight Then
                            maxShapeHeight = CInt(currentShape.Height)
                        End If

                        intColNo += 1
                        ' A new row starts only when the column counter passes columnsCount.
                        ' Example: columnsCount 2, row spacing 10, and a first row of shapes 30
                        ' and 50 high at top 100 put the third shape at top 160 and x gridLeft. A
                        ' columnsCount of 0 or 1 puts each shape on its own row, because the
                        ' counter is already 2 after the first shape.
                        If intColNo > columnsCount Then
                            intColNo = 1
                            intRowNo += 1
                            rowTop = rowTop + maxShapeHeight
                            rowTop = rowTop + rowsPadding
                            maxShapeHeight = 0
                            nextLeft = gridLeft
                        End If

                        ' Reports the 1-based shape index to the progress form. DoEvents processes
                        ' pending window messages so the modeless form can repaint while the loop
                        ' holds the UI thread.
                        If Not IsNothing(progressDlg) Then
                            progressDlg.UpdateProgress(shpCpt)
                            Utils.Wait(3)
                            System.Windows.Forms.Application.DoEvents()
                        End If

                        shpCpt += 1
                    Next
                    If Not IsNothing(progressDlg) Then
                        progressDlg.Close()
                    End If
                End If
                arrangeDlg.Close()
                arrangeDlg.Dispose()
                arrangeDlg = Nothing
            Else
                ' Zero or one shape gets this message, while a non-shape selection is ignored
                ' silently.
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flattens each selected straight line by setting its height to zero. This puts both ends at
    ''' the same vertical position and keeps Left, Top and Width. Shapes of other types in the
    ''' selection are skipped without a message.
    ''' </summary>
    Public Sub MakeLinesHorizontal()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("MakeLinesHorizontal", Journal.EntryType.Telemetry)

        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count > 0 Then
                ' The bound Count + 1 - 1 equals Count, so the loop visits items 1 through Count
                ' of the 1-based ShapeRange.
                For i As Integer = 1 To dw.Selection.ShapeRange.Count + 1 - 1
                    If dw.Selection.ShapeRange.Item(i).Type = MsoShapeType.msoLine Then
                        ' Both ends are detached from any shapes they are connected to before
                        ' resizing, so the flattened line no longer follows those shapes.
                        dw.Selection.ShapeRange.Item(i).ConnectorFormat.BeginDisconnect()
                        dw.Selection.ShapeRange.Item(i).ConnectorFormat.EndDisconnect()
                        dw.Selection.ShapeRange.Item(i).Height = 0.0F
                    End If
                Next
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MakeLinesHorizontal. Each selected line gets zero width, so both ends share one
    ''' horizontal position while Left, Top and Height stay as they were.
    ''' </summary>
    Public Sub MakeLinesVertical()

        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("MakeLinesVertical", Journal.EntryType.Telemetry)

        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count > 0 Then
                For i As Integer = 1 To dw.Selection.ShapeRange.Count + 1 - 1
                    ' Only msoLine shapes change. A selection without lines passes through with no
                    ' change and no message.
                    If dw.Selection.ShapeRange.Item(i).Type = MsoShapeType.msoLine Then
                        dw.Selection.ShapeRange.Item(i).ConnectorFormat.BeginDisconnect()
                        dw.Selection.ShapeRange.Item(i).ConnectorFormat.EndDisconnect()
                        dw.Selection.ShapeRange.Item(i).Width = 0.0F
                    End If
                Next
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
        End If
    End Sub

    ''' <summary>
    ''' Stretches every other selected, unrotated shape downward so its bottom edge meets the lowest
    ''' point of the first selected shape, with that shape's rotation taken into account. Shapes
    ''' whose top is already at or below that point are left alone. Rotated shapes are only counted
    ''' and reported at the end.
    ''' </summary>
    Public Sub ExtendShapesToBottomEnd()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("ExtendShapesToBottomEnd", Journal.EntryType.Telemetry)
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count >= 2 Then
                Dim referenceShape As Shape = dw.Selection.ShapeRange.Item(1)
                ' The centre is rounded to whole points. The corners are then found by rotating
                ' the four half-size offsets about the centre, using Rotation converted from
                ' degrees to radians.
                Dim referenceShapeCenterX As Integer = CInt(referenceShape.Left + referenceShape.Width / 2)
                Dim referenceShapeCenterY As Integer = CInt(referenceShape.Top + referenceShape.Height / 2)
                Dim rotationInRadians As Double = referenceShape.Rotation * Math.PI / 180
                ' Example: a 100 by 40 shape at Left 10, Top 20 has its centre at (60, 40). At
                ' rotation 0 the corner Y values are 20, 20, 60 and 60. At rotation 90 the sine
                ' terms take over and they become -10, 90, -10 and 90, matching the upright shape.
                Dim corner1X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner1Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner2X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner2Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner3X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner3Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner4X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner4Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))

                ' The reference variable is cleared once the corners are known. Starting the loop
                ' at item 2 keeps the reference shape itself from being resized.
                referenceShape = Nothing
                ' The largest corner Y is the lowest point on the slide, because Y grows downward.
                Dim highestCoord As Integer = Math.Max(corner1Y, corner2Y)
                highestCoord = Math.Max(highestCoord, corner3Y)
                highestCoord = Math.Max(highestCoord, corner4Y)
                Dim shpCpt As Integer = 2
                Dim countPivotedShape As Integer = 0
                Do While shpCpt < dw.Selection.ShapeRange.Count + 1
                    Dim currentShape As Shape = dw.Selection.ShapeRange.Item(shpCpt)
                    ' A qualifying shape's new height is the target minus its Top. Example: with
                    ' target 90, a shape at Top 30 and height 20 grows to 60. A shape at Top 30
                    ' and height 100 is cut to 60, because the rule sets the bottom to the target
                    ' rather than only growing.
                    If currentShape.Top < highestCoord Then
                        ' Rotated shapes are counted instead of resized.
                        If currentShape.Rotation = 0 Then
                            currentShape.Height = highestCoord - currentShape.Top
                        Else
                            countPivotedShape += 1
                        End If
                    End If
                    currentShape = Nothing
                    shpCpt += 1
                Loop
                ' One skipped rotated shape gets the singular message. Two or more fill the count
                ' into the plural message through String.Format.
                If countPivotedShape = 1 Then
                    MsgBox(My.Resources.ResourceManager.GetString("PivotedShapeIgnored"))
                ElseIf countPivotedShape > 1 Then
                    MsgBox(String.Format(My.Resources.ResourceManager.GetString("PivotedShapesIgnored"), countPivotedShape))
                End If
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
        End If
    End Sub

    ''' <summary>
    ''' Moves the top edge of every other selected, unrotated shape up to the highest point of the
    ''' first shape's rotated outline, keeping each shape's bottom where it was. Shapes whose bottom
    ''' is at or above that point are skipped, and rotated shapes are counted and reported.
    ''' </summary>
    Public Sub ExtendShapesToTopEnd()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("ExtendShapesToTopEnd", Journal.EntryType.Telemetry)
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count >= 2 Then
                Dim referenceShape As Shape = dw.Selection.ShapeRange.Item(1)
                Dim referenceShapeCenterX As Integer = CInt(referenceShape.Left + referenceShape.Width / 2)
                Dim referenceShapeCenterY As Integer = CInt(referenceShape.Top + referenceShape.Height / 2)
                Dim rotationInRadians As Double = referenceShape.Rotation * Math.PI / 180
                Dim corner1X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner1Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner2X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner2Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner3X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner3Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner4X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner4Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))

                referenceShape = Nothing
                ' The smallest corner Y is the topmost point of the reference. The corner maths is
                ' the same as in ExtendShapesToBottomEnd.
                Dim lowestCoord As Integer = Math.Min(corner1Y, corner2Y)
                lowestCoord = Math.Min(lowestCoord, corner3Y)
                lowestCoord = Math.Min(lowestCoord, corner4Y)
                Dim shpCpt As Integer = 2
                Dim countPivotedShape As Integer = 0
                Do While shpCpt < dw.Selection.ShapeRange.Count + 1
                    Dim currentShape As Shape = dw.Selection.ShapeRange.Item(shpCpt)
                    ' Any shape whose bottom lies below the target qualifies, including shapes
                    ' that already start above it.
                    If currentShape.Top + currentShape.Height > lowestCoord Then
                        If currentShape.Rotation = 0 Then
                            ' The bottom must be saved before Top moves, because Height is
                            ' recomputed from the new Top. Example: with target 10, a shape at Top
                            ' 50 and height 30 keeps its bottom at 80 and becomes Top 10, height
                            ' 70. A shape starting at Top 0 is pushed down to 10 and shortened.
                            Dim shapeBottom As Integer = CInt(currentShape.Top + currentShape.Height)
                            currentShape.Top = lowestCoord
                            currentShape.Height = shapeBottom - currentShape.Top
                        Else
                            countPivotedShape += 1
                        End If
                    End If
                    currentShape = Nothing
                    shpCpt += 1
                Loop
                If countPivotedShape = 1 Then
                    MsgBox(My.Resources.ResourceManager.GetString("PivotedShapeIgnored"))
                ElseIf countPivotedShape > 1 Then
                    MsgBox(String.Format(My.Resources.ResourceManager.GetString("PivotedShapesIgnored"), countPivotedShape))
                End If
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
        End If
    End Sub

    ''' <summary>
    ''' Widens every other selected, unrotated shape to the right so its right edge reaches the
    ''' rightmost corner X of the first shape, keeping each shape's Left. Shapes that start at or
    ''' beyond that X are left alone, and rotated shapes are counted and reported.
    ''' </summary>
    Public Sub ExtendShapesToRightEnd()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("ExtendShapesToRightEnd", Journal.EntryType.Telemetry)
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count >= 2 Then
                Dim referenceShape As Shape = dw.Selection.ShapeRange.Item(1)
                Dim referenceShapeCenterX As Integer = CInt(referenceShape.Left + referenceShape.Width / 2)
                Dim referenceShapeCenterY As Integer = CInt(referenceShape.Top + referenceShape.Height / 2)
                Dim rotationInRadians As Double = referenceShape.Rotation * Math.PI / 180
                Dim corner1X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner1Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner2X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner2Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner3X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner3Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner4X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner4Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))

                referenceShape = Nothing
                ' The largest corner X is the rightmost point. For the 100 by 40 shape at Left 10
                ' rotated 90 degrees, the corner X values are 80, 80, 40 and 40, so the target is
                ' 80 rather than the unrotated right edge of 110.
                Dim highestCoord As Integer = Math.Max(corner1X, corner2X)
                highestCoord = Math.Max(highestCoord, corner3X)
                highestCoord = Math.Max(highestCoord, corner4X)
                Dim shpCpt As Integer = 2
                Dim countPivotedShape As Integer = 0
                Do While shpCpt < dw.Selection.ShapeRange.Count + 1
                    Dim currentShape As Shape = dw.Selection.ShapeRange.Item(shpCpt)
                    ' The new width is the target minus Left, so a shape that reaches past the
                    ' target is narrowed to end exactly there. Example: with target 80, a shape at
                    ' Left 50 gets width 30.
                    If currentShape.Left < highestCoord Then
                        If currentShape.Rotation = 0 Then
                            currentShape.Width = highestCoord - currentShape.Left
                        Else
                            countPivotedShape += 1
                        End If
                    End If
                    currentShape = Nothing
                    shpCpt += 1
                Loop

                If countPivotedShape = 1 Then
                    MsgBox(My.Resources.ResourceManager.GetString("PivotedShapeIgnored"))
                ElseIf countPivotedShape > 1 Then
                    MsgBox(String.Format(My.Resources.ResourceManager.GetString("PivotedShapesIgnored"), countPivotedShape))
                End If
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
        End If
    End Sub

    ''' <summary>
    ''' Moves the left edge of every other selected, unrotated shape to the leftmost corner X of the
    ''' first shape, holding each right edge fixed. Shapes whose right edge is at or left of that X
    ''' are skipped, and rotated shapes are counted and reported.
    ''' </summary>
    Public Sub ExtendShapesToLeftEnd()
        If Not AccessGranted Then Exit Sub
        Dim dw As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(dw) Then Exit Sub

        Utilities.Log("ExtendShapesToLeftEnd", Journal.EntryType.Telemetry)
        If dw.Selection.Type = PpSelectionType.ppSelectionShapes Then
            If dw.Selection.ShapeRange.Count >= 2 Then
                Dim referenceShape As Shape = dw.Selection.ShapeRange.Item(1)
                Dim referenceShapeCenterX As Integer = CInt(referenceShape.Left + referenceShape.Width / 2)
                Dim referenceShapeCenterY As Integer = CInt(referenceShape.Top + referenceShape.Height / 2)
                Dim rotationInRadians As Double = referenceShape.Rotation * Math.PI / 180
                Dim corner1X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner1Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner2X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) + referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner2Y = CInt(referenceShapeCenterY - referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner3X = CInt(referenceShapeCenterX - referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner3Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) - referenceShape.Width / 2 * Math.Sin(rotationInRadians))
                Dim corner4X = CInt(referenceShapeCenterX + referenceShape.Width / 2 * Math.Cos(rotationInRadians) - referenceShape.Height / 2 * Math.Sin(rotationInRadians))
                Dim corner4Y = CInt(referenceShapeCenterY + referenceShape.Height / 2 * Math.Cos(rotationInRadians) + referenceShape.Width / 2 * Math.Sin(rotationInRadians))

                referenceShape = Nothing
                ' The smallest corner X is the leftmost point of the reference. For the rotated
                ' example above it is 40.
                Dim lowestCoord As Integer = Math.Min(corner1X, corner2X)
                lowestCoord = Math.Min(lowestCoord, corner3X)
                lowestCoord = Math.Min(lowestCoord, corner4X)
                Dim shpCpt As Integer = 2
                Dim countPivotedShape As Integer = 0
                Do While shpCpt < dw.Selection.ShapeRange.Count + 1
                    Dim currentShape As Shape = dw.Selection.ShapeRange.Item(shpCpt)
                    If lowestCoord < currentShape.Left + currentShape.Width Then
                        If currentShape.Rotation = 0 Then
                            ' The right edge must be saved before Left changes so the width can be
                            ' rebuilt from it. Example: with target 40, a shape at Left 100 and
                            ' width 20 keeps its right edge at 120 and becomes Left 40, width 80.
                            Dim shapeRight As Integer = CInt(currentShape.Left + currentShape.Width)
                            currentShape.Left = lowestCoord
                            currentShape.Width = shapeRight - currentShape.Left
                        Else
                            countPivotedShape += 1
                        End If
                    End If
                    currentShape = Nothing
                    shpCpt += 1
                Loop
                If countPivotedShape = 1 Then
                    MsgBox(My.Resources.ResourceManager.GetString("PivotedShapeIgnored"))
                ElseIf countPivotedShape > 1 Then
                    MsgBox(String.Format(My.Resources.ResourceManager.GetString("PivotedShapesIgnored"), countPivotedShape))
                End If
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
        End If
    End Sub

End Class

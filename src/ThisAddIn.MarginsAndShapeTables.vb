' Commands that act on the PowerPoint selection in the active editing window. They raise or lower
' text-frame margins and paragraph spacing, build a grid of rectangles and separator lines that
' looks like a table, and pass column or row distribution to a ShapeTable built from the selected
' shapes. Every command first checks AccessGranted, then gets the window through
' GetActiveEditingDocWindow, and writes a telemetry entry only once a window is found. The margin
' and spacing commands walk the selected shapes, the members of selected groups and the cells of
' selected tables. The two table builders read their options from a ShapesTableForm dialog and add
' each new shape to the window selection as they make it. They group that selection at the end, so
' it must be cleared before building starts.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Core

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Widens all four text margins by vDelta points in three places: on each selected shape with a
    ''' text frame, on the text-bearing members of selected groups, and on the selected cells of
    ''' selected tables. A shape can match more than one of the three checks, and each check that
    ''' matches applies its own increase.
    ''' </summary>
    Public Sub IncreaseInternalMargins()

        ' Returns without touching the selection when access is not granted, and nothing is logged
        ' in that case.
        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        ' With no active editing window there is no selection to work on. The telemetry entry is
        ' written only when the command will go on.
        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("IncreaseInternalMargins", Journal.EntryType.Telemetry)
        End If

        ' Step in points added to each margin. ReduceInternalMargins uses the same value, so an
        ' increase followed by a decrease restores the margin; a decrease followed by an increase
        ' does so only if no clamping at zero happened.
        Const vDelta As Double = 2.8346456693

        ' Only a shape selection is handled. Text or slide selections end the command here.
        If theDoc.Selection.Type <> PpSelectionType.ppSelectionShapes Then
            Exit Sub
        End If

        If theDoc.Selection.ShapeRange.Count < 1 Then
            Exit Sub
        End If

        ' Each selected shape is checked on its own, so a mixed selection of text boxes, groups
        ' and tables is handled in one pass.
        For Each theShape As Shape In theDoc.Selection.ShapeRange
            If theShape.HasTextFrame Then

                With theShape.TextFrame2
                    .MarginLeft = Math.Max(.MarginLeft + vDelta, 0)
                    .MarginTop = Math.Max(.MarginTop + vDelta, 0)
                    .MarginRight = Math.Max(.MarginRight + vDelta, 0)
                    .MarginBottom = Math.Max(.MarginBottom + vDelta, 0)
                End With

            End If

            'riezolvarea cazului textboxurilor grupate si smartart care au fost mutate in grouped shape dupa desfacere
            If theShape.Type = MsoShapeType.msoGroup Then
                ' Members of a selected group are adjusted one by one. If any member throws,
                ' Continue For moves to the next selected shape, so the remaining members and the
                ' table step below are skipped for this group.
                Try
                    For Each sh As Shape In theShape.GroupItems
                        If sh.HasTextFrame Then
                            With sh.TextFrame2
                                .MarginLeft = Math.Max(.MarginLeft + vDelta, 0)
                                .MarginTop = Math.Max(.MarginTop + vDelta, 0)
                                .MarginRight = Math.Max(.MarginRight + vDelta, 0)
                                .MarginBottom = Math.Max(.MarginBottom + vDelta, 0)
                            End With
                        End If
                    Next
                Catch ex As Exception
                    Continue For
                End Try
            End If

            ' Tables are walked cell by cell with 1-based row and column indexes. Only cells whose
            ' Selected flag is set are changed.
            If theShape.HasTable = MsoTriState.msoTrue Then
                Dim theRow As Integer
                Dim theColumn As Integer
                Dim theCell As Cell

                With theShape.Table
                    For theRow = 1 To .Rows.Count
                        For theColumn = 1 To .Columns.Count
                            theCell = .Cell(theRow, theColumn)

                            If theCell.Shape.HasTextFrame Then

                                If theCell.Selected Then
                                    With theCell.Shape.TextFrame2
                                        .MarginLeft = Math.Max(.MarginLeft + vDelta, 0)
                                        .MarginTop = Math.Max(.MarginTop + vDelta, 0)
                                        .MarginRight = Math.Max(.MarginRight + vDelta, 0)
                                        .MarginBottom = Math.Max(.MarginBottom + vDelta, 0)
                                    End With
                                End If

                            End If
                        Next
                    Next
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same selection walk as IncreaseInternalMargins, but each margin is lowered by vDelta and
    ''' kept at zero or above.
    ''' </summary>
    Public Sub ReduceInternalMargins()

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("ReduceInternalMargins", Journal.EntryType.Telemetry)
        End If

        Const vDelta As Double = 2.8346456693

        If theDoc.Selection.Type <> PpSelectionType.ppSelectionShapes Then
            Exit Sub
        End If

        If theDoc.Selection.ShapeRange.Count < 1 Then
            Exit Sub
        End If

        For Each theShape As Shape In theDoc.Selection.ShapeRange
            If theShape.HasTextFrame Then

                With theShape.TextFrame2
                    ' Clamping matters on this path. A margin of 7.2 points becomes about 4.37,
                    ' while a margin of 2.0 would go below zero, so Math.Max sets it to 0.
                    .MarginLeft = Math.Max(.MarginLeft - vDelta, 0)
                    .MarginTop = Math.Max(.MarginTop - vDelta, 0)
                    .MarginRight = Math.Max(.MarginRight - vDelta, 0)
                    .MarginBottom = Math.Max(.MarginBottom - vDelta, 0)
                End With

            End If

            'riezolvarea cazului textboxurilor grupate si smartart care au fost mutate in grouped shape dupa desfacere
            If theShape.Type = MsoShapeType.msoGroup Then
                ' Same group handling as the increase path: an exception in any member skips the
                ' rest of the group and the table step for this shape.
                Try
                    For Each sh As Shape In theShape.GroupItems
                        If sh.HasTextFrame Then
                            With sh.TextFrame2
                                .MarginLeft = Math.Max(.MarginLeft - vDelta, 0)
                                .MarginTop = Math.Max(.MarginTop - vDelta, 0)
                                .MarginRight = Math.Max(.MarginRight - vDelta, 0)
                                .MarginBottom = Math.Max(.MarginBottom - vDelta, 0)
                            End With
                        End If
                    Next
                Catch ex As Exception
                    Continue For
                End Try
            End If

            ' As in the increase path, only cells reporting Selected are reduced.
            If theShape.HasTable = MsoTriState.msoTrue Then
                Dim theRow As Integer
                Dim theColumn As Integer
                Dim theCell As Cell

                With theShape.Table
                    For theRow = 1 To .Rows.Count
                        For theColumn = 1 To .Columns.Count
                            theCell = .Cell(theRow, theColumn)

                            If theCell.Shape.HasTextFrame Then

                                If theCell.Selected Then
                                    With theCell.Shape.TextFrame2
                                        .MarginLeft = Math.Max(.MarginLeft - vDelta, 0)
                                        .MarginTop = Math.Max(.MarginTop - vDelta, 0)
                                        .MarginRight = Math.Max(.MarginRight - vDelta, 0)
                                        .MarginBottom = Math.Max(.MarginBottom - vDelta, 0)
                                    End With
                                End If

                            End If
                        Next
                    Next
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' When increase is True, spDelta is added to SpaceAfter only. When it is False, both
    ''' SpaceBefore and SpaceAfter drop by spDelta, floored at zero. A text selection acts on the
    ''' paragraphs of the selected range. A shape selection acts on every paragraph of each shape's
    ''' text, of group members, and of all table cells whether selected or not.
    ''' </summary>
    Public Sub ChangeParagraphSpacing(ByVal increase As Boolean)

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("ChangeParagraphSpacing", Journal.EntryType.Telemetry)
        End If

        ' Step in points. Example for a decrease: SpaceBefore 4 is below 6 and is set to 0, while
        ' SpaceAfter 10 becomes 4.
        Dim spDelta As Single = 6

        ' For a text selection the paragraphs come from the selected text range rather than from
        ' whole shapes.
        If theDoc.Selection.Type = PpSelectionType.ppSelectionText Then

            ' Selection.TextRange2 is read again on each pass rather than kept in a variable.
            ' Paragraphs is indexed from 1 up to Count.
            For iPar = 1 To theDoc.Selection.TextRange2.Paragraphs.Count
                With theDoc.Selection.TextRange2.Paragraphs(iPar)
                    If increase Then
                        .ParagraphFormat.SpaceAfter += spDelta
                    Else
                        ' The value is compared before subtracting, so anything under spDelta is
                        ' set to 0 instead of going negative.
                        If .ParagraphFormat.SpaceBefore >= spDelta Then
                            .ParagraphFormat.SpaceBefore -= spDelta
                        Else
                            .ParagraphFormat.SpaceBefore = 0
                        End If
                        If .ParagraphFormat.SpaceAfter >= spDelta Then
                            .ParagraphFormat.SpaceAfter -= spDelta
                        Else
                            .ParagraphFormat.SpaceAfter = 0
                        End If
                    End If
                End With
            Next
        ElseIf theDoc.Selection.Type = PpSelectionType.ppSelectionShapes Then

            For Each pptShape As Shape In theDoc.Selection.ShapeRange

                ' Both HasTextFrame and HasText must be msoTrue, so empty text frames are skipped
                ' here.
                If pptShape.HasTextFrame = MsoTriState.msoTrue Then
                    If pptShape.TextFrame2.HasText = MsoTriState.msoTrue Then
                        With pptShape.TextFrame2.TextRange
                            For iPar = 1 To .Paragraphs.Count
                                With .Paragraphs(iPar)
                                    If increase Then
                                        .ParagraphFormat.SpaceAfter += spDelta
                                    Else
                                        If .ParagraphFormat.SpaceBefore >= spDelta Then
                                            .ParagraphFormat.SpaceBefore -= spDelta
                                        Else
                                            .ParagraphFormat.SpaceBefore = 0
                                        End If
                                        If .ParagraphFormat.SpaceAfter >= spDelta Then
                                            .ParagraphFormat.SpaceAfter -= spDelta
                                        Else
                                            .ParagraphFormat.SpaceAfter = 0
                                        End If
                                    End If
                                End With
                            Next
                        End With
                    End If
                End If

                'riezolvarea cazului textboxurilor grupate si smartart care au fost mutate in grouped shape dupa desfacere
                If pptShape.Type = MsoShapeType.msoGroup Then
                    ' Group members are checked only with HasTextFrame, not HasText, before their
                    ' paragraphs are walked. An exception from any member moves on to the next
                    ' selected shape and skips the table step for this one.
                    Try
                        For Each sh As Shape In pptShape.GroupItems
                            If sh.HasTextFrame Then
                                With sh.TextFrame2.TextRange
                                    For iPar = 1 To .Paragraphs.Count
                                        With .Paragraphs(iPar)
                                            If increase Then
                                                .ParagraphFormat.SpaceAfter += spDelta
                                            Else
                                                If .ParagraphFormat.SpaceBefore >= spDelta Then
                                                    .ParagraphFormat.SpaceBefore -= spDelta
                                                Else
                                                    .ParagraphFormat.SpaceBefore = 0
                                                End If
                                                If .ParagraphFormat.SpaceAfter >= spDelta Then
                                                    .ParagraphFormat.SpaceAfter -= spDelta
                                                Else
                                                    .ParagraphFormat.SpaceAfter = 0
                                                End If
                                            End If
                                        End With
                                    Next
                                End With
                            End If
                        Next
                    Catch ex As Exception
                        Continue For
                    End Try
                End If

                ' Every cell with text is changed here, not only selected cells, which is
                ' different from the margin commands.
                If pptShape.HasTable = MsoTriState.msoTrue Then
                    Dim theRow As Integer
                    Dim theColumn As Integer
                    Dim theCell As Cell

                    With pptShape.Table
                        For theRow = 1 To .Rows.Count
                            For theColumn = 1 To .Columns.Count
                                theCell = .Cell(theRow, theColumn)

                                If theCell.Shape.HasTextFrame = MsoTriState.msoTrue Then
                                    If theCell.Shape.TextFrame2.HasText = MsoTriState.msoTrue Then
                                        With theCell.Shape.TextFrame2.TextRange
                                            For iPar = 1 To .Paragraphs.Count
                                                With .Paragraphs(iPar)
                                                    If increase Then
                                                        .ParagraphFormat.SpaceAfter += spDelta
                                                    Else
                                                        If .ParagraphFormat.SpaceBefore >= spDelta Then
                                                            .ParagraphFormat.SpaceBefore -= spDelta
                                                        Else
                                                            .ParagraphFormat.SpaceBefore = 0
                                                        End If
                                                        If .ParagraphFormat.SpaceAfter >= spDelta Then
                                                            .ParagraphFormat.SpaceAfter -= spDelta
                                                        Else
                                                            .ParagraphFormat.SpaceAfter = 0
                                                        End If
                                                    End If
                                                End With
                                            Next
                                        End With
                                    End If
                                End If
                            Next
                        Next
                    End With
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds a grid of rectangles column by column from the dialog options, with optional row
    ''' headers, column headers and separator lines placed in extra gaps between cells. Shapes are
    ''' added to the selection as they are made and grouped at the end. The dialog values are saved
    ''' back whatever the dialog result was.
    ''' </summary>
    Public Sub CreateShapesTable2()

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("CreateShapesTable", Journal.EntryType.Telemetry)
        End If

        Dim ShapesTableForm As New ShapesTableForm
        ' The dialog controls are filled from stored settings before it is shown, and
        ' SaveValueToSettings writes them back at the end.
        ShapesTableForm.LoadValuesFromSettings()
        ShapesTableForm.ShowDialog()

        If ShapesTableForm.result = ShapesTableForm.FormResults.createTable Then

            Dim theSlide As Slide
            theSlide = theDoc.View.Slide
            If Not theSlide Is Nothing Then

                Dim defaultCellData As String = "..."

                Dim cellSpacing As Integer
                ' The dialog gives spacing in centimeters. It is converted to points, rounded into
                ' the Integer, and then kept between 5 and 50 points.
                cellSpacing = Utilities.CentimetersToPoints(ShapesTableForm.DefaultSpacingSpin.Value)
                If cellSpacing < 5 Then cellSpacing = 5
                If cellSpacing > 50 Then cellSpacing = 50

                Dim cellHeight As Single
                Dim cellWidth As Single
                ' The usable area is the slide minus 50 points on the left and right and 100
                ' points on the top and bottom. On a 960 by 540 slide this leaves 860 by 340
                ' points.
                Dim topOffset As Integer = 100
                Dim leftOffset As Integer = 50
                Dim colsNumber As Integer
                Dim rowsNumber As Integer
                Dim slideWidth As Integer = theDoc.Presentation.PageSetup.SlideWidth - leftOffset * 2
                Dim slideHeight As Integer = theDoc.Presentation.PageSetup.SlideHeight - topOffset * 2
                Dim offset_Y As Single = 0
                Dim offset_X As Single = 0

                colsNumber = CInt(ShapesTableForm.ColCountSpin.Value)
                ' Only negative counts fall back to 5. A count of zero passes through.
                If colsNumber < 0 Then colsNumber = 5
                ' There can be one vertical separator between each pair of adjacent columns, and
                ' each one uses an extra gap in the width budget.
                Dim vertSeparatorsCount As Integer = colsNumber - 1
                If ShapesTableForm.VerticalSeparatorsCB.Checked = False Then vertSeparatorsCount = 0

                rowsNumber = CInt(ShapesTableForm.RowCountSpin.Value)
                If rowsNumber < 0 Then rowsNumber = 5
                Dim horSeparatorsCount As Integer = rowsNumber - 1
                If ShapesTableForm.HorizontalSeparatorsCB.Checked = False Then horSeparatorsCount = 0

                ' The width budget is shared by the cells and (columns + separators - 1) gaps.
                ' Example: 860 points, 3 columns, 2 separators and spacing 10 give (860 - 10 * 4)
                ' / 3, about 273.3 points per cell.
                cellWidth = ((slideWidth - offset_X) - cellSpacing * (colsNumber + vertSeparatorsCount - 1)) / colsNumber
                ' A fallback size of 25 points applies when the gaps alone use up all the space.
                If cellWidth <= 0 Then cellWidth = 25

                ' Example: 340 points, 4 rows, 3 horizontal separators and spacing 10 give (340 -
                ' 10 * 6) / 4 = 70 points per cell.
                cellHeight = ((slideHeight - offset_Y) - cellSpacing * (rowsNumber + horSeparatorsCount - 1)) / rowsNumber
                If cellHeight <= 0 Then cellHeight = 25
                ' The selection is cleared first because every created shape is added to it and
                ' the whole selection is grouped at the end. Any shapes already selected would
                ' otherwise be grouped too.
                theDoc.Selection.Unselect()

                Dim horIdx As Integer = 0
                Dim verIdx As Integer = 0
                Dim currentX As Single = leftOffset
                Dim currentY As Single = topOffset
                Dim currentY_1st As Single
                Dim theRect, theLine As Shape

                'vertical (left to right)
                While horIdx < colsNumber
                    currentY = topOffset
                    verIdx = 0
                    'vertical  (from up to down)
                    While verIdx < rowsNumber
                        ' The outer loop moves currentX across the columns, and the inner loop
                        ' moves currentY down the rows of one column.
                        theRect = theSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, currentX, currentY, cellWidth, cellHeight)
                        ' msoFalse adds the rectangle to the current selection instead of
                        ' replacing it. This is how the new shapes are gathered for grouping.
                        theRect.Select(MsoTriState.msoFalse)

                        mVisualStyle.ShapeTableStyle.StyleCell(theRect)

                        ' Column 0 gets the row-header text and style. When column headers are
                        ' also on, the top-left cell is then overwritten with the column-header
                        ' text and style.
                        If horIdx = 0 AndAlso ShapesTableForm.RowHeadersCB.Checked = True Then
                            theRect.TextFrame2.TextRange.Text = My.Resources.ResourceManager.GetString("RowHeader")
                            mVisualStyle.ShapeTableStyle.StyleRowHeader(theRect)
                        End If

                        If ShapesTableForm.ColumnHeadersCB.Checked = True Then
                            If verIdx = 0 Then
                                theRect.TextFrame2.TextRange.Text = My.Resources.ResourceManager.GetString("ColumnHeader")
                                mVisualStyle.ShapeTableStyle.StyleColHeader(theRect)
                            End If
                        End If


                        ' Cells left without header text get the placeholder text.
                        If String.IsNullOrEmpty(theRect.TextFrame2.TextRange.Text) Then
                            theRect.TextFrame2.TextRange.Text = defaultCellData
                        End If

                        ' currentY now points one gap below this rectangle, which is where a
                        ' horizontal separator goes if one is drawn.
                        currentY = currentY + cellSpacing + cellHeight

                        ' This is written for every row of the first column, so afterwards it
                        ' holds the top of that column's last row. It is read only when there is a
                        ' single row, and then it equals the first rectangle's top.
                        If horIdx = 0 Then
                            currentY_1st = theRect.Top
                        End If

                        If horSeparatorsCount > 0 Then
                            ' Horizontal lines are added only while building the last column. Each
                            ' runs from lineLeft to the right edge of that column, and none is
                            ' drawn after the last row.
                            If horIdx = (colsNumber - 1) Then
                                ' With row headers on and the through-header box unchecked, the
                                ' line starts at the second column. It moves one gap further right
                                ' when vertical separators are on.
                                Dim lineLeft As Single
                                lineLeft = leftOffset
                                If ShapesTableForm.HorSepsThroughRowHeaderCB.Checked = False And ShapesTableForm.RowHeadersCB.Checked Then
                                    lineLeft = lineLeft + cellWidth + cellSpacing

                                    'correct line left margin based on row header column separators
                                    If vertSeparatorsCount <> 0 Then
                                        lineLeft = lineLeft + cellSpacing
                                    End If

                                End If


                                ' No separator is drawn after the last row. Example with 70-point
                                ' cells and spacing 10: the first line sits at 100 + 70 + 10 =
                                ' 180, and the next row starts at 190.
                                If verIdx < (rowsNumber - 1) Then
                                    theLine = theSlide.Shapes.AddLine(lineLeft, currentY, currentX + cellWidth, currentY)
                                    theLine.Select(MsoTriState.msoFalse)
                                    mVisualStyle.ShapeTableStyle.StyleSeparator(theLine)

                                    If ShapesTableForm.ColumnHeadersCB.Checked Then
                                        If verIdx = 0 Then
                                            mVisualStyle.ShapeTableStyle.StyleColHeaderSeparator(theLine)
                                        End If
                                    End If

                                End If
                            End If

                            ' The extra gap after each row is added in every column, whether a
                            ' line is drawn there or not. This keeps the rows of all columns level
                            ' with the separator positions.
                            currentY = currentY + cellSpacing
                        End If

                        verIdx = verIdx + 1
                    End While

                    ' Moves to the next column. When a vertical separator follows, it sits at this
                    ' new currentX and one more gap is added after it.
                    currentX = currentX + cellSpacing + cellWidth
                    Dim vertSepBelowColHeader As Boolean = Not ShapesTableForm.VertSepsThroughColHeaderCB.Checked
                    If vertSeparatorsCount > 0 Then

                        If horIdx < colsNumber - 1 Then
                            ' No separator is drawn right after the row-header column, and
                            ' currentX does not take the extra gap there.
                            If Not (horIdx = 0 And ShapesTableForm.RowHeadersCB.Checked = True) Then
                                Dim lineTop As Single = topOffset
                                ' lineBottom is the bottom of the last row. Example: 100 + 4 * 70
                                ' + (4 + 3 - 1) * 10 = 440, which is topOffset plus the 340-point
                                ' usable height.
                                Dim lineBottom As Single = lineTop + rowsNumber * cellHeight + (rowsNumber + horSeparatorsCount - 1) * cellSpacing

                                ' vertSepBelowColHeader is true when the through-header box is
                                ' unchecked. The line then starts below the header row and its gap,
                                ' plus the gap below the header line when horizontal separators are
                                ' on.
                                If vertSepBelowColHeader = True Then
                                    If ShapesTableForm.ColumnHeadersCB.Checked = True Then
                                        lineTop = lineTop + cellHeight
                                        lineTop = lineTop + cellSpacing
                                        If horSeparatorsCount > 0 Then
                                            lineTop = lineTop + cellSpacing
                                        End If
                                    End If
                                End If

                                ' With a single row that is also the header row, a start below the
                                ' header can fall under lineBottom. So the line is set to span
                                ' just that row, from currentY_1st to topOffset + cellHeight.
                                If rowsNumber = 1 And ShapesTableForm.ColumnHeadersCB.Checked = True Then
                                    lineTop = currentY_1st
                                    lineBottom = topOffset + cellHeight
                                End If

                                theLine = theSlide.Shapes.AddLine(currentX, lineTop, currentX, lineBottom)
                                theLine.Select(MsoTriState.msoFalse)
                                mVisualStyle.ShapeTableStyle.StyleSeparator(theLine)
                                currentX = currentX + cellSpacing
                            End If
                        End If

                    End If

                    horIdx = horIdx + 1
                End While

            End If

            ' When more than one shape was gathered in the selection, they are grouped and the new
            ' group is selected.
            If theDoc.Selection.ShapeRange.Count > 1 Then
                theDoc.Selection.ShapeRange.Group().Select(MsoTriState.msoTrue)
            End If

        End If

        ' Settings are saved and the form is disposed even when the dialog was cancelled.
        ShapesTableForm.SaveValueToSettings()
        ShapesTableForm.Dispose()
        ShapesTableForm = Nothing

    End Sub

    ''' <summary>
    ''' Builds the rectangle grid slot by slot, taking spacing, borders and separator weight from
    ''' the visual style. Vertically, each slot holds a row of rectangles, a full-width separator,
    ''' or the column-header separator. Within a row, every second position becomes a vertical
    ''' separator slot when those are on.
    ''' </summary>
    Public Sub CreateShapesTable()

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("CreateShapesTable", Journal.EntryType.Telemetry)
        End If

        Dim ShapesTableForm As New ShapesTableForm

        ShapesTableForm.ShowDialog()

        If ShapesTableForm.result = ShapesTableForm.FormResults.createTable Then
            Dim theSlide As Slide
            theSlide = theDoc.View.Slide

            Dim defaultCellData As String = "..."

            ' The gap between neighbours is twice the style's external cell margin, converted to
            ' Integer by CInt.
            Dim cellSpacing As Integer = CInt(mVisualStyle.ShapeTableStyle.cellExternalMargin * 2)

            Dim cellHeight As Integer
            Dim cellWidth As Integer
            Dim topOffset As Integer = 100
            Dim leftOffset As Integer = 50
            Dim slideWidth As Integer = theDoc.Presentation.PageSetup.SlideWidth - leftOffset * 2
            Dim slideHeight As Integer = theDoc.Presentation.PageSetup.SlideHeight - topOffset * 2

            'Rows
            Dim rowsNumber As Integer
            rowsNumber = CInt(ShapesTableForm.RowCountSpin.Value)
            ' Counts below 1 fall back to 5.
            If rowsNumber < 1 Then rowsNumber = 5

            ' Separator slots between rows: rowsNumber - 1 when horizontal separators are on.
            ' Otherwise there is one slot for the column-header separator when headers are on, and
            ' none if not.
            Dim horSepsCount As Integer
            If ShapesTableForm.HorizontalSeparatorsCB.Checked Then
                horSepsCount = rowsNumber - 1
            ElseIf ShapesTableForm.ColumnHeadersCB.Checked Then
                horSepsCount = 1
            Else
                horSepsCount = 0
            End If

            Dim totalRowsCount As Integer
            ' Example: 3 rows with horizontal separators give 2 separator slots and 5 slots in
            ' all, in the order row, separator, row, separator, row. With column headers, slot 2
            ' is the header separator.
            totalRowsCount = rowsNumber + horSepsCount

            'Columns
            Dim colsNumber As Integer
            colsNumber = CInt(ShapesTableForm.ColCountSpin.Value)
            If colsNumber < 1 Then colsNumber = 5

            Dim vertSepsCount As Integer
            If ShapesTableForm.VerticalSeparatorsCB.Checked Then
                vertSepsCount = colsNumber - 1
            Else
                vertSepsCount = 0
            End If

            Dim totalColsCount As Integer
            ' Example: 3 columns with vertical separators give 5 positions per row: rectangle,
            ' separator, rectangle, separator, rectangle.
            totalColsCount = colsNumber + vertSepsCount

            Dim separatorWeight As Integer = mVisualStyle.ShapeTableStyle.separatorLineWeight

            Dim cellOuterWidth As Integer
            ' The separator weights and (positions - 1) gaps are taken from the usable width, and
            ' the rest is split among the rectangles and rounded by CInt. Example: 860 points,
            ' weight 1, spacing 8 and 3 columns with separators give (860 - 2 - 4 * 8) / 3, about
            ' 275.3, so 275.
            cellWidth = CInt((slideWidth - separatorWeight * vertSepsCount - (totalColsCount - 1) * cellSpacing) / colsNumber)
            ' When cells have borders, positions use an outer size that adds the border line
            ' weight on both sides. The rectangles are still created at cellWidth and cellHeight.
            If mVisualStyle.ShapeTableStyle.cellBorder = MsoTriState.msoTrue Then
                cellOuterWidth = cellWidth + 2 * mVisualStyle.TextBoxStyle.LineWeight
            Else
                cellOuterWidth = cellWidth
            End If

            'Rows
            Dim cellOuterHeight As Integer
            ' The same budget is applied vertically, with the separator slots counted in
            ' totalRowsCount.
            cellHeight = CInt((slideHeight - separatorWeight * horSepsCount - (totalRowsCount - 1) * cellSpacing) / rowsNumber)
            If mVisualStyle.ShapeTableStyle.cellBorder = MsoTriState.msoTrue Then
                cellOuterHeight = cellHeight + 2 * mVisualStyle.TextBoxStyle.LineWeight
            Else
                cellOuterHeight = cellHeight
            End If

            Dim firstBodyRowNumber As Integer
            Dim vertSepTop As Integer
            If ShapesTableForm.ColumnHeadersCB.Checked Then
                firstBodyRowNumber = 2
            Else
                firstBodyRowNumber = 1
            End If
            ' With column headers on, vertical separators start below the header row and its
            ' separator: topOffset + outer height + gap + separator weight + gap. Without column
            ' headers firstBodyRowNumber is 1, so this stays at topOffset.
            vertSepTop = topOffset + (cellOuterHeight + cellSpacing + separatorWeight + cellSpacing) * (firstBodyRowNumber - 1)

            ' Cleared so that only the shapes made below end up in the selection that is grouped
            ' at the end.
            theDoc.Selection.Unselect()

            Dim rectRowsPlaced, separatorSlotsPlaced As Integer
            Dim lncounter, cellCounter, rectCounter, vertSepsPlaced As Integer
            Dim theRect As Shape = Nothing

            lncounter = 1
            rectRowsPlaced = 0
            separatorSlotsPlaced = 0

            ' Each pass fills one line slot out of totalRowsCount. A slot is a row of rectangles, a
            ' full-width horizontal separator, or the column-header separator. rectRowsPlaced counts
            ' the rectangle rows placed and separatorSlotsPlaced counts the separator slots placed.
            ' Every top below is derived from both counts, so each branch must advance exactly one
            ' of them.
            While (lncounter < totalRowsCount + 1)
                cellCounter = 1
                rectCounter = 0
                vertSepsPlaced = 0

                ' With column headers, slot 2 is always the header separator, whether horizontal
                ' separators are on or not. It advances separatorSlotsPlaced the same way a full
                ' separator does.
                If ShapesTableForm.ColumnHeadersCB.Checked And lncounter = 2 Then
                    While cellCounter < colsNumber + 1

                        Dim cl_left As Integer
                        If ShapesTableForm.VerticalSeparatorsCB.Checked Then
                            ' These lefts match the rectangle lefts of a row with separators,
                            ' where each step is an outer width, a gap, the separator weight and a
                            ' gap. Example with 275, 8 and 1: 50, then 342.
                            cl_left = leftOffset + rectCounter * (cellOuterWidth + cellSpacing + separatorWeight + cellSpacing)
                        Else
                            cl_left = leftOffset + rectCounter * (cellOuterWidth + cellSpacing)
                        End If

                        Dim cl_top As Integer = topOffset + rectRowsPlaced * (cellOuterHeight + cellSpacing) + separatorSlotsPlaced * (separatorWeight + cellSpacing)
                        ' cl_top2 is computed exactly like cl_top, so the connector is horizontal
                        ' and runs cellWidth to the right under each header cell.
                        Dim cl_top2 As Integer = topOffset + rectRowsPlaced * (cellOuterHeight + cellSpacing) + separatorSlotsPlaced * (separatorWeight + cellSpacing)

                        Dim addHeaderSeparator As Boolean = True
                        ' No header separator is drawn under the row-header cell. rectCounter
                        ' still advances so the later connectors stay aligned.
                        If ShapesTableForm.RowHeadersCB.Checked And cellCounter = 1 Then
                            addHeaderSeparator = False
                        End If

                        If addHeaderSeparator Then
                            theRect = theSlide.Shapes.AddConnector(MsoConnectorType.msoConnectorStraight, cl_left, cl_top, cl_left + cellWidth, cl_top2)
                            theRect.Select(MsoTriState.msoFalse)
                            mVisualStyle.ShapeTableStyle.StyleColHeaderSeparator(theRect)
                        End If

                        rectCounter = rectCounter + 1
                        cellCounter = cellCounter + 1

                    End While

                    separatorSlotsPlaced = separatorSlotsPlaced + 1
                Else
                    ' When horizontal separators are on, even slots become connectors across the
                    ' full usable width, at the top the next row would have. With column headers,
                    ' the branch above takes slot 2 first.
                    If ShapesTableForm.HorizontalSeparatorsCB.Checked And lncounter Mod 2 = 0 Then

                        'a horizontal separator line
                        theRect = theSlide.Shapes.AddConnector(MsoConnectorType.msoConnectorStraight, leftOffset, topOffset + rectRowsPlaced * (cellOuterHeight + cellSpacing) + separatorSlotsPlaced * (separatorWeight + cellSpacing), leftOffset + slideWidth, topOffset + rectRowsPlaced * (cellOuterHeight + cellSpacing) + separatorSlotsPlaced * (separatorWeight + cellSpacing))
                        theRect.Select(MsoTriState.msoFalse)
                        mVisualStyle.ShapeTableStyle.StyleSeparator(theRect)
                        separatorSlotsPlaced = separatorSlotsPlaced + 1
                    Else

                        'a row of rectangle shapes
                        While cellCounter < totalColsCount + 1
                            Dim cl_top, cl_left As Integer
                            ' The left is derived from the rectangles and separators already
                            ' placed in this row. Example with width 275, weight 1 and spacing 8:
                            ' the separator in position 2 sits at 50 + 275 + 8 = 333, and the
                            ' rectangle in position 3 at 50 + 275 + 1 + 2 * 8 = 342.
                            cl_left = leftOffset + rectCounter * cellOuterWidth + vertSepsPlaced * separatorWeight + (rectCounter + vertSepsPlaced) * cellSpacing

                            ' The top is derived from the rectangle rows and separator slots
                            ' already placed. With outer height h, gap s and weight w, the row
                            ' after a header row and its separator starts at topOffset + (h + s) +
                            ' (w + s).
                            cl_top = topOffset + rectRowsPlaced * (cellOuterHeight + cellSpacing) + separatorSlotsPlaced * (separatorWeight + cellSpacing)

                            ' Vertical separators are drawn only while building the first row
                            ' under the header: row 0 without column headers, row 1 with them.
                            ' Each one spans from vertSepTop to the bottom of the usable
                            ' area, so it is added once. In the other rows the separator slot only
                            ' advances vertSepsPlaced to keep the spacing.
                            Dim addVertSeparator As Boolean = ShapesTableForm.VerticalSeparatorsCB.Checked And rectRowsPlaced = firstBodyRowNumber - 1

                            ' Even positions in a row are separator slots when vertical separators
                            ' are on. Otherwise every position is a rectangle, and totalColsCount
                            ' equals colsNumber.
                            If ((cellCounter Mod 2) = 0) And ShapesTableForm.VerticalSeparatorsCB.Checked Then
                                If addVertSeparator Then
                                    theRect = theSlide.Shapes.AddConnector(MsoConnectorType.msoConnectorStraight, cl_left, vertSepTop, cl_left, topOffset + slideHeight)
                                    theRect.Select(MsoTriState.msoFalse)
                                    mVisualStyle.ShapeTableStyle.StyleSeparator(theRect)
                                    vertSepsPlaced = vertSepsPlaced + 1
                                Else
                                    vertSepsPlaced = vertSepsPlaced + 1
                                End If
                            Else
                                theRect = theSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, cl_left, cl_top, cellWidth, cellHeight)
                                theRect.TextFrame2.TextRange.Text = defaultCellData

                                ' The first rectangle of a row is styled as a row header when that
                                ' box is checked, and the rest as plain cells.
                                If cellCounter = 1 And ShapesTableForm.RowHeadersCB.Checked Then
                                    mVisualStyle.ShapeTableStyle.StyleRowHeader(theRect)
                                Else
                                    mVisualStyle.ShapeTableStyle.StyleCell(theRect)
                                End If

                                ' Slot 1 is the header row. Column-header styling is applied on
                                ' top of the row-header or cell style, so the top-left cell gets
                                ' both.
                                If lncounter = 1 And ShapesTableForm.ColumnHeadersCB.Checked Then
                                    mVisualStyle.ShapeTableStyle.StyleColHeader(theRect)
                                End If

                                ' Height and top are set again after the style calls, so the
                                ' rectangle ends with the computed grid size and position.
                                theRect.Height = cellHeight
                                theRect.Top = cl_top
                                rectCounter = rectCounter + 1
                            End If

                            ' Adds the latest shape to the selection without replacing it. In a
                            ' separator slot that draws nothing, this is the previous shape again.
                            If Not IsNothing(theRect) Then
                                theRect.Select(MsoTriState.msoFalse)
                            End If

                            cellCounter = cellCounter + 1
                        End While

                        ' Counted once per rectangle row, after all of its positions are filled.
                        rectRowsPlaced = rectRowsPlaced + 1
                    End If
                End If

                lncounter = lncounter + 1
            End While

            ' Releases the COM wrapper held by theRect once building is done.
            If Marshal.IsComObject(theRect) Then Marshal.ReleaseComObject(theRect)
            theRect = Nothing

            Dim theGroup As Shape = Nothing

            ' The shapes gathered in the selection are grouped only when there are two or more.
            If theDoc.Selection.ShapeRange.Count > 1 Then
                theGroup = theDoc.Selection.ShapeRange.Group()
            End If

        End If
        ' The form is disposed whatever the dialog result was. This builder neither loads nor
        ' saves dialog settings.
        ShapesTableForm.Dispose()
        ShapesTableForm = Nothing

    End Sub

    ''' <summary>
    ''' Builds a ShapeTable from the selected shapes and asks it to distribute its columns.
    ''' ShapeTable decides what the selection holds, and an empty one ends the command.
    ''' </summary>
    Public Sub DistributeStColumns()

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("DistributeStColumns", Journal.EntryType.Telemetry)
        End If

        If theDoc.Selection.Type <> PpSelectionType.ppSelectionShapes Then
            Exit Sub
        End If

        If theDoc.Selection.ShapeRange.Count <= 0 Then
            Exit Sub
        End If

        Dim mShapeTable As ShapeTable = New ShapeTable(theDoc.Selection.ShapeRange)

        If mShapeTable.IsEmpty Then
            Exit Sub
        Else
            mShapeTable.DistributeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Read-only access to mDefaultStColumnSpacing.
    ''' </summary>
    Public ReadOnly Property DefaultStColumnSpacing As Single
        Get
            Return mDefaultStColumnSpacing
        End Get
    End Property

    ''' <summary>
    ''' Read-only access to mDefaultStRowSpacing.
    ''' </summary>
    Public ReadOnly Property DefaultStRowSpacing As Single
        Get
            Return mDefaultStRowSpacing
        End Get
    End Property

    ''' <summary>
    ''' Same flow as DistributeStColumns, ending in DistributeRows instead.
    ''' </summary>
    Public Sub DistributeStRows()

        If Not AccessGranted Then
            Exit Sub
        End If

        Dim theDoc As DocumentWindow = GetActiveEditingDocWindow()

        If IsNothing(theDoc) Then
            Exit Sub
        Else
            Utilities.Log("DistributeStRows", Journal.EntryType.Telemetry)
        End If

        If theDoc.Selection.Type <> PpSelectionType.ppSelectionShapes Then
            Exit Sub
        End If

        If theDoc.Selection.ShapeRange.Count <= 0 Then
            Exit Sub
        End If

        Dim mShapeTable As ShapeTable = New ShapeTable(theDoc.Selection.ShapeRange)

        If mShapeTable.IsEmpty Then
            Exit Sub
        Else
            mShapeTable.DistributeRows()
        End If
    End Sub

End Class

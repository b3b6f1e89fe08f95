' Groups PowerPoint shapes into a grid of TableCell entries, each wrapping an ExtendedShapeGroup
' with a row and a column index, and then reads, edits and re-lays-out that grid. CreateTable
' builds the cells from a ShapeRange in two passes: sorted by top to assign rows, then by left to
' assign columns. Wide lines get their own separator rows or columns. Queries recompute everything
' from mCells on each call, so RowCount and ColumnCount are highest indexes, not counts. Editing
' methods change shapes and indexes, then call RecomputeCells or the layout routines to close gaps
' and restack positions, and raise events for listeners.
Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Cells carry their own row and column numbers and nothing stores the grid shape separately, so
''' every count, row and column query scans mCells.
''' </summary>
Public Class ShapeTable

    ''' <summary>
    ''' Holds every cell. It is Nothing before CreateTable runs or after it finds only lines, and
    ''' IsEmpty treats that the same as an empty list.
    ''' </summary>
    Private Property mCells As List(Of TableCell)
    ''' <summary>
    ''' Used in two ways: as the top-distance tolerance that groups cells into one row in
    ''' CreateTable, and as the gap that InsertRow and AdjustRowHeight pass to FixRowLayout.
    ''' </summary>
    Private mVerticalSpacing As Single
    ''' <summary>
    ''' Column counterpart of mVerticalSpacing: the left-distance tolerance for grouping columns,
    ''' and the gap InsertColumn passes to FixColumnLayout.
    ''' </summary>
    Private mHorizontalSpacing As Single

#Region "Constructors / destructors"
    'default constructor
    Public Sub New()
        ReinitializeSpacings()
    End Sub

    'constructor from set of shapes and lines
    Public Sub New(ByRef shapeRange As PowerPoint.ShapeRange)
        ' Spacings are set first because CreateTable reads them as its row and column grouping
        ' thresholds.
        ReinitializeSpacings()
        CreateTable(shapeRange)
    End Sub

    'called by constructors
    Private Sub ReinitializeSpacings()
        ' Both defaults are 5 points; the Target*Spacing setters later accept values from 0 to 30.
        mVerticalSpacing = 5
        mHorizontalSpacing = 5
    End Sub
#End Region

#Region "Public basic functions"
    ''' <summary>
    ''' Returns the highest row index, not the number of rows: rows 0, 1 and 2 give 2, and an empty
    ''' table gives -1, so callers loop 0 To RowCount.
    ''' </summary>
    Public ReadOnly Property RowCount As Integer
        Get
            If IsEmpty = True Then
                Return -1
            End If
            If mCells.Count = 0 Then
                Return -1
            Else
                Return mCells.Max(Function(x) x.row)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counts rows, not indexes. With rows 0 to 4, where rows 1 and 3 are separator rows, the loop
    ''' visits five indexes and returns 3.
    ''' </summary>
    Public Function NonSeparatorsRowCount() As Integer
        If IsEmpty = True Then Return -1
        Dim counter As Integer = 0
        For s As Integer = 0 To RowCount
            If RowIsHorizontalSeparator(s) = False Then counter += 1
        Next
        Return counter
    End Function

    ''' <summary>
    ''' Like RowCount, this is the highest column index, or -1 when the table is empty.
    ''' </summary>
    Public ReadOnly Property ColumnCount As Integer
        Get
            If IsEmpty = True Then Return -1
            If mCells.Count = 0 Then
                Return -1
            Else
                Return mCells.Max(Function(x) x.column)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same counting as NonSeparatorsRowCount over columns. A column is skipped only when
    ''' ColumnIsVerticalSeparator holds for it.
    ''' </summary>
    Public Function NonSeparatorsColCount() As Integer
        If IsEmpty = True Then Return -1
        Dim counter As Integer = 0
        For s As Integer = 0 To ColumnCount
            If ColumnIsVerticalSeparator(s) = False Then counter += 1
        Next
        Return counter
    End Function

    ''' <summary>
    ''' True both when mCells was never created and when it holds no cells. Nearly every member
    ''' checks this first and returns a sentinel.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            If IsNothing(mCells) = True Then Return True
            If mCells.Count = 0 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Default property, so table(r, c) reads a cell. Find returns the first cell in mCells order
    ''' with that row and column, or Nothing when no cell sits there.
    ''' </summary>
    Default Public Property Cell(r As Integer, c As Integer) As TableCell
        Get
            If IsEmpty = True Then Return Nothing
            Return mCells.Find(Function(x) x.row = r And x.column = c)
        End Get
        Set(value As TableCell)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new list of the column's cells in mCells order. Nothing comes back only for an
    ''' empty table or an index outside 0..ColumnCount; an in-range index with no cells yields an
    ''' empty list.
    ''' </summary>
    Public Function Column(number As Integer) As List(Of TableCell)
        If IsEmpty = True Then Return Nothing
        If number < 0 Or number > ColumnCount Then Return Nothing
        Return mCells.FindAll(Function(x) x.column = number)
    End Function

    Public ReadOnly Property Row(number As Integer) As List(Of TableCell)
        Get
            If IsEmpty = True Then Return Nothing
            If number < 0 Or number > RowCount Then Return Nothing
            Return mCells.FindAll(Function(x) x.row = number)
        End Get
    End Property

    ''' <summary>
    ''' Maps an index that counts only non-separator columns to the real column. c2 tracks the
    ''' content columns seen so far, and a separator column undoes its increment. Example with
    ''' columns 0 content, 1 separator, 2 content and c = 1: c1 = 0 gives c2 = 0; c1 = 1 gives 1,
    ''' then back to 0; c1 = 2 gives 1, so Column(2) is returned.
    ''' </summary>
    Public Function ColumnThatIsNotASep(c As Integer) As List(Of TableCell)
        If IsEmpty = True Then Return Nothing
        If c > ColumnCount Then Return Nothing
        If c < 0 Then Return Nothing
        Dim c2 As Integer = -1
        For c1 = 0 To ColumnCount
            c2 += 1
            If ColumnIsVerticalSeparator(c1) = True Then
                c2 -= 1
            End If
            If c2 = c Then Return Column(c1)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same mapping for rows. InsertRow uses it to turn a row number that ignores separators into
    ''' the real row index.
    ''' </summary>
    Public Function RowThatIsNotASep(r As Integer) As List(Of TableCell)
        If IsEmpty = True Then Return Nothing
        If r > RowCount Then Return Nothing
        If r < 0 Then Return Nothing
        Dim r2 As Integer = -1
        For r1 = 0 To RowCount
            r2 += 1
            If RowIsHorizontalSeparator(r1) = True Then
                r2 -= 1
            End If
            If r2 = r Then Return Row(r1)
        Next
        Return Nothing
    End Function

#End Region

#Region "Public properties and methods that needed to be public for the GUI"
    ''' <summary>
    ''' A column counts as a separator only when it holds exactly one cell and that cell passes
    ''' IsVerticalSep. A column with two stacked vertical lines, or with a line beside a box, does
    ''' not.
    ''' </summary>
    Public Function ColumnIsVerticalSeparator(c As Integer) As Boolean
        If IsEmpty = True Then Return False
        If c > ColumnCount Then Return False
        If c < 0 Then Return False
        If Column(c).Count = 1 Then
            If IsVerticalSep(Column(c).First) = True Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Row counterpart: the row must hold exactly one cell, and that cell must pass
    ''' IsHorizontalSep.
    ''' </summary>
    Public Function RowIsHorizontalSeparator(r As Integer) As Boolean
        If IsEmpty = True Then Return False
        If r > RowCount Then Return False
        If r < 0 Then Return False
        If Row(r).Count = 1 Then
            If IsHorizontalSep(Row(r).First) = True Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns positions within the Column(c) list, not row numbers, so callers must index that
    ''' same list, whose order is the mCells order. A result with no positions comes back as Nothing
    ''' rather than an empty list.
    ''' </summary>
    Public Function ColumnContainsHorizontalSeparator(c As Integer) As List(Of Integer)
        If IsEmpty = True Then Return Nothing
        If c > ColumnCount Then Return Nothing
        If Column(c).Count = 0 Then Return Nothing

        Dim numbers As New List(Of Integer)
        Dim counter As Integer = 0

        For Each member In Column(c)
            If IsHorizontalSep(member) = True Then numbers.Add(counter)
            counter += 1
        Next

        If numbers IsNot Nothing = True Then
            If numbers.Count > 0 Then
                Return numbers
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Positions within Row(r). FixRowLayout uses them to index that same list.
    ''' </summary>
    Public Function RowContainsVerticalSeparator(r As Integer) As List(Of Integer)
        If IsEmpty = True Then Return Nothing
        If r > RowCount Then Return Nothing
        If Row(r).Count = 0 Then Return Nothing

        Dim numbers As New List(Of Integer)
        Dim counter As Integer = 0

        For Each member In Row(r)
            If IsVerticalSep(member) = True Then numbers.Add(counter)
            counter += 1
        Next

        If numbers IsNot Nothing = True Then
            If numbers.Count > 0 Then
                Return numbers
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A cell is a horizontal separator when its line is horizontal or almost horizontal and its
    ''' width reaches a share of WidthWithoutSeps, the span of the non-line cells. With a content
    ''' width of 400, a table whose highest column index is 2 or more needs a width of at least 204;
    ''' otherwise it needs 180. During CreateTable's row pass, freshly built cells still carry
    ''' column 0, so the 0.45 share applies there.
    ''' </summary>
    Public Function IsHorizontalSep(tc As TableCell) As Boolean
        If tc Is Nothing = True Then Return False
        If ColumnCount >= 2 Then
            Return ((tc.LineDirection = ExtendedShapeGroup.LineDir.AlmostHorizontal Or
                tc.LineDirection = ExtendedShapeGroup.LineDir.Horizontal) And
                tc.extShapeGroup.Width >= WidthWithoutSeps * 0.51)
        Else
            Return ((tc.LineDirection = ExtendedShapeGroup.LineDir.AlmostHorizontal Or
                tc.LineDirection = ExtendedShapeGroup.LineDir.Horizontal) And
                tc.extShapeGroup.Width >= WidthWithoutSeps * 0.45)
        End If
    End Function

    ''' <summary>
    ''' Vertical counterpart, measured against HeightWithoutSeps. The 0.51 share applies once
    ''' RowCount reaches 2; otherwise 0.45 applies.
    ''' </summary>
    Public Function IsVerticalSep(tc As TableCell) As Boolean
        If tc Is Nothing = True Then Return False
        If RowCount >= 2 Then
            Return ((tc.LineDirection = ExtendedShapeGroup.LineDir.Vertical Or
                tc.LineDirection = ExtendedShapeGroup.LineDir.AlmostVertical) And
                tc.extShapeGroup.Height >= HeightWithoutSeps * 0.51)
        Else
            Return ((tc.LineDirection = ExtendedShapeGroup.LineDir.Vertical Or
                tc.LineDirection = ExtendedShapeGroup.LineDir.AlmostVertical) And
                tc.extShapeGroup.Height >= HeightWithoutSeps * 0.45)
        End If
    End Function

    ''' <summary>
    ''' Values outside 0 to 30 are ignored without error, leaving the previous spacing in place.
    ''' </summary>
    Public Property TargetHorizontalSpacing As Single
        Get
            Return mHorizontalSpacing
        End Get
        Set(value As Single)
            If value >= 0 And value <= 30 Then mHorizontalSpacing = value
        End Set
    End Property

    ''' <summary>
    ''' Same 0 to 30 rule. The value becomes the row grouping tolerance on the next CreateTable.
    ''' </summary>
    Public Property TargetVerticalSpacing As Single
        Get
            Return mVerticalSpacing
        End Get
        Set(value As Single)
            If value >= 0 And value <= 30 Then mVerticalSpacing = value
        End Set
    End Property

    ''' <summary>
    ''' Takes the content height, subtracts the tallest non-line shape of each row, and divides by
    ''' RowCount, the number of gaps between rows 0..RowCount. Example: three rows 20 high spanning
    ''' 80 give (80 - 60) / 2 = 10. Separator rows add 0 to the sum but still count as a gap.
    ''' </summary>
    Public ReadOnly Property AverageVerticalSpacing As Single
        Get
            If IsEmpty = True Then Return -1
            ' A single row has no gap to measure.
            If RowCount = 0 Then Return 0
            Dim i As Integer = 0
            Dim sum As Single = 0
            For i = 0 To RowCount
                sum += RowHeight(i, True)
            Next
            Return (HeightWithoutSeps - sum) / (RowCount)
        End Get
    End Property

    ''' <summary>
    ''' Same calculation across columns, using WidthWithoutSeps and ColumnWidth.
    ''' </summary>
    Public ReadOnly Property AverageHorizontalSpacing As Single
        Get
            If IsEmpty = True Then Return -1
            ' A single column has no gap to measure.
            If ColumnCount = 0 Then Return 0
            Dim i As Integer = 0
            Dim sum As Single = 0
            For i = 0 To ColumnCount
                sum += ColumnWidth(i, True)
            Next
            Return (WidthWithoutSeps - sum) / (ColumnCount)
        End Get
    End Property

    ''' <summary>
    ''' Compares the gap between the first cells of each pair of neighbouring columns with the gap
    ''' between columns 0 and 1, allowing 0.05 points of difference. With a highest column index of
    ''' 0 or 1 there is at most one gap, so the result is True.
    ''' </summary>
    Public ReadOnly Property AllVerticalSpacingsEqual As Boolean
        Get
            If IsEmpty = True Then Return False
            Dim i = 0
            Dim startSpace As Single
            If ColumnCount = 0 Or ColumnCount = 1 Then Return True
            While i <= ColumnCount - 1
                If i = 0 Then
                    startSpace = Column(i + 1).First.extShapeGroup.Left - Column(i).First.extShapeGroup.Right
                Else
                    If Math.Abs(startSpace - (Column(i + 1).First.extShapeGroup.Left - Column(i).First.extShapeGroup.Right)) > 0.05 Then Return False
                End If
                i += 1
            End While
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same test down the rows. It uses the space between the bottom of one row's first cell and
    ''' the top of the next row's first cell.
    ''' </summary>
    Public ReadOnly Property AllHorizontalSpacingsEqual As Boolean
        Get
            If IsEmpty = True Then Return False
            Dim i = 0, startSpace As Single
            If RowCount = 0 Or RowCount = 1 Then Return True
            While i <= RowCount - 1
                If i = 0 Then
                    startSpace = Row(i + 1).First.extShapeGroup.Top - Row(i).First.extShapeGroup.Bottom
                Else
                    If Math.Abs(startSpace - (Row(i + 1).First.extShapeGroup.Top - Row(i).First.extShapeGroup.Bottom)) > 0.05 Then Return False
                End If
                i += 1
            End While
            Return True
        End Get
    End Property

#End Region

#Region "Threshold X and Y properties"
    ''' <summary>
    ''' An empty table reports -1000. Setting the value shifts every cell by the same amount, so the
    ''' table moves without changing its layout; for example, setting a Top of 100 to 120 adds 20 to
    ''' each cell's top.
    ''' </summary>
    Public Property Top As Single
        Get
            If IsEmpty = True Then Return -1000
            Return mCells.Min(Function(x) x.extShapeGroup.Top)
        End Get
        Set(value As Single)
            If IsEmpty = True Then Exit Property
            Dim difference As Single = value - Top
            For Each member In mCells
                member.extShapeGroup.Top += difference
            Next
        End Set
    End Property

    ''' <summary>
    ''' Smallest top among non-line cells, so separators sticking out above the content don't count.
    ''' If every cell is a line, nothing is assigned and 0 is returned.
    ''' </summary>
    Public Function TopWithoutSeps() As Single
        If IsEmpty = True Then Return -1
        Dim first As Boolean = True
        Dim runningTotal As Single
        For Each currCell In mCells
            If currCell.IsLine = False Then
                If first Then
                    runningTotal = currCell.extShapeGroup.Top
                    first = False
                Else
                    runningTotal = Math.Min(runningTotal, currCell.extShapeGroup.Top)
                End If
            End If
        Next
        Return runningTotal
    End Function

    ''' <summary>
    ''' Same -1000 sentinel and whole-table shift as Top, applied horizontally.
    ''' </summary>
    Public Property Left As Single
        Get
            If IsEmpty = True Then Return -1000
            Return mCells.Min(Function(x) x.extShapeGroup.Left)
        End Get
        Set(value As Single)
            If IsEmpty = True Then Exit Property
            Dim difference As Single = value - Left
            For Each member In mCells
                member.extShapeGroup.Left += difference
            Next
        End Set
    End Property

    ''' <summary>
    ''' Left edge of the content, ignoring lines. FixColumnLayout starts placing columns here.
    ''' </summary>
    Public Function LeftWithoutSeps() As Single
        If IsEmpty = True Then Return -1
        Dim first As Boolean = True
        Dim runningTotal As Single
        For Each currCell In mCells
            If currCell.IsLine = False Then
                If first Then
                    runningTotal = currCell.extShapeGroup.Left
                    first = False
                Else
                    runningTotal = Math.Min(runningTotal, currCell.extShapeGroup.Left)
                End If
            End If
        Next
        Return runningTotal
    End Function

    ''' <summary>
    ''' The getter spans every cell including lines, while the setter scales by value /
    ''' WidthWithoutSeps, so it is the content span that ends near the new value. Each cell's width
    ''' and its distance from the old Left are multiplied by that ratio. With content width 200 and
    ''' value 300, a cell 40 from the left and 60 wide ends up 60 from it and 90 wide.
    ''' </summary>
    Public Property Width As Single
        Get
            If IsEmpty = True Then Return -1
            Return mCells.Max(Function(x) x.extShapeGroup.Right) -
                mCells.Min(Function(x) x.extShapeGroup.Left)
        End Get
        Set(value As Single)
            If IsEmpty = True Then Exit Property
            If value <= 0 Then Exit Property
            Dim oldLeft As Single = Left
            Dim ratio As Single = value / WidthWithoutSeps()
            For Each member In mCells
                Dim oldCellLeft As Single = member.extShapeGroup.Left
                member.extShapeGroup.Width *= ratio
                member.extShapeGroup.Left = oldLeft + ((oldCellLeft - oldLeft) * ratio)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Right edge of the rightmost non-line cell minus the left edge of the leftmost. It is the
    ''' reference width for separator detection and the width that horizontal separators are forced
    ''' to.
    ''' </summary>
    Public Function WidthWithoutSeps() As Single
        If IsEmpty = True Then Return -1
        Dim first As Boolean = True
        Dim cumLeft As Single
        Dim cumRight As Single
        For Each currCell In mCells
            If currCell.IsLine = False Then
                If first Then
                    cumLeft = currCell.extShapeGroup.Left
                    cumRight = currCell.extShapeGroup.Right
                    first = False
                Else
                    cumLeft = Math.Min(cumLeft, currCell.extShapeGroup.Left)
                    cumRight = Math.Max(cumRight, currCell.extShapeGroup.Right)
                End If
            End If
        Next
        Return cumRight - cumLeft
    End Function

    ''' <summary>
    ''' Vertical counterpart of Width: the getter reports the full span, and the setter scales
    ''' against HeightWithoutSeps, anchored at the old Top.
    ''' </summary>
    Public Property Height As Single
        Get
            If IsEmpty = True Then Return -1
            Return mCells.Max(Function(x) x.extShapeGroup.Bottom) -
                mCells.Min(Function(x) x.extShapeGroup.Top)
        End Get
        Set(value As Single)
            If IsEmpty = True Then Exit Property
            If value <= 0 Then Exit Property
            Dim oldTop As Single = Top
            Dim ratio As Single = value / HeightWithoutSeps()
            For Each member In mCells
                Dim oldCellTop As Single = member.extShapeGroup.Top
                member.extShapeGroup.Height *= ratio
                member.extShapeGroup.Top = oldTop + ((oldCellTop - oldTop) * ratio)
            Next
        End Set
    End Property

    Public Function HeightWithoutSeps() As Single
        If IsEmpty = True Then Return -1
        Dim first As Boolean = True
        Dim cumTop As Single
        Dim cumBot As Single
        For Each currCell In mCells
            If currCell.IsLine = False Then
                If first Then
                    cumTop = currCell.extShapeGroup.Top
                    cumBot = currCell.extShapeGroup.Bottom
                    first = False
                Else
                    cumTop = Math.Min(cumTop, currCell.extShapeGroup.Top)
                    cumBot = Math.Max(cumBot, currCell.extShapeGroup.Bottom)
                End If
            End If
        Next
        Return cumBot - cumTop
    End Function

    ''' <summary>
    ''' Unlike Top and Left, an empty table gives 0 here.
    ''' </summary>
    Public ReadOnly Property Right As Single
        Get
            If IsEmpty = True Then Return 0
            Return mCells.Max(Function(x) x.extShapeGroup.Right)
        End Get
    End Property

    Public ReadOnly Property Bottom As Single
        Get
            If IsEmpty = True Then Return 0
            Return mCells.Max(Function(x) x.extShapeGroup.Bottom)
        End Get
    End Property

    ''' <summary>
    ''' Averages the tallest non-line shape of each non-separator row, or returns -1 when there are
    ''' none. The value is reported through RowHeightChange.
    ''' </summary>
    Public ReadOnly Property AverageRowHeight As Single
        Get
            If IsEmpty = True Then Return -1
            Dim i As Integer = 0
            Dim sum As Single = 0
            Dim ns As Integer = 0
            While i <= RowCount
                If RowIsHorizontalSeparator(i) = False Then
                    sum += RowHeight(i, True)
                    ns += 1
                End If
                i += 1
            End While
            If ns = 0 Then Return -1
            Return sum / ns
        End Get
    End Property

#End Region

#Region "Row and column height / width functions"
    ''' <summary>
    ''' Topmost edge of any cell in the row. 0 is also returned for an empty table, an out-of-range
    ''' index or a row with no cells.
    ''' </summary>
    Public ReadOnly Property RowTop(row As Integer) As Single
        Get
            If IsEmpty = True Then Return 0
            If row < 0 Then Return 0
            If row > RowCount Then Return 0
            If Me.Row(row).Count = 0 Then Return 0
            Return Me.Row(row).Min(Function(x) x.extShapeGroup.Top)
        End Get
    End Property

    Public ReadOnly Property ColumnLeft(col As Integer) As Single
        Get
            If IsEmpty = True Then Return 0
            If col < 0 Then Return 0
            If col > ColumnCount Then Return 0
            If Column(col).Count = 0 Then Return 0
            Return Column(col).Min(Function(x) x.extShapeGroup.Left)
        End Get
    End Property

    ''' <summary>
    ''' Decided by the first cell of the row in mCells order only.
    ''' </summary>
    Public ReadOnly Property RowIsLine(r As Integer) As Boolean
        Get
            If IsEmpty = True Then Return False
            If r > RowCount Then Return False
            If Row(r).Count = 0 Then Return False
            Return Row(r).Item(0).extShapeGroup.IsLine
        End Get
    End Property

    ''' <summary>
    ''' Column counterpart of AverageRowHeight, reported through ColumnWidthChange after column
    ''' edits.
    ''' </summary>
    Public ReadOnly Property AverageColumnWidth As Single
        Get
            If IsEmpty = True Then Return -1
            Dim i As Integer = 0
            Dim sum As Single = 0
            Dim ns As Integer = 0
            While i <= ColumnCount
                If ColumnIsVerticalSeparator(i) = False Then
                    sum += ColumnWidth(i, True)
                    ns += 1
                End If
                i += 1
            End While
            If ns = 0 Then Return -1
            Return sum / ns
        End Get
    End Property

    ''' <summary>
    ''' startWidth = -1 marks that no content column has been measured yet. The result is True when
    ''' at least one content column exists and every content column's widest non-line shape is
    ''' within 0.05 of the first one's.
    ''' </summary>
    Public Function AllColumnsSameWidth() As Boolean
        If IsEmpty = True Then Return False
        Dim i As Integer = 0
        Dim ns As Integer = 0
        Dim startWidth As Single = -1
        While i <= ColumnCount
            If ColumnIsVerticalSeparator(i) = False Then
                If startWidth = -1 Then
                    startWidth = ColumnWidth(i, True)
                Else
                    If Math.Abs(ColumnWidth(i, True) - startWidth) > 0.05 Then
                        Return False
                    End If
                End If
                ns += 1
            End If
            i += 1
        End While
        If ns >= 1 Then Return True
        Return False
    End Function

    Public ReadOnly Property AllRowsSameHeight As Boolean
        Get
            If IsEmpty = True Then Return False
            Dim i As Integer = 0
            Dim ns As Integer = 0
            Dim startHeight As Single = -1
            While i <= RowCount
                If RowIsHorizontalSeparator(i) = False Then
                    If startHeight = -1 Then
                        startHeight = RowHeight(i, True)
                    Else
                        If Math.Abs(RowHeight(i, True) - startHeight) > 0.05 Then
                            Return False
                        End If
                    End If
                    ns += 1
                End If
                i += 1
            End While
            If ns >= 1 Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property RowHeight(r As Integer, Optional ignoreSeparators As Boolean = False) As Single
        Get
            If IsEmpty = True Then Return -1
            If r > RowCount Then Return -1
            If Row(r).Count = 0 Then Return -1
            If ignoreSeparators = True Then
                Return Row(r).Max(Function(x) If(x.extShapeGroup.IsLine = True, 0, x.extShapeGroup.Height))
            Else
                Return Row(r).Max(Function(x) x.extShapeGroup.Height)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Width counterpart of RowHeight, with the same -1 results and the same treatment of lines.
    ''' </summary>
    Public ReadOnly Property ColumnWidth(c As Integer, Optional ignoreSeparators As Boolean = False) As Single
        Get
            If IsEmpty = True Then Return -1
            If c > ColumnCount Then Return -1
            If Column(c).Count = 0 Then Return -1
            If ignoreSeparators = True Then
                Return Column(c).Max(Function(x) If(x.extShapeGroup.IsLine = True, 0, x.extShapeGroup.Width))
            Else
                Return Column(c).Max(Function(x) x.extShapeGroup.Width)
            End If
        End Get
    End Property

#End Region

#Region "Create table, and helper functions for CreateTable"
    ''' <summary>
    ''' Cells already in mCells stay and can absorb new shapes. Each of the two passes opens a new
    ''' index when a cell's edge is at least the spacing threshold away from the edge of the cell
    ''' that opened the current index.
    ''' </summary>
    Public Sub CreateTable(ByRef shapeRange As PowerPoint.ShapeRange)
        If shapeRange.Count = 0 Then Exit Sub

        If mCells Is Nothing Then mCells = New List(Of TableCell)
        ' ShapeRangeToTableCells returns False only when the list ends up empty, and then no rows
        ' or columns are assigned.
        If ShapeRangeToTableCells(shapeRange, mCells) = False Then Exit Sub
        ' A selection made only of lines cannot form a table, so mCells goes back to Nothing and
        ' IsEmpty becomes True.
        If mCells.All(Function(x) x.IsLine) = True Then
            mCells = Nothing
            Exit Sub
        End If
        ' Sorting by top lets one forward pass decide rows, because each cell only needs comparing
        ' with the row currently being filled.
        mCells.Sort(Function(x, y) x.extShapeGroup.Top.CompareTo(y.extShapeGroup.Top))

        'set up row attributions
        Dim threshold As Single = mVerticalSpacing
        ' currentTop holds the top of the cell that opened the current row, not a running value,
        ' so rows cannot drift downward. Example with threshold 5: tops 100, 103 and 107 give rows
        ' 0, 0 and 1, because 107 is 7 away from 100.
        Dim currentTop As Single = 0
        Dim currentRow As Integer = 0
        Dim i As Integer = 0
        Dim lastIsSep As Boolean = False
        Dim backgroundOnBottom As Boolean = False
        Dim bgBottomLimit As Single = 0
        While i < mCells.Count
            If i = 0 Then
                currentRow = 0
                mCells(i).row = currentRow
                currentTop = mCells(0).extShapeGroup.Top
                ' When the topmost cell has bottom-anchored text, each later non-separator cell
                ' whose bottom lies no lower than that cell's bottom joins row 0, even with a
                ' different top. This keeps shapes that sit inside a tall first shape in its row.
                backgroundOnBottom = mCells(0).extShapeGroup.MainVerticalTextAnchorage = MsoVerticalAnchor.msoAnchorBottom
                bgBottomLimit = mCells(0).extShapeGroup.Bottom
            Else
                'separators get their own rows
                If IsHorizontalSep(mCells(i)) = True Then
                    ' A separator opens its own row: the index moves past the current content row,
                    ' the line takes the new index, and the index moves again so the next shape
                    ' starts a fresh row. Example: a box at top 100, a wide line at 150 and a box
                    ' at 200 give rows 0, 1 and 2. A separator right after another takes the
                    ' already-advanced index, so consecutive separators get consecutive rows.
                    If lastIsSep = False Then currentRow += 1
                    mCells(i).row = currentRow
                    currentTop = mCells(i).extShapeGroup.Top
                    currentRow += 1
                    lastIsSep = True
                Else
                    If currentRow = 0 And backgroundOnBottom = True And mCells(i).extShapeGroup.Bottom <= bgBottomLimit Then
                        mCells(i).row = currentRow
                    ElseIf Math.Abs(mCells(i).extShapeGroup.Top - currentTop) < threshold Then
                        mCells(i).row = currentRow
                    Else
                        ' After a separator the index was already advanced, so the shape takes it
                        ' without another increment; otherwise a new row is opened.
                        If lastIsSep Then
                            mCells(i).row = currentRow
                            currentTop = mCells(i).extShapeGroup.Top
                        Else
                            currentRow += 1
                            mCells(i).row = currentRow
                            currentTop = mCells(i).extShapeGroup.Top
                        End If
                    End If
                    lastIsSep = False
                End If
            End If
            i += 1
        End While

        '0 row check
        Dim isZeroRowSep As Boolean = True
        Dim counter As Integer = 0
        ' While row 0 holds only vertical separators, its cells are moved into row 1 and every row
        ' from 1 up is lowered by one. This merges them into the first content row. Example: rows
        ' 0 (a vertical line), 1 and 2 become 0 (the line plus old row 1) and 1. An empty row 0
        ' also keeps the flag set, and the counter caps the rounds at 100.
        While isZeroRowSep = True And counter < 100
            For Each member In Row(0)
                If IsVerticalSep(member) = False Then
                    isZeroRowSep = False
                    Exit For
                End If
            Next
            If isZeroRowSep = True Then
                Row(0).ForEach(Sub(x) x.row = 1)
                ' The For upper bound is read once, before any rows are lowered.
                For i = 1 To RowCount
                    Row(i).ForEach(Sub(x) x.row -= 1)
                Next
            End If
            counter += 1
        End While

        '===============================================================
        'set up column attributes

        'set up columnCount and column attribution
        mCells.Sort(Function(x, y) x.extShapeGroup.Left.CompareTo(y.extShapeGroup.Left))
        ' Columns are grouped with the horizontal spacing as tolerance. The opening rules match
        ' the row pass, without the bottom-anchored case.
        threshold = mHorizontalSpacing
        Dim currentLeft As Single = 0
        Dim currentColumn As Integer = 0
        i = 0
        lastIsSep = False
        While i < mCells.Count
            mCells(i).extShapeGroup = mCells(i).extShapeGroup
            mCells(i).row = mCells(i).row
            If i = 0 Then
                currentColumn = 0
                mCells(i).column = currentColumn
                currentLeft = mCells(0).extShapeGroup.Left
            Else
                'separators get their own column
                If IsVerticalSep(mCells(i)) = True Then
                    ' Vertical separators open their own column, in the same way that horizontal
                    ' separators open rows.
                    If lastIsSep = False Then
                        currentColumn += 1
                    End If
                    mCells(i).column = currentColumn
                    currentLeft = mCells(i).extShapeGroup.Left
                    currentColumn += 1
                    lastIsSep = True
                Else
                    If Math.Abs(mCells(i).extShapeGroup.Left - currentLeft) < threshold Then
                        mCells(i).column = currentColumn
                    Else
                        If lastIsSep = True Then
                            currentLeft = mCells(i).extShapeGroup.Left
                            mCells(i).column = currentColumn
                        Else
                            currentColumn += 1
                            mCells(i).column = currentColumn
                            currentLeft = mCells(i).extShapeGroup.Left
                        End If
                    End If
                    lastIsSep = False
                End If
            End If
            i += 1
        End While

        'check for zero column
        isZeroRowSep = True
        counter = 0
        ' Mirror of the row-0 merge: while column 0 holds only horizontal separators, they are
        ' merged into the next column and later columns move down by one.
        While isZeroRowSep = True And counter < 100
            For Each member In Column(0)
                If IsHorizontalSep(member) = False Then
                    isZeroRowSep = False
                    Exit For
                End If
            Next
            If isZeroRowSep = True Then
                Column(0).ForEach(Sub(x) x.column = 1)
                For i = 1 To ColumnCount
                    Column(i).ForEach(Sub(x) x.column -= 1)
                Next
            End If
        End While

    End Sub 'create table

    ''' <summary>
    ''' Builds shape groups by containment. A shape is added to every existing group whose Contains
    ''' reports it. Otherwise it starts a new group that swallows any existing groups it reports
    ''' containing, rescanning from the start after each swallow because the larger group may now
    ''' contain groups it passed.
    ''' </summary>
    Private Function ShapesToExtendedShapeGroups(ByRef shapeRange As PowerPoint.ShapeRange) As List(Of ExtendedShapeGroup)
        If shapeRange.Count < 1 Then Return Nothing
        Dim listOfESGs As List(Of ExtendedShapeGroup) = New List(Of ExtendedShapeGroup)
        For Each shape In shapeRange
            Dim didIt As Boolean = False
            For Each group In listOfESGs
                If group.Contains(shape) Then
                    group.AddShape(shape)
                    didIt = True
                End If
            Next
            If didIt = False Then
                Dim newGroup As ExtendedShapeGroup = New ExtendedShapeGroup
                newGroup.AddShape(shape)
                Dim counter As Integer = 0
                While counter < listOfESGs.Count
                    If newGroup.Contains(listOfESGs(counter)) = True Then
                        newGroup.AddShape(listOfESGs(counter))
                        listOfESGs.RemoveAt(counter)
                        counter = 0 'now that the group is bigger, need to restart loop all over again
                    Else
                        counter += 1
                    End If
                End While
                listOfESGs.Add(newGroup)
            End If
        Next
        Return listOfESGs
    End Function

    ''' <summary>
    ''' Same containment grouping, but the groups are wrapped in TableCell objects at row 0, column
    ''' 0 and appended to the caller's list, skipping shapes that IsAuthorizedShapeType rejects. The
    ''' result only checks the list count, so cells already in the list also make it True.
    ''' </summary>
    Private Function ShapeRangeToTableCells(ByRef shapeRange As PowerPoint.ShapeRange, ByRef listOfTableCells As List(Of TableCell)) As Boolean
        'if return is true, at least ONE shape was added successfully to the list.
        '   it doesn't necessarily mean that everything from shape range got added
        'if return is false, the shapeRange is totally worthless and we just 
        '   have to give up
        If listOfTableCells Is Nothing = True Then Return False
        If shapeRange.Count < 1 Then Return False

        For Each shape As PowerPoint.Shape In shapeRange
            ' A fresh group is built only to ask whether this shape's type is accepted.
            If New ExtendedShapeGroup().IsAuthorizedShapeType(shape) = True Then
                Dim didIt As Boolean = False
                For Each existingCell In listOfTableCells
                    If existingCell.extShapeGroup.Contains(shape) = True Then
                        existingCell.extShapeGroup.AddShape(shape)
                        didIt = True
                    End If
                Next
                If didIt = False Then
                    Dim newTableCell As New TableCell
                    newTableCell.extShapeGroup = New ExtendedShapeGroup
                    newTableCell.extShapeGroup.AddShape(shape)
                    newTableCell.column = 0
                    newTableCell.row = 0
                    Dim counter As Integer = 0
                    While counter < listOfTableCells.Count
                        If newTableCell.extShapeGroup.Contains(listOfTableCells(counter).extShapeGroup) = True Then
                            newTableCell.extShapeGroup.AddShape(listOfTableCells(counter).extShapeGroup)
                            listOfTableCells.RemoveAt(counter)
                            counter = 0 'now that the group is bigger, need to restart loop all over again
                        Else
                            counter += 1
                        End If
                    End While
                    If newTableCell.extShapeGroup.Count > 0 Then listOfTableCells.Add(newTableCell)
                End If
            End If
        Next

        If listOfTableCells.Count > 0 Then Return True

        Return False
    End Function

    'this will correct the columns by eliminating any empty ones
    Public Sub RecomputeCells() 'carefully preserves column and row labels
        ' Each row index is checked in turn. A row with no cell holding shapes is dropped: its
        ' cells are removed and every higher row moves down one. currRow then stays put, because
        ' the next row now has the same index, and RowCount is reread each round. Example: rows 0,
        ' 2 and 3 become 0, 1 and 2.
        Dim currRow As Integer = 0
        While currRow <= RowCount
            Dim isFound As Boolean = False
            For Each currCell In mCells
                If currCell.row = currRow AndAlso currCell.extShapeGroup.Count > 0 Then
                    isFound = True
                    Exit For
                End If
            Next
            If isFound = True Then
                currRow += 1
            Else 'need to shorten the row
                ' Iterating over a ToList copy lets cells be removed from mCells inside the loop.
                For Each currCell In mCells.ToList()
                    If currCell.row = currRow Then
                        mCells.Remove(currCell)
                    ElseIf currCell.row > currRow Then
                        currCell.row -= 1
                    End If
                Next
            End If
        End While
        'now do the same thing for columns
        Dim currCol As Integer = 0
        ' On an empty table ColumnCount is -1, so this loop does not run; the same holds for the
        ' row loop above.
        While currCol <= ColumnCount
            Dim isFound As Boolean = False
            For Each currCell In mCells
                If currCell.column = currCol AndAlso currCell.extShapeGroup.Count > 0 Then
                    isFound = True
                    Exit For
                End If
            Next
            If isFound = True Then
                currCol += 1
            Else 'need to shorten the col
                For Each currCell In mCells.ToList()
                    If currCell.column = currCol Then
                        mCells.Remove(currCell)
                    ElseIf currCell.column > currCol Then
                        currCell.column -= 1
                    End If
                Next
            End If
        End While
    End Sub 'recompute columns to remove gaps
#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes the shapes of every cell in column c, then moves higher columns down one so the
    ''' indexes stay contiguous. Walking mCells backwards lets RemoveAt run without skipping the
    ''' element that slides into the freed position.
    ''' </summary>
    Public Sub RemoveColumn(c As Integer)
        If mCells Is Nothing Then Exit Sub
        If mCells.Count = 0 Then Exit Sub
        If c < 0 Then Exit Sub
        If c > ColumnCount Then Exit Sub
        Dim i = mCells.Count - 1
        'delete all the objects in that column
        While i >= 0
            If mCells(i).column = c Then
                mCells(i).extShapeGroup.Delete()
                mCells.RemoveAt(i)
            End If
            i -= 1
        End While
        'scoot shapes over
        For Each member In mCells
            If member.column > c Then member.column -= 1
        Next
        ' Listeners get the new average width and the uniformity flag, both computed after the
        ' removal.
        RaiseEvent ColumnWidthChange(AverageColumnWidth(), AllColumnsSameWidth())
    End Sub

    ''' <summary>
    ''' Row counterpart of RemoveColumn; it raises RowHeightChange instead.
    ''' </summary>
    Public Sub RemoveRow(r As Integer)
        If mCells Is Nothing Then Exit Sub
        If mCells.Count = 0 Then Exit Sub
        If r < 0 Then Exit Sub
        If r > RowCount Then Exit Sub
        Dim i = mCells.Count - 1
        'delete all the objects in that row
        While i >= 0
            If mCells(i).row = r Then
                mCells(i).extShapeGroup.Delete()
                mCells.RemoveAt(i)
            End If
            i -= 1
        End While
        'scoot shapes over
        For Each member In mCells
            If member.row > r Then member.row -= 1
        Next
        RaiseEvent RowHeightChange(AverageRowHeight(), AllRowsSameHeight())
    End Sub

#End Region

#Region "Insert columns and rows"
    ''' <summary>
    ''' afterColumnThatIsntASep counts content columns only, and -1 means insert before the first
    ''' one. The chosen content column is duplicated beside itself. When copySeparators is set, a
    ''' copy of the separator on its left follows. FixColumnLayout then restacks with
    ''' mHorizontalSpacing. With extendTable False, the table is scaled back to its old width.
    ''' </summary>
    Public Sub InsertColumn(afterColumnThatIsntASep As Integer, Optional extendTable As Boolean = True, Optional copySeparators As Boolean = True)
        ' Closing index gaps first keeps ColumnThatIsNotASep and the index arithmetic below
        ' consistent.
        RecomputeCells()
        If IsEmpty = True Then Exit Sub

        Dim oldWidth As Single = Width()
        Dim oldLeft As Single = Left()

        Dim columnToday As Integer = afterColumnThatIsntASep
        ' For -1 the first content column is the source, and the table is moved left afterwards.
        If afterColumnThatIsntASep = -1 Then columnToday = 0

        Dim columnShapes As List(Of TableCell) = ColumnThatIsNotASep(columnToday) 'column that is not a sep
        If columnShapes Is Nothing Then Exit Sub
        If columnShapes.Count = 0 Then Exit Sub

        ' All cells in the returned list share one column, so the first cell's column gives the
        ' real index.
        Dim actualColumn As Integer = columnShapes.First.column 'actual column number
        IncrementColumnAfter(mCells, actualColumn - 1)
        Dim newColumn As Integer = actualColumn 'ignore this.. sloppy code
        If newColumn = -1 Then newColumn = 1
        Dim cellsDuplicated As List(Of TableCell) = Nothing
        If actualColumn = -1 Then ' This is inserting into column 0
            ' After the renumbering call, the source column is read at index newColumn + 1 and its
            ' duplicate is labelled newColumn.
            cellsDuplicated = Column(newColumn + 1).DuplicateAsColumn(0)
        Else 'this is inserting into any other column
            cellsDuplicated = Column(newColumn + 1).DuplicateAsColumn(newColumn)
        End If

        Dim difference As Single
        If cellsDuplicated Is Nothing = False Then
            mCells.AddRange(cellsDuplicated)
            RecomputeCells()
            If copySeparators = True Then
                ' When the column to the left of the copy is a vertical separator, later columns
                ' are shifted again and that separator is duplicated to the right of the copy. The
                ' alternating pattern of separators and content columns then carries on.
                If newColumn >= 1 Then
                    If Column(newColumn - 1) IsNot Nothing = True Then
                        If ColumnIsVerticalSeparator(newColumn - 1) = True Then

                            'need to scoot all columns over to the right
                            Call IncrementColumnAfter(mCells, newColumn)

                            cellsDuplicated = Column(newColumn - 1).DuplicateAsColumn(newColumn + 1)
                            If cellsDuplicated Is Nothing = False Then mCells.AddRange(cellsDuplicated)
                        End If
                    End If
                ElseIf newColumn < 1 Then
                    If Column(2) Is Nothing = False Then
                        If ColumnIsVerticalSeparator(2) = True Then
                            Call IncrementColumnAfter(mCells, newColumn)
                            cellsDuplicated = Column(3).DuplicateAsColumn(newColumn + 1)
                            If cellsDuplicated Is Nothing = False Then mCells.AddRange(cellsDuplicated)
                        End If
                    End If
                End If
            End If
            ' Columns are placed side by side from LeftWithoutSeps, which gives the copy its own
            ' horizontal slot.
            FixColumnLayout(mHorizontalSpacing)
            If extendTable = False Then
                ' The Width setter rescales every cell so the content spans oldWidth again, making
                ' all columns narrower instead of the table wider.
                Width = oldWidth
            End If
            ' When inserting before the first column, the growth is taken off Left so the right
            ' edge stays where it was. Example: a width of 300 growing to 400 moves the table 100
            ' points left.
            If afterColumnThatIsntASep = -1 Then
                difference = Width - oldWidth
                Left -= difference
            End If
        End If
        ' Both events fire even when no copy was made.
        RaiseEvent ColumnWidthChange(AverageColumnWidth(), AllColumnsSameWidth())
        RaiseEvent SeparatorsUpdated()
    End Sub

    ''' <summary>
    ''' Row counterpart of InsertColumn, restacking with mVerticalSpacing. Unlike the column
    ''' version, the upward shift for -1 is applied only when extendTable is True.
    ''' </summary>
    Public Sub InsertRow(afterRowThatIsntASep As Integer, Optional extendTable As Boolean = True, Optional copySeparators As Boolean = True)
        RecomputeCells()
        If IsEmpty = True Then Exit Sub

        Dim oldHeight As Single = Height()
        Dim oldTop As Single = Top()

        Dim rowToday As Integer = afterRowThatIsntASep
        If afterRowThatIsntASep = -1 Then rowToday = 0

        Dim rowShapes As List(Of TableCell) = RowThatIsNotASep(rowToday) 'row that is not a sep
        If rowShapes Is Nothing Then Exit Sub
        If rowShapes.Count = 0 Then Exit Sub

        Dim actualRow As Integer = rowShapes.First.row 'actual row number
        Call IncrementRowAfter(mCells, actualRow - 1)
        Dim newRow As Integer = actualRow 'ignore this.. sloppy code
        If newRow = -1 Then newRow = 1
        Dim cellsDuplicated As List(Of TableCell) = Nothing
        If actualRow = -1 Then
            cellsDuplicated = Row(newRow + 1).DuplicateAsRow(0)
        Else
            cellsDuplicated = Row(newRow + 1).DuplicateAsRow(newRow)
        End If

        Dim difference As Single
        If cellsDuplicated Is Nothing = False Then
            mCells.AddRange(cellsDuplicated)
            RecomputeCells()

            If copySeparators = True Then
                If newRow >= 1 Then
                    If Row(newRow - 1) IsNot Nothing = True Then
                        If RowIsHorizontalSeparator(newRow - 1) = True Then
                            'need to scoot all rows down
                            Call IncrementRowAfter(mCells, newRow)
                            cellsDuplicated = Row(newRow - 1).DuplicateAsRow(newRow + 1)
                            If cellsDuplicated Is Nothing = False Then mCells.AddRange(cellsDuplicated)
                        End If
                    End If
                ElseIf newRow < 1 Then
                    If Row(2) Is Nothing = False Then
                        If RowIsHorizontalSeparator(2) = True Then
                            Call IncrementRowAfter(mCells, newRow)
                            cellsDuplicated = Row(3).DuplicateAsRow(newRow + 1)
                            If cellsDuplicated Is Nothing = False Then mCells.AddRange(cellsDuplicated)
                        End If
                    End If
                End If
            End If

            FixRowLayout(mVerticalSpacing)
            If extendTable = False Then
                Height = oldHeight
            Else
                If afterRowThatIsntASep = -1 Then
                    difference = Height - oldHeight
                    Top -= difference
                End If
            End If
        End If
        RaiseEvent RowHeightChange(AverageRowHeight(), AllRowsSameHeight())
        RaiseEvent SeparatorsUpdated()
    End Sub
#End Region

#Region "Copy Paste Functionality"
    ''' <summary>
    ''' Writes the content cells as tab-separated text, leaving out separator rows and columns. Each
    ''' content column's text is followed by a tab, and each content row ends with a carriage
    ''' return. A missing cell still gets its tab: a 2 by 2 grid with cell (1,0) absent gives a,
    ''' tab, b, tab, CR, tab, d, tab, CR. Nothing reaches the clipboard when the result is empty.
    ''' </summary>
    Public Sub CopyDataAsTable()
        If IsEmpty = True Then Exit Sub
        Dim rCounter As Integer = 0
        Dim result As String = ""
        While rCounter <= RowCount
            If RowIsHorizontalSeparator(rCounter) = False Then
                Dim cCounter As Integer = 0
                While cCounter <= ColumnCount
                    If ColumnIsVerticalSeparator(cCounter) = False Then
                        Dim itemToday As TableCell = Cell(rCounter, cCounter)
                        If IsNothing(itemToday) = False Then
                            If IsNothing(itemToday.extShapeGroup) = False Then
                                result &= itemToday.extShapeGroup.GetLongestText
                            End If
                        End If
                        result &= vbTab
                    End If
                    cCounter += 1
                End While
                result &= vbCr
            End If
            rCounter += 1
        End While
        If result <> "" Then
            My.Computer.Clipboard.SetText(result)
        End If
    End Sub


    ''' <summary>
    ''' columnIndex counts fields within a line and is passed as the second argument of Cell.
    ''' rowIndex counts lines and is passed as the first. Separator columns and rows are skipped, so
    ''' clipboard fields map only onto content cells. Text past the table edge finds no cell and is
    ''' dropped.
    ''' </summary>
    Public Sub PasteDataToShapes()
        If IsEmpty = True Then Exit Sub

        If My.Computer.Clipboard.ContainsText = False Then Exit Sub
        Dim textOnClipboard As String = My.Computer.Clipboard.GetText

        Dim charToday, charPrev As Char
        Dim rowIndex As Integer = 0
        Dim columnIndex As Integer = 0
        ' The separator tests return False for indexes past the table, so these skip loops always
        ' stop, even on a table of separators.
        While RowIsHorizontalSeparator(rowIndex) = True
            rowIndex += 1
        End While
        While ColumnIsVerticalSeparator(columnIndex) = True
            columnIndex += 1
        End While
        Dim tableCellToday As TableCell = Cell(rowIndex, columnIndex)
        Dim isFirstChar As Boolean = True
        ' lenCharTrack counts the characters written into the current field. A field that ends at
        ' 0 wipes its cell's text, so two tabs in a row clear the cell between them.
        Dim lenCharTrack As Integer = 0

        ' The last field has no break after it, so it is written as typed. An empty final field
        ' leaves its cell untouched.
        For Each charToday In textOnClipboard
            If charToday = vbTab Then
                If lenCharTrack = 0 Then 'wipe cell
                    If Not (IsNothing(tableCellToday)) Then
                        If Not (IsNothing(tableCellToday.extShapeGroup)) Then
                            tableCellToday.extShapeGroup.SetText("")
                        End If
                    End If
                End If
                columnIndex += 1
                While ColumnIsVerticalSeparator(columnIndex) = True
                    columnIndex += 1
                End While
                tableCellToday = Cell(rowIndex, columnIndex)
                isFirstChar = True
                lenCharTrack = 0
            ElseIf charToday = vbCr And charPrev <> vbLf Or charToday = vbLf And charPrev <> vbCr Then
                'logic: consider windows type line returns (\r\n), My.Computer.Clipboard
                '       treats them as singular (so \r\n = one line return).. Apple (\r)
                '       and Unix/Linux (\n) line returns are treated as literal by PowerPoint
                '       but are interpreted as windows type line returns by Excel.  BONUS ANNOYANCE!
                '       this code treats windows line returns as literal (plan for dataset)
                If lenCharTrack = 0 Then 'wipe cell
                    If Not (IsNothing(tableCellToday)) Then
                        If Not (IsNothing(tableCellToday.extShapeGroup)) Then
                            tableCellToday.extShapeGroup.SetText("")
                        End If
                    End If
                End If
                ' And binds tighter than Or in the condition above, so a CR not preceded by LF, or
                ' an LF not preceded by CR, counts as a break. A blank line in CR LF text, written
                ' CR LF CR LF, advances only one row, because its second CR follows an LF.
                columnIndex = 0
                While ColumnIsVerticalSeparator(columnIndex) = True
                    columnIndex += 1
                End While
                rowIndex += 1
                While RowIsHorizontalSeparator(rowIndex) = True
                    rowIndex += 1
                End While
                tableCellToday = Cell(rowIndex, columnIndex)
                isFirstChar = True
                lenCharTrack = 0
            ElseIf Not (charToday = vbCr And charPrev = vbLf Or charToday = vbLf And charPrev = vbCr) Then
                ' This branch skips the second character of a CR LF or LF CR pair; every other
                ' character is written.
                If Not (IsNothing(tableCellToday)) Then
                    If Not (IsNothing(tableCellToday.extShapeGroup)) Then
                        ' The first character of a field replaces the cell's old text through
                        ' SetText, and later characters append. Pasting therefore overwrites
                        ' rather than mixing with the previous text.
                        If isFirstChar = True Then
                            tableCellToday.extShapeGroup.SetText(charToday)
                            lenCharTrack = 1
                            isFirstChar = False
                        Else
                            tableCellToday.extShapeGroup.AppendText(charToday)
                            lenCharTrack += 1
                        End If
                    End If
                End If
            End If
            ' charPrev starts as the zero character, so a leading CR or LF always counts as a
            ' break.
            charPrev = charToday
        Next

    End Sub

#End Region

#Region "Clear useless separators"
    ''' <summary>
    ''' Walks from the highest index down, so removals only renumber indexes already visited. A
    ''' separator column is removed when it sits at either edge or when the column to its left is
    ''' also a separator, which collapses runs of separators to one. Rows are handled the same way.
    ''' </summary>
    Public Sub ClearUselessSeparators(verticalSeps As Boolean, horizontalSeps As Boolean)
        If mCells Is Nothing Then Exit Sub
        If mCells.Count = 0 Then Exit Sub
        If (verticalSeps Or horizontalSeps) = False Then Exit Sub

        ' Gaps are closed first so that neighbouring indexes really are neighbouring columns.
        RecomputeCells()
        'clear vertical seps
        If verticalSeps Then
            For c As Integer = ColumnCount To 0 Step -1
                If ColumnIsVerticalSeparator(c) Then  'c is a column with only separators in it
                    ' ColumnCount is reread here, so a run of separator columns at the right edge
                    ' is removed one at a time as c moves down.
                    If c = 0 Or c = ColumnCount Then RemoveColumn(c)

                    'now handle the case where the column is to the left of either a shape containing column
                    'or another separator column
                    If c > 0 Then
                        If ColumnIsVerticalSeparator(c - 1) Then
                            RemoveColumn(c)
                        End If
                    End If

                End If
            Next
        End If

        If horizontalSeps Then
            For r As Integer = RowCount To 0 Step -1
                If RowIsHorizontalSeparator(r) Then   'if row r is a separator row
                    If r = 0 Or r = RowCount Then RemoveRow(r)
                    If r > 0 Then
                        If RowIsHorizontalSeparator(r - 1) Then
                            RemoveRow(r)
                        End If
                    End If
                End If
            Next
        End If

    End Sub
#End Region

#Region "Adjust row height and column widths"
    ''' <summary>
    ''' For each content row, every shape except vertical separators is asked to fit its text.
    ''' Simple boxes in the row are then stretched to the row's new tallest non-line height, and
    ''' FixRowLayout restacks the rows. Returns False when any AdjustHeightToText call returns
    ''' False.
    ''' </summary>
    Public Function AdjustRowHeight() As Boolean
        If IsEmpty = True Then Return False
        Dim rowCounter As Integer = 0
        Dim didItWork As Boolean = True
        While rowCounter <= RowCount
            If RowIsHorizontalSeparator(rowCounter) = False Then

                'Perform Adjust Height (if possible)
                For Each rowCell In Row(rowCounter)
                    If IsVerticalSep(rowCell) = False Then
                        ' VB And does not short-circuit, so AdjustHeightToText runs on every cell
                        ' even after one has returned False.
                        didItWork = didItWork And rowCell.extShapeGroup.AdjustHeightToText
                    End If
                Next

                'containing x Y shape heights
                Dim newHeight As Single = RowHeight(rowCounter, True)
                For Each rowCell In Row(rowCounter)
                    If IsVerticalSep(rowCell) = False Then
                        If rowCell.extShapeGroup.IsSimpleBox Then
                            rowCell.extShapeGroup.Height = newHeight
                        End If
                    End If
                Next
            End If
            rowCounter += 1
        End While
        FixRowLayout(mVerticalSpacing)
        RaiseEvent RowHeightChange(AverageRowHeight(), AllRowsSameHeight())
        Return didItWork
    End Function

    ''' <summary>
    ''' Sets every content shape to the same height without moving anything. Positions stay as they
    ''' are until a layout call restacks them.
    ''' </summary>
    Public Sub ResizeAllRows(newHeight As Single)
        If IsEmpty = True Then Exit Sub
        If newHeight <= 0 Then Exit Sub
        For rowCounter As Integer = 0 To RowCount
            If RowIsHorizontalSeparator(rowCounter) = False Then
                For Each rowCell In Row(rowCounter)
                    If IsVerticalSep(rowCell) = False Then
                        rowCell.extShapeGroup.Height = newHeight
                    End If
                Next
            End If
        Next
        RaiseEvent RowHeightChange(AverageRowHeight(), AllRowsSameHeight())
    End Sub

    ''' <summary>
    ''' Column counterpart of ResizeAllRows; shapes keep their Left values.
    ''' </summary>
    Public Sub ResizeAllColumns(newWidth As Single)
        If IsEmpty = True Then Exit Sub
        If newWidth <= 0 Then Exit Sub
        For colCounter As Integer = 0 To ColumnCount
            If ColumnIsVerticalSeparator(colCounter) = False Then
                For Each colCell In Column(colCounter)
                    If IsHorizontalSep(colCell) = False Then
                        colCell.extShapeGroup.Width = newWidth
                    End If
                Next
            End If
        Next
        RaiseEvent ColumnWidthChange(AverageColumnWidth(), AllColumnsSameWidth())
    End Sub
#End Region

#Region "Fix alignment of shapes"
    ''' <summary>
    ''' RecomputeCells runs before layout so it sees contiguous indexes, and again after to drop any
    ''' row or column left without shapes.
    ''' </summary>
    Public Sub FixLayout(vSpacing As Single, hSpacing As Single)
        RecomputeCells()
        FixColumnLayout(hSpacing)
        FixRowLayout(vSpacing)
        RecomputeCells()
    End Sub

    ''' <summary>
    ''' Places all of a column's cells at one shared Left, starting from LeftWithoutSeps and
    ''' advancing by the column's widest non-line shape plus hSpacing. A vertical separator column
    ''' has width 0 there, so it sits hSpacing after the previous column. Example with spacing 5
    ''' from 100: a 50-wide column at 100, a separator at 155, the next column at 160. A column
    ''' holding only horizontal separators does not advance the position.
    ''' </summary>
    Public Sub FixColumnLayout(hSpacing As Single)
        'set the left value
        'column order: 0, ..., ColumnCount
        If IsEmpty = True Then Exit Sub
        If hSpacing < 0 Then hSpacing = 0

        Dim c As Integer = 0 'default
        Dim lastStart As Single = LeftWithoutSeps() 'lowest leftmost value
        Dim colWidth As Single
        Dim placedAtLeastOneShape As Boolean = False
        c = 0
        While c <= ColumnCount
            Dim colShapes As List(Of TableCell) = Column(c)
            placedAtLeastOneShape = False
            For Each member In colShapes
                member.extShapeGroup.Left = lastStart
                If IsHorizontalSep(member) = False Then placedAtLeastOneShape = True
            Next
            If placedAtLeastOneShape = True Then
                colWidth = ColumnWidth(c, True)
                If colWidth <> -1 Then lastStart += colWidth
                lastStart += hSpacing
            End If
            c += 1
        End While

        'fix all the horizontal separators
        c = 0
        ' Horizontal separators are then fitted to the content: almost-horizontal ones are
        ' flattened to height 0, and horizontal ones are moved to LeftWithoutSeps and forced to
        ' WidthWithoutSeps. The loop covers column indexes below ColumnCount.
        While c < ColumnCount
            Dim separatorPositions As List(Of Integer) = ColumnContainsHorizontalSeparator(c)
            If separatorPositions IsNot Nothing = True Then
                Dim tableCells As List(Of TableCell) = Column(c)
                For Each sepPoint In separatorPositions
                    ' sepPoint indexes the same Column(c) list that
                    ' ColumnContainsHorizontalSeparator scanned, so the positions line up.
                    If tableCells(sepPoint).LineDirection = ExtendedShapeGroup.LineDir.AlmostHorizontal Then
                        tableCells(sepPoint).extShapeGroup.Height = 0
                    End If
                    If tableCells(sepPoint).LineDirection = ExtendedShapeGroup.LineDir.Horizontal Then
                        tableCells(sepPoint).extShapeGroup.Left = LeftWithoutSeps()
                        tableCells(sepPoint).extShapeGroup.ForceNewWidth(WidthWithoutSeps)
                    End If
                Next
            End If
            c += 1
        End While
    End Sub

    ''' <summary>
    ''' Row counterpart of FixColumnLayout. Rows are stacked from TopWithoutSeps, each advancing by
    ''' its tallest non-line shape plus vSpacing. Vertical separators are then flattened or
    ''' stretched to span HeightWithoutSeps.
    ''' </summary>
    Public Sub FixRowLayout(vSpacing As Single)
        If IsEmpty = True Then Exit Sub
        If vSpacing < 0 Then vSpacing = 0

        Dim r As Integer = 0 'default
        Dim lastStart As Single = TopWithoutSeps 'lowest top value
        Dim placedAtLeastOneShape As Boolean
        Dim rowHeightVal As Single

        r = 0
        Dim topIsAnchored As Boolean = TextMostlyAnchoredBottom(Row(0)) 'this necessary to keep continued/added rows w/ captions in synch with other rows
        Dim thrPt4TopAnchoredBottoms As Single
        ' In that case the row-0 cells are aligned by their bottoms on one line instead of by
        ' their tops. With Top 100 and a tallest row-0 shape of 40, a 25-high shape gets a top of
        ' 115, so its bottom lands at 140.
        If topIsAnchored = True Then
            thrPt4TopAnchoredBottoms = Top + RowHeight(0, True)
        End If
        While r <= RowCount
            Dim rowAll As List(Of TableCell) = Row(r)
            placedAtLeastOneShape = False

            For Each member In rowAll
                If r = 0 And topIsAnchored = True Then
                    member.extShapeGroup.Top = thrPt4TopAnchoredBottoms - member.extShapeGroup.Height
                Else
                    member.extShapeGroup.Top = lastStart
                End If
                If IsVerticalSep(member) = False Then placedAtLeastOneShape = True
            Next

            If placedAtLeastOneShape = True Then
                rowHeightVal = RowHeight(r, True)
                If rowHeightVal <> -1 Then lastStart += rowHeightVal
                lastStart += vSpacing
            End If
            r += 1
        End While

        'fix height of vertical separators
        r = 0
        ' Covers row indexes below RowCount. Positions from RowContainsVerticalSeparator are used
        ' against the same Row(r) list.
        While r < RowCount  'some row r has vertical separators
            Dim separatorPositions As List(Of Integer) = RowContainsVerticalSeparator(r)
            If separatorPositions IsNot Nothing = True Then
                Dim startRow As List(Of TableCell) = Row(r)
                For Each sepPoint As Integer In separatorPositions
                    If startRow(sepPoint).LineDirection = ExtendedShapeGroup.LineDir.AlmostVertical Then
                        startRow(sepPoint).extShapeGroup.Width = 0
                    End If
                    If startRow(sepPoint).LineDirection = ExtendedShapeGroup.LineDir.Vertical Then
                        startRow(sepPoint).extShapeGroup.Top = TopWithoutSeps()
                        startRow(sepPoint).extShapeGroup.ForceNewHeight(HeightWithoutSeps())
                    End If
                Next
            End If
            r += 1
        End While

    End Sub

    ''' <summary>
    ''' Computes one gap, the content height minus every row's tallest non-line shape divided by
    ''' RowCount, and restacks with it. Example: content 100 high with rows of 20, 20 and 30 gives
    ''' (100 - 70) / 2 = 15. At least two rows are needed, and a gap of 0 or less leaves the layout
    ''' unchanged.
    ''' </summary>
    Public Sub DistributeRows()
        If IsEmpty = True Then Exit Sub
        If RowCount < 1 Then Exit Sub
        Dim spacing As Single = HeightWithoutSeps()
        For rowCounter As Integer = 0 To RowCount
            spacing -= RowHeight(rowCounter, True)
        Next
        spacing /= RowCount
        If spacing <= 0 Then Exit Sub
        FixRowLayout(spacing)
    End Sub

    ''' <summary>
    ''' Same as DistributeRows for columns, but the guard needs a highest column index of at least
    ''' 2, that is, three or more columns.
    ''' </summary>
    Public Sub DistributeColumns()
        If IsEmpty = True Then Exit Sub
        If ColumnCount <= 1 Then Exit Sub
        Dim spacing As Single = WidthWithoutSeps()
        For columnCounter As Integer = 0 To ColumnCount
            spacing -= ColumnWidth(columnCounter, True)
        Next
        spacing /= ColumnCount
        If spacing <= 0 Then Exit Sub
        FixColumnLayout(spacing)
    End Sub
#End Region

#Region "TableCell class (internal)"
    ''' <summary>
    ''' One grid entry: a shape group plus its row and column index. The fields are public and are
    ''' changed in place by the table's numbering, insert and remove code.
    ''' </summary>
    Public Class TableCell
        Public extShapeGroup As ExtendedShapeGroup
        Public column, row As Integer

        ''' <summary>
        ''' Copies the indexes and asks the group for its own duplicate; the caller relabels the
        ''' copy's row or column.
        ''' </summary>
        Public Function Duplicate() As TableCell
            Dim newTableCell As New TableCell
            newTableCell.column = column
            newTableCell.row = row
            newTableCell.extShapeGroup = extShapeGroup.Duplicate
            Return newTableCell
        End Function

        ''' <summary>
        ''' A cell without a group counts as neither a line nor a separator, since LineDirection
        ''' then reports IsntLine as well.
        ''' </summary>
        Public ReadOnly Property IsLine As Boolean
            Get
                If extShapeGroup Is Nothing Then Return False
                Return extShapeGroup.IsLine
            End Get
        End Property

        Public ReadOnly Property LineDirection As ExtendedShapeGroup.LineDir
            Get
                If extShapeGroup Is Nothing Then Return ExtendedShapeGroup.LineDir.IsntLine
                Return extShapeGroup.LineDirection
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return "Table cell in row " & row & " and in column " & column & ", located at Top = " & extShapeGroup.Top & " and Left = " & extShapeGroup.Left
        End Function
    End Class
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised after structural or size changes, carrying values computed after the change.
    ''' </summary>
    Public Event ColumnWidthChange(newAverageWidth As Single, allColsSameWidth As Boolean)
    Public Event RowHeightChange(newAverageHeight As Single, allRowsSameHeight As Boolean)
    Public Event SeparatorsUpdated()

    ''' <summary>
    ''' Uses the highest indexes, so a table with rows 0 to 2 and columns 0 to 1 reads as 2 rows and
    ''' 1 columns, and an empty table shows -1.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "" &
            "Table with " & Me.RowCount & " rows" &
            " and " & Me.ColumnCount & " columns."
    End Function

#End Region

End Class

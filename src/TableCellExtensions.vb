''' <summary>
''' Extension methods on lists of table cells that shift row or column indices, copy a set of cells
''' into a new row or column, and test whether at least half the cells anchor their text at the
''' bottom. The shift methods leave the given index unchanged and move only the higher ones. The
''' copy methods set every copy to a single new index.
''' </summary>
Module TableCellExtensions
    <Runtime.CompilerServices.Extension()>
    Public Sub IncrementColumnAfter(cells As List(Of ShapeTable.TableCell), c As Integer)
        If cells IsNot Nothing Then
            For Each cell In cells
                ' Only cells strictly past c move, so with c=2, columns 3 and 4 become 4 and 5,
                ' column 2 stays, and column 3 is left free.
                If cell.column > c Then cell.column += 1
            Next
        End If
    End Sub
    <Runtime.CompilerServices.Extension()>
    Public Sub IncrementRowAfter(cells As List(Of ShapeTable.TableCell), r As Integer)
        If cells IsNot Nothing Then
            For Each cell In cells
                ' Same rule as for columns: with r=0, rows 1 and 2 become 2 and 3, and row 1 is
                ' left free.
                If cell.row > r Then cell.row += 1
            Next
        End If
    End Sub
    <Runtime.CompilerServices.Extension()>
    Public Function DuplicateAsColumn(cells As List(Of ShapeTable.TableCell), newColNumber As Integer) As List(Of ShapeTable.TableCell)
        ' Stays Nothing until a copy succeeds, so an empty input or copies that all fail return
        ' Nothing, not an empty list.
        Dim tcDuplicates As List(Of ShapeTable.TableCell) = Nothing
        For Each originalTC In cells
            Dim newTC As ShapeTable.TableCell
            Try
                newTC = originalTC.Duplicate
            Catch ex As Exception
                ' A cell whose copy throws is skipped, and the rest are still copied.
                Continue For
            End Try
            If newTC IsNot Nothing Then
                ' The copy sits at the original's top-left position, and only its column index
                ' changes.
                newTC.extShapeGroup.Top = originalTC.extShapeGroup.Top
                newTC.extShapeGroup.Left = originalTC.extShapeGroup.Left
                newTC.column = newColNumber
                If tcDuplicates Is Nothing Then tcDuplicates = New List(Of ShapeTable.TableCell)
                tcDuplicates.Add(newTC)
            End If
        Next
        Return tcDuplicates
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function DuplicateAsRow(cells As List(Of ShapeTable.TableCell), newRowNumber As Integer) As List(Of ShapeTable.TableCell)
        Dim tcDuplicates As List(Of ShapeTable.TableCell) = Nothing
        For Each originalTC In cells
            Dim newTC As ShapeTable.TableCell
            Try
                newTC = originalTC.Duplicate
            Catch ex As Exception
                Continue For
            End Try
            If newTC IsNot Nothing Then
                ' As with columns, the copy keeps the original's position, and only its row index
                ' changes.
                newTC.extShapeGroup.Top = originalTC.extShapeGroup.Top
                newTC.extShapeGroup.Left = originalTC.extShapeGroup.Left
                newTC.row = newRowNumber
                If tcDuplicates Is Nothing Then tcDuplicates = New List(Of ShapeTable.TableCell)
                tcDuplicates.Add(newTC)
            End If
        Next
        Return tcDuplicates
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function TextMostlyAnchoredBottom(cells As List(Of ShapeTable.TableCell)) As Boolean
        ' A null or empty list never counts as bottom-anchored.
        If cells Is Nothing Then Return False
        If cells.Count = 0 Then Return False
        Dim totalAnchorsAtBottom As Integer = 0
        For Each tc In cells
            If tc.extShapeGroup.MainVerticalTextAnchorage = Microsoft.Office.Core.MsoVerticalAnchor.msoAnchorBottom Then totalAnchorsAtBottom += 1
        Next
        ' The division is floating point, so exactly half counts: 2 of 4 gives 2 >= 2.0, which is
        ' True, while 1 of 3 gives 1 >= 1.5, which is False.
        Return totalAnchorsAtBottom >= cells.Count / 2
    End Function
End Module

' Stand-in for PowerPoint's tables (Microsoft.Office.Interop.PowerPoint): rows, columns and cells
' whose shapes hold text, with the cells' own selection.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>A table: a grid of cells of equal size filling the table shape's box.</summary>
    Public Class Table
        Private ReadOnly mOwner As Shape
        Private ReadOnly mCells As Cell(,)

        Friend Sub New(owner As Shape, rows As Integer, columns As Integer)
            mOwner = owner
            ReDim mCells(rows - 1, columns - 1)
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To columns - 1
                    mCells(r, c) = New Cell(Me, r + 1, c + 1, NewCellShape())
                Next
            Next
        End Sub

        Private Function NewCellShape() As Shape
            Dim shp As New Shape(mOwner.Application, MsoShapeType.msoAutoShape, MsoAutoShapeType.msoShapeRectangle)
            shp.Fill.Visible = MsoTriState.msoFalse
            shp.Line.Visible = MsoTriState.msoFalse
            Return shp
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                ' Rows here carries only the row count, built anew on each call; PowerPoint's Rows
                ' collection also gives each Row and can add or delete rows.
                Return New Rows(mCells.GetLength(0))
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(mCells.GetLength(1))
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            If Row < 1 OrElse Row > mCells.GetLength(0) OrElse Column < 1 OrElse Column > mCells.GetLength(1) Then
                Throw Fail("Table.Cell : The index into the specified collection is out of bounds.")
            End If
            Return mCells(Row - 1, Column - 1)
        End Function

        ''' <summary>Puts a cell's shape where the cell is in the table shape's box.</summary>
        Friend Sub PlaceCell(cell As Cell)
            ' Each cell gets an equal share of the table shape's box, e.g. a 300-point-wide,
            ' 3-column table gives 100-point-wide cells; PowerPoint lays cells out by each
            ' column's width and row's height, which can differ.
            Dim w As Single = mOwner.Width / mCells.GetLength(1)
            Dim h As Single = mOwner.Height / mCells.GetLength(0)
            cell.CellShape.SetBox(mOwner.Left + (cell.Column - 1) * w, mOwner.Top + (cell.Row - 1) * h, w, h)
        End Sub

        Friend Sub ClearSelection()
            For Each c As Cell In mCells
                c.Selected = False
            Next
        End Sub

        Friend Function Clone(owner As Shape) As Table
            Dim t As New Table(owner, mCells.GetLength(0), mCells.GetLength(1))
            For r As Integer = 0 To mCells.GetLength(0) - 1
                For c As Integer = 0 To mCells.GetLength(1) - 1
                    Dim src As Shape = mCells(r, c).CellShape
                    t.mCells(r, c).CellShape.Body = If(src.Body Is Nothing, Nothing, src.Body.Clone())
                Next
            Next
            Return t
        End Function
    End Class

    ''' <summary>The rows of a table.</summary>
    Public Class Rows
        Private ReadOnly mCount As Integer

        Friend Sub New(count As Integer)
            mCount = count
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mCount
            End Get
        End Property
    End Class

    ''' <summary>The columns of a table.</summary>
    Public Class Columns
        Private ReadOnly mCount As Integer

        Friend Sub New(count As Integer)
            mCount = count
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mCount
            End Get
        End Property
    End Class

    ''' <summary>A table cell: its shape (holding the cell's text) and whether it is selected.</summary>
    Public Class Cell
        Private ReadOnly mTable As Table
        Friend ReadOnly Row As Integer
        Friend ReadOnly Column As Integer
        Friend ReadOnly CellShape As Shape

        Friend Sub New(table As Table, row As Integer, column As Integer, shp As Shape)
            mTable = table
            Me.Row = row
            Me.Column = column
            CellShape = shp
        End Sub

        Public ReadOnly Property Shape As Shape
            Get
                mTable.PlaceCell(Me)
                Return CellShape
            End Get
        End Property

        Private mSelected As Boolean

        Public Property Selected As Boolean
            Get
                Return mSelected
            End Get
            Friend Set(value As Boolean)
                mSelected = value
            End Set
        End Property
    End Class

End Namespace

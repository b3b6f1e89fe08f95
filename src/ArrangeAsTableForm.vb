''' <summary>
''' Dialog that takes a column count for arranging the selected shapes in a grid, shows how many
''' shapes are selected, and keeps the row count matched to the column choice. actionAfterClose
''' starts as cancel and changes to proceed only when OK is clicked. Both buttons hide the form
''' rather than close it, so the caller can still read the result.
''' </summary>
Public Class ArrangeAsTableForm
    Enum FormResult
        proceed
        cancel
    End Enum
    Public actionAfterClose As FormResult
    Dim nbrShapes As Integer
    Dim userInput As Boolean
    Public Sub New(nbrShapesSelected As Integer)
        InitializeComponent()
        nbrShapes = nbrShapesSelected
        ' A count of zero or below leaves the label blank.
        If nbrShapes <= 0 Then
            ObjectsCountLabel.Text = String.Empty
        ElseIf nbrShapes = 1 Then
            ObjectsCountLabel.Text = My.Resources.ResourceManager.GetString("StackShapesSelectionCountOne")
        Else
            ObjectsCountLabel.Text = String.Format(My.Resources.ResourceManager.GetString("StackShapesSelectionCount"), nbrShapes)
        End If
        ' Fills the row field from the starting column value before the form is shown.
        UpdateRowsNbr()
        actionAfterClose = FormResult.cancel
    End Sub

    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        actionAfterClose = FormResult.proceed
        Me.Hide()
    End Sub
    Private Sub UpdateRowsNbr()
        If nbrShapes < 0 Or ColNbrField.Value <= 0 Then Return
        If ColNbrField.Value = 1 Then
            ' With one column, each shape gets its own row.
            RowNbrField.Value = nbrShapes
        ElseIf ColNbrField.Value >= nbrShapes Then
            ' When there are at least as many columns as shapes, they all fit in one row.
            RowNbrField.Value = 1
        Else
            ' This is ceiling division. For example, 7 shapes in 3 columns leave a remainder of 1,
            ' (7 - 1) / 3 gives 2 full rows, and the leftover shape adds a third row.
            Dim nbrShapesRest As Integer = CInt(nbrShapes Mod ColNbrField.Value)
            Dim nbrRows As Integer = CInt((nbrShapes - nbrShapesRest) / ColNbrField.Value)
            ' The remaining shapes start one more row.
            If nbrShapesRest > 0 Then nbrRows += 1
            RowNbrField.Value = nbrRows
        End If

    End Sub

    Private Sub ColNbrField_ValueChanged(sender As Object, e As EventArgs) Handles ColNbrField.ValueChanged
        UpdateRowsNbr()
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        actionAfterClose = FormResult.cancel
        Me.Hide()
    End Sub
End Class

''' <summary>
''' Dialog that lets the user pick an indent level and shows how many boxes a text split would
''' produce at that level. The counts come from per-level paragraph counts passed to the
''' constructor. The constructor turns these into running totals, so entry i counts the paragraphs
''' at levels 0 through i. Every change on the selector refreshes the hint. status stays proceed
''' unless Cancel is clicked.
''' </summary>
Public Class BreakTextBox
    Public status As FormResults
    ''' <summary>
    ''' There is one slot for each indent level from 0 to 9. The slots stay zero unless the caller
    ''' passes exactly ten counts.
    ''' </summary>
    Private countOfEachIndent() As Integer = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
    Private cumulatedCountOfEachIndent() As Integer = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
    Public indentLevelSelected As Integer
    Enum FormResults
        proceed
        canceled
    End Enum

    Public Sub New(ParamArray paragraphCountOfEachIndent() As Integer)
        InitializeComponent()
        status = FormResults.proceed
        If IsArray(paragraphCountOfEachIndent) Then
            Dim arrayLength = Utils.ArrayLength(paragraphCountOfEachIndent)
            ' An array of any other length is ignored, so every total shown is zero.
            If arrayLength = 10 Then
                ' Arrays are reference types, so this shares the caller's array instead of copying
                ' it.
                countOfEachIndent = paragraphCountOfEachIndent
                cumulatedCountOfEachIndent(0) = countOfEachIndent(0)
                For i As Integer = LBound(countOfEachIndent) + 1 To UBound(countOfEachIndent)
                    ' For example, counts of 2, 3 and 1 give running totals of 2, 5 and 6.
                    cumulatedCountOfEachIndent(i) = cumulatedCountOfEachIndent(i - 1) + countOfEachIndent(i)
                Next i
            End If

        End If
        indentLevelSelected = IndentSelectorBox.Value
        UpdateOutputHintLabel()
    End Sub
    Private Sub UpdateOutputHintLabel()
        ' Keeps the index inside the ten-entry table whatever value the selector allows.
        If indentLevelSelected >= 0 AndAlso indentLevelSelected <= 9 Then
            OutputHintLabel.Text = String.Format(My.Resources.ResourceManager.GetString("SplitTextFinalBoxCount"), cumulatedCountOfEachIndent(indentLevelSelected))
        End If
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        status = FormResults.canceled
        Me.Hide()
    End Sub

    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        status = FormResults.proceed
        Me.Hide()
    End Sub

    Private Sub IndentSelectorBox_ValueChanged(sender As Object, e As EventArgs) Handles IndentSelectorBox.ValueChanged
        indentLevelSelected = IndentSelectorBox.Value
        UpdateOutputHintLabel()
    End Sub
End Class

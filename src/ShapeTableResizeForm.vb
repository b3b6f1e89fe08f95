' Lets the user set a uniform column width, row height and row and column spacing for a
' ShapeTable, entering centimeters that are converted to and from points. SetShapeTable must run
' first: it keeps the table and fills each up-down control with the table's current average,
' clamped to that control's range. Apply then writes the control values back to that same table,
' rows before columns. Resizing is optional and governed by two checkboxes whose states persist in
' My.Settings, while both spacings are reapplied on every Apply.
Imports System.Math

Public Class ShapeTableResizeForm

    Private mShapeTable As ShapeTable

    ''' <summary>
    ''' Restores the saved checkbox states and enables each size control only while its checkbox is
    ''' checked.
    ''' </summary>
    Private Sub ShapeTableResizeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ResizeColumnsCB.Checked = My.Settings.stResizeFormResizeColumns
        Me.ColumnWidthUD.Enabled = Me.ResizeColumnsCB.Checked
        Me.ResizeRowsCB.Checked = My.Settings.stResizeFormResizeRows
        Me.RowHeightUD.Enabled = Me.ResizeRowsCB.Checked
    End Sub

    ''' <summary>
    ''' A Nothing argument changes nothing, so the previously set table and control values stay in
    ''' place.
    ''' </summary>
    Public Sub SetShapeTable(ByRef st As ShapeTable)
        ' This marker is shown beside a value that is only an average of sizes that differ, and
        ' cleared when all sizes match.
        Dim strOnAverage As String = "(" & My.Resources.OnAverage & ")"
        'it configures the input controls to represent the shape table in the most reasonable way
        If st IsNot Nothing Then
            mShapeTable = st

            'column width
            Dim cw As Decimal = Convert.ToDecimal(Utilities.PointToCentimeters(mShapeTable.AverageColumnWidth))
            ' Clamping is needed because a NumericUpDown throws when given a Value outside
            ' Minimum..Maximum. For example, if the average converts to 0.05 cm and Minimum is
            ' 0.1, the control shows 0.1.
            cw = Max(Me.ColumnWidthUD.Minimum, cw)
            cw = Min(Me.ColumnWidthUD.Maximum, cw)
            Me.ColumnWidthUD.Value = cw
            If mShapeTable.AllColumnsSameWidth() Then
                Me.ColAverageWidthLabel.Text = String.Empty
            Else
                Me.ColAverageWidthLabel.Text = strOnAverage
            End If
            'column horizontal spacing
            If mShapeTable.ColumnCount >= 1 Then
                Me.ColumnSpacingUD.Enabled = True
                Dim ch As Decimal = Convert.ToDecimal(Utilities.PointToCentimeters(mShapeTable.AverageHorizontalSpacing))
                ch = Max(Me.ColumnSpacingUD.Minimum, ch)
                ch = Min(Me.ColumnSpacingUD.Maximum, ch)
                Me.ColumnSpacingUD.Value = ch
                If mShapeTable.AllVerticalSpacingsEqual Then
                    Me.ColSpacingAverageLabel.Text = String.Empty
                Else
                    Me.ColSpacingAverageLabel.Text = strOnAverage
                End If
            Else
                Me.ColumnSpacingUD.Enabled = False
                Me.ColSpacingAverageLabel.Text = String.Empty
            End If

            'row height
            Dim rh As Decimal = Convert.ToDecimal(Utilities.PointToCentimeters(mShapeTable.AverageRowHeight))
            rh = Max(Me.RowHeightUD.Minimum, rh)
            rh = Min(Me.RowHeightUD.Maximum, rh)
            Me.RowHeightUD.Value = rh
            If mShapeTable.AllRowsSameHeight Then
                Me.RowAverageHeightLabel.Text = String.Empty
            Else
                Me.RowAverageHeightLabel.Text = strOnAverage
            End If
            'row vertical spacing
            If mShapeTable.RowCount >= 1 Then
                Me.RowSpacingUD.Enabled = True
                Dim rv As Decimal = Convert.ToDecimal(Utilities.PointToCentimeters(mShapeTable.AverageVerticalSpacing))
                rv = Max(Me.RowSpacingUD.Minimum, rv)
                rv = Min(Me.RowSpacingUD.Maximum, rv)
                Me.RowSpacingUD.Value = rv
                If mShapeTable.AllHorizontalSpacingsEqual Then
                    Me.RowSpacingAverageLabel.Text = String.Empty
                Else
                    Me.RowSpacingAverageLabel.Text = strOnAverage
                End If
            Else
                Me.RowSpacingUD.Enabled = False
                Me.RowSpacingAverageLabel.Text = String.Empty
            End If


        End If


    End Sub

    Private Sub ColumnWidthUD_ValueChanged(sender As Object, e As EventArgs) Handles ColumnWidthUD.ValueChanged

    End Sub

    Private Sub RowHeightUD_ValueChanged(sender As Object, e As EventArgs) Handles RowHeightUD.ValueChanged

    End Sub

    Private Sub ColumnSpacingUD_ValueChanged(sender As Object, e As EventArgs) Handles ColumnSpacingUD.ValueChanged

    End Sub

    Private Sub RowSpacingUD_ValueChanged(sender As Object, e As EventArgs) Handles RowSpacingUD.ValueChanged

    End Sub

    Private Sub CloseBtn_Click(sender As Object, e As EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the current values before closing, unlike CloseBtn, which discards them.
    ''' </summary>
    Private Sub CloseAndApplyBtn_Click(sender As Object, e As EventArgs) Handles CloseAndApplyBtn.Click
        Apply()
        Me.Close()
    End Sub

    Private Sub ApplyBtn_Click(sender As Object, e As EventArgs) Handles ApplyBtn.Click
        Apply()
    End Sub

    ''' <summary>
    ''' Does nothing until SetShapeTable has supplied a table, and nothing while the form is hidden.
    ''' Each spacing is stored in the table's Target property and then passed to the matching Fix
    ''' layout call. Spacing markers are cleared unconditionally because the spacing has just been
    ''' made uniform. Size markers are cleared only when that size was applied.
    ''' </summary>
    Public Sub Apply()
        'get control settings and apply them to the shape table
        If mShapeTable IsNot Nothing And Me.Visible Then

            'resize rows
            If Me.ResizeRowsCB.Checked Then
                ' The up-down value is in centimeters; it is converted to Single and then to
                ' points before resizing.
                mShapeTable.ResizeAllRows(Utilities.CentimetersToPoints(Convert.ToSingle(Me.RowHeightUD.Value)))
                Me.RowAverageHeightLabel.Text = String.Empty
            End If
            'fix row vertical spacing
            mShapeTable.TargetVerticalSpacing = Utilities.CentimetersToPoints(Convert.ToSingle(Me.RowSpacingUD.Value))
            mShapeTable.FixRowLayout(mShapeTable.TargetVerticalSpacing)
            Me.RowSpacingAverageLabel.Text = String.Empty

            'resize columns
            If Me.ResizeColumnsCB.Checked Then
                mShapeTable.ResizeAllColumns(Utilities.CentimetersToPoints(Convert.ToSingle(Me.ColumnWidthUD.Value)))
                Me.ColAverageWidthLabel.Text = String.Empty
            End If
            'fix column horizontal spacing
            mShapeTable.TargetHorizontalSpacing = Utilities.CentimetersToPoints(Convert.ToSingle(Me.ColumnSpacingUD.Value))
            mShapeTable.FixColumnLayout(mShapeTable.TargetHorizontalSpacing)
            Me.ColSpacingAverageLabel.Text = String.Empty

        End If
    End Sub


    ''' <summary>
    ''' Saves the choice at once so it is restored the next time the form loads, and enables the
    ''' width control to match.
    ''' </summary>
    Private Sub ResizeColumnsCB_CheckedChanged(sender As Object, e As EventArgs) Handles ResizeColumnsCB.CheckedChanged
        My.Settings.stResizeFormResizeColumns = Me.ResizeColumnsCB.Checked
        My.Settings.Save()
        Me.ColumnWidthUD.Enabled = Me.ResizeColumnsCB.Checked
    End Sub

    ''' <summary>
    ''' Saves the choice at once so it is restored the next time the form loads, and enables the
    ''' height control to match.
    ''' </summary>
    Private Sub ResizeRowsCB_CheckedChanged(sender As Object, e As EventArgs) Handles ResizeRowsCB.CheckedChanged
        My.Settings.stResizeFormResizeRows = Me.ResizeRowsCB.Checked
        My.Settings.Save()
        Me.RowHeightUD.Enabled = Me.ResizeRowsCB.Checked
    End Sub
End Class

Public Class ShapesTableForm
    Public Enum FormResults
        none
        canceled
        createTable
    End Enum
    Public Property result As FormResults

    Private Sub CreateTableButton_Click(sender As Object, e As EventArgs) Handles CreateTableButton.Click
        result = FormResults.createTable
        Me.Hide()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        result = FormResults.canceled
        Me.Hide()
    End Sub

    Private Sub ShapesTableForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        result = FormResults.none

    End Sub


    Public Sub LoadValuesFromSettings()

        ' table default values
        HorSepsThroughRowHeaderCB.Checked = My.Settings.shapeTableHorSeptsThroughRowHeaders
        VertSepsThroughColHeaderCB.Checked = My.Settings.shapeTableVertSepsThroughColHeaders
        If My.Settings.shapeTableDefaultSpacing <= DefaultSpacingSpin.Maximum And My.Settings.shapeTableDefaultSpacing >= DefaultSpacingSpin.Minimum Then DefaultSpacingSpin.Value = My.Settings.shapeTableDefaultSpacing

    End Sub

    Public Sub SaveValueToSettings()

        ' save table settings
        My.Settings.shapeTableHorSeptsThroughRowHeaders = HorSepsThroughRowHeaderCB.Checked
        My.Settings.shapeTableVertSepsThroughColHeaders = VertSepsThroughColHeaderCB.Checked
        My.Settings.shapeTableDefaultSpacing = DefaultSpacingSpin.Value

        My.Settings.Save()

    End Sub
End Class

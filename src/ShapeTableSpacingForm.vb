''' <summary>
''' Lets the user edit a column spacing and a row spacing in centimetres, while application settings
''' store them in points. LoadValuesFromSettings fills the two controls and SaveValuesToSettings
''' converts them back and persists them. OK and Cancel only record the choice in Proceed and hide
''' the form, so its values stay readable afterwards.
''' </summary>
Public Class ShapeTableSpacingForm

    Private mUserChoice As Boolean = False

    Private Sub ResetButton_Click(sender As Object, e As EventArgs) Handles ResetButton.Click
        ' This only changes the controls; the settings keep their old values until
        ' SaveValuesToSettings runs.
        ColumnSpacingUD.Value = CDec(Utilities.PointToCentimeters(Globals.ThisAddIn.DefaultStColumnSpacing))
        RowSpacingUD.Value = CDec(Utilities.PointToCentimeters(Globals.ThisAddIn.DefaultStRowSpacing))
    End Sub

    Public Sub LoadValuesFromSettings()

        ' The settings hold points and the controls centimetres, so each range is checked in
        ' centimetres.
        Dim spacing As Single = My.Settings.stColumnSpacing

        ' An out-of-range stored value is replaced by the default rather than clamped, because
        ' setting NumericUpDown.Value outside Minimum–Maximum throws.
        If Utilities.PointToCentimeters(spacing) < CSng(ColumnSpacingUD.Minimum) Then
            spacing = Globals.ThisAddIn.DefaultStColumnSpacing
        End If

        If Utilities.PointToCentimeters(spacing) > CSng(ColumnSpacingUD.Maximum) Then
            spacing = Globals.ThisAddIn.DefaultStColumnSpacing
        End If

        ColumnSpacingUD.Value = CDec(Utilities.PointToCentimeters(spacing))

        spacing = My.Settings.stRowSpacing

        If Utilities.PointToCentimeters(spacing) < CSng(RowSpacingUD.Minimum) Then
            spacing = Globals.ThisAddIn.DefaultStRowSpacing
        End If

        If Utilities.PointToCentimeters(spacing) > CSng(RowSpacingUD.Maximum) Then
            spacing = Globals.ThisAddIn.DefaultStRowSpacing
        End If

        RowSpacingUD.Value = CDec(Utilities.PointToCentimeters(spacing))

    End Sub

    Public Sub SaveValuesToSettings()

        My.Settings.stColumnSpacing = Utilities.CentimetersToPoints(CSng(ColumnSpacingUD.Value))
        My.Settings.stRowSpacing = Utilities.CentimetersToPoints(CSng(RowSpacingUD.Value))
        ' Without Save, the new values would last only for the current session.
        My.Settings.Save()

    End Sub

    Public ReadOnly Property Proceed As Boolean
        Get
            Return mUserChoice
        End Get
    End Property

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click

        mUserChoice = True

        ' The form is hidden, not closed, so the caller can still read Proceed and the controls.
        Me.Hide()

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        mUserChoice = False

        Me.Hide()
    End Sub

End Class

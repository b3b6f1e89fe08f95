''' <summary>
''' Dialog that asks after which row or column of a shape table to insert, with the count passed to
''' the constructor used as the spinner's upper bound. The caller builds it, reads Status once the
''' form hides, and uses Value and KeepSize only when Status is Ok. Type selects the prompt text
''' through UpdateLabels, both at construction and whenever Type is set.
''' </summary>
Public Class InsertInShapeTableForm

    Private mStatus As FormStatus
    Private mType As FormType

    Public Sub New(type As FormType, number As Integer)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Status = FormStatus.Cancel
        mType = type
        Call UpdateLabels()
        NumericUpDown1.Maximum = number
        ' With a zero maximum the form hides itself right after construction.
        If NumericUpDown1.Maximum = 0 Then
            Me.Hide()
        End If
    End Sub

    Public Enum FormType
        Rows
        Columns
    End Enum

    Public Enum FormStatus
        Ok
        Cancel
    End Enum

    Public Property Status() As FormStatus
        Get
            Status = mStatus
        End Get
        Private Set(val As FormStatus)
            mStatus = val
        End Set
    End Property

    Public Property Type() As FormType
        Get
            Type = mType
        End Get
        Set(val As FormType)
            mType = val
            Call UpdateLabels()
        End Set
    End Property

    Public Property KeepSize() As Boolean
        Get
            KeepSize = CheckBoxKeepSize.Checked
        End Get
        Set(val As Boolean)
            CheckBoxKeepSize.Checked = val
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Value = NumericUpDown1.Value
        End Get
        Set(val As Integer)
            ' A value outside the spinner's range is ignored rather than clamped, so the spinner
            ' keeps its current value.
            If val <= NumericUpDown1.Maximum And val >= NumericUpDown1.Minimum Then
                NumericUpDown1.Value = val
            End If
        End Set
    End Property

    Private Sub UpdateLabels()
        If mType = FormType.Columns Then
            PromptLabel.Text = My.Resources.InsertShapeTableColAfter
        Else
            PromptLabel.Text = My.Resources.InsertShapeTableRowAfter
        End If
    End Sub

    Private Sub OkBtn_Click(sender As System.Object, e As System.EventArgs)
        Status = InsertInShapeTableForm.FormStatus.Ok
        Me.Hide()
    End Sub

    Private Sub CancelBtn_Click(sender As System.Object, e As System.EventArgs)
        Status = InsertInShapeTableForm.FormStatus.Cancel
        Me.Hide()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The zero test runs first, so with a maximum of 0 the first-position text wins; with a
        ' maximum of 3, values 1 and 2 hide the label.
        If NumericUpDown1.Value = 0 Then
            LabelIsFirst.Visible = True
            LabelIsFirst.Text = My.Resources.InsertInShapeTableFirstPos
        ElseIf NumericUpDown1.Value = NumericUpDown1.Maximum Then
            LabelIsFirst.Visible = True
            LabelIsFirst.Text = My.Resources.InsertInShapeTableLastPos
        Else
            LabelIsFirst.Visible = False
        End If
    End Sub

End Class

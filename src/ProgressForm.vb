''' <summary>
''' Shows a cancellable progress dialog: the constructor sets the labels and the bar's maximum,
''' callers push values through UpdateProgress, and Stop only sets status to halt, which the running
''' work must poll.
''' </summary>
Public Class ProgressForm
    Public status As FormStatus
    Public Enum FormStatus
        proceed
        halt
    End Enum
    Sub New(what As String, whyItsLong As String, maximum As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        status = FormStatus.proceed
        WhyItsLongLabel.Text = whyItsLong
        WhatLabel.Text = what
        ProgressBar.Maximum = maximum
        ProgressBar.Value = 0
    End Sub

    Public Sub UpdateProgress(pg As Integer)
        ' Out-of-range values are dropped, because assigning them to Value would throw.
        If pg > ProgressBar.Maximum Or pg < ProgressBar.Minimum Then
            Exit Sub
        End If

        ProgressBar.Value = pg
    End Sub

    Private Sub StopBtn_Click(sender As Object, e As EventArgs) Handles StopBtn.Click
        status = FormStatus.halt

    End Sub
End Class

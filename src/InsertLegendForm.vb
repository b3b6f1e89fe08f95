''' <summary>
''' Lets the user pick a legend style and enter up to four row texts, then hands the choice back to
''' the caller. Clicking a sample image checks its matching radio button. Proceed and Cancel record
''' the outcome and hide the form instead of closing it. Because the form is only hidden, the caller
''' can still read GetLegendType, GetTexts and GetNextAction afterwards.
''' </summary>
Public Class InsertLegendForm

    Public Enum LegendType
        rectangles
        lines
        moons
        arrows
        plusMinus
        colorGradient
        scale
        traffic
    End Enum

    Public Enum FormResult
        proceed
        cancel
    End Enum

    Private actionAfterClose As FormResult

    Public Sub New()
        InitializeComponent()
        ' Until Proceed is clicked, the recorded outcome stays cancel, so hiding the form any
        ' other way reports cancel.
        actionAfterClose = FormResult.cancel
    End Sub

    ''' <summary>
    ''' Each image box click handler here checks the radio button beside its sample image.
    ''' </summary>
    Private Sub MoonImgBox_Click(sender As Object, e As EventArgs) Handles MoonImgBox.Click
        MoonRadio.Checked = True
    End Sub

    Private Sub ArrowImgBox_Click(sender As Object, e As EventArgs) Handles ArrowImgBox.Click
        ArrowRadio.Checked = True
    End Sub

    Private Sub GradientImgBox_Click(sender As Object, e As EventArgs) Handles GradientImgBox.Click
        GradientRadio.Checked = True
    End Sub

    Private Sub PlusMinusImgBox_Click(sender As Object, e As EventArgs) Handles PlusMinusImgBox.Click
        PlusMinusRadio.Checked = True
    End Sub

    Private Sub ScaleImgBox_Click(sender As Object, e As EventArgs) Handles ScaleImgBox.Click
        ScaleRadio.Checked = True
    End Sub

    Private Sub TrafficImgBox_Click(sender As Object, e As EventArgs) Handles TrafficImgBox.Click
        TrafficRadio.Checked = True
    End Sub

    Public Function GetLegendType() As LegendType
        ' Only the standard tab is matched by name, for rectangles and lines; any other selected
        ' tab is read as the image-legend tab.
        If TabControl.SelectedTab.Name = "TabPageStandard" Then
            If RectanglesRadio.Checked Then
                Return LegendType.rectangles
            ElseIf LinesRadio.Checked Then
                Return LegendType.lines
            End If
        Else
            If MoonRadio.Checked Then
                Return LegendType.moons
            ElseIf ArrowRadio.Checked Then
                Return LegendType.arrows
            ElseIf GradientRadio.Checked Then
                Return LegendType.colorGradient
            ElseIf ScaleRadio.Checked Then
                Return LegendType.scale
            ElseIf PlusMinusRadio.Checked Then
                Return LegendType.plusMinus
            ElseIf TrafficRadio.Checked Then
                Return LegendType.traffic
            End If
        End If
    End Function

    Public Function GetTexts() As String()
        ' New String(4) creates five slots, indices 0 to 4, so text box N lands at index N.
        Dim texts As String() = New String(4) {}
        texts(0) = Nothing '(no texts for row 0, for the titles in the graph row)
        texts(1) = contentTB1.Text
        texts(2) = contentTB2.Text
        texts(3) = contentTB3.Text
        texts(4) = contentTB4.Text
        Return texts
    End Function

    Public Function GetNextAction() As FormResult
        Return actionAfterClose
    End Function

    Private Sub ProceedButton_Click(sender As Object, e As EventArgs) Handles ProceedButton.Click
        actionAfterClose = FormResult.proceed
        ' Hide rather than Close keeps the controls alive for the getters.
        Hide()
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        actionAfterClose = FormResult.cancel
        Hide()
    End Sub
End Class

''' <summary>
''' A form whose button only hides it; its Load handler does nothing.
''' </summary>
Public Class SelectSimilarForm
   Private Sub saveCloseButton_Click(sender As Object, e As EventArgs) Handles saveCloseButton.Click
      Me.Hide()
   End Sub

   Private Sub SelectSimilarForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

   End Sub
End Class

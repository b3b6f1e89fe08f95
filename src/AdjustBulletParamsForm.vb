''' <summary>
''' Lets the user edit five per-level bullet characters and a paragraph-spacing flag held in
''' ParagraphStyleParameters. The constructor stores the parameters and fills the text boxes from
''' them. Button2 reloads them, discarding edits. Button1 writes one-character entries back as
''' character codes, sets Status to ClosedAndUpdateBullets and hides the form, so Status tells the
''' caller whether Button1 was pressed.
''' </summary>
Public Class AdjustBulletParamsForm
   Public Enum FormStatus
      Closed
      ClosedAndUpdateBullets
   End Enum

   ''' <summary>
   ''' Set to Closed in the constructor and changed only by Button1, with no reset, so a reused
   ''' instance keeps ClosedAndUpdateBullets once set.
   ''' </summary>
   Private mStatus As FormStatus
   Private mParams As ParagraphStyleParameters

   Private Sub New(ByRef params As ParagraphStyleParameters)
      InitializeComponent()
      mStatus = FormStatus.Closed
      mParams = params

      ' Runs after InitializeComponent because it writes into the designer-created controls.
      LoadParameters()
   End Sub

   Public ReadOnly Property Status() As FormStatus
      Get
         Return mStatus
      End Get
   End Property

   Private Sub LoadParameters()
      ' Each level is held as an integer character code, for example 42 shows as "*";
      ' Convert.ToChar throws for codes outside 0 to 65535.
      Lev1BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel1)
      Lev2BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel2)
      Lev3BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel3)
      Lev4BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel4)
      Lev5BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel5)
      ' Always checked on load, whatever the stored AutoAdjustBulletParagraphSpace value is.
      AdjustBulletParagraphSpaceCB.Checked = True
   End Sub

   Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
      LoadParameters()
   End Sub

   Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
      Dim params As ParagraphStyleParameters = mParams

      ' Only a one-character entry is taken; empty or longer text keeps the caller's value.
      ' GetChar counts from 1.
      If Len(Lev1BulletTextB.Text) = 1 Then
         ' The character's code is stored, so "*" becomes 42.
         params.BulletCharLevel1 = Convert.ToInt32(GetChar(Lev1BulletTextB.Text, 1))
      End If

      If Len(Lev2BulletTextB.Text) = 1 Then
         params.BulletCharLevel2 = Convert.ToInt32(GetChar(Lev2BulletTextB.Text, 1))
      End If

      If Len(Lev3BulletTextB.Text) = 1 Then
         params.BulletCharLevel3 = Convert.ToInt32(GetChar(Lev3BulletTextB.Text, 1))
      End If

      If Len(Lev4BulletTextB.Text) = 1 Then
         params.BulletCharLevel4 = Convert.ToInt32(GetChar(Lev4BulletTextB.Text, 1))
      End If

      If Len(Lev5BulletTextB.Text) = 1 Then
         params.BulletCharLevel5 = Convert.ToInt32(GetChar(Lev5BulletTextB.Text, 1))
      End If

      params.AutoAdjustBulletParagraphSpace = AdjustBulletParagraphSpaceCB.Checked
      mStatus = FormStatus.ClosedAndUpdateBullets

      ' Hiding rather than closing keeps the instance alive, so Status stays readable.
      Me.Hide()
   End Sub
End Class

' Provides a dialog for editing bullet settings for five list levels: the bullet character, the
' left indent, the relative bullet size and whether bullet paragraph spacing is adjusted
' automatically. The constructor copies the parameters into the controls. Either OK button writes
' the accepted values back through SaveParams and hides the form, while Cancel hides it without
' saving. The caller then reads Status to see which button closed the dialog, and GetParameters to
' get the edited settings.
Imports System.ComponentModel

Public Class AdjustBulletsParamForm
    Private mStatus As FormStatus
    Private mParams As ParagraphStyleParameters

    Public Sub New(ByRef params As ParagraphStyleParameters)
        InitializeComponent()
        mStatus = FormStatus.Running
        mParams = params
        ' Bullet characters are stored as integer character codes, so each one is converted to a
        ' character for its text box.
        Lev1BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel1)
        Lev2BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel2)
        Lev3BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel3)
        Lev4BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel4)
        Lev5BulletTextB.Text = Convert.ToChar(mParams.BulletCharLevel5)
        AdjustBulletParagraphSpaceCB.Checked = mParams.AutoAdjustBulletParagraphSpace
        Lev1BulletSpacingNum.Value = mParams.LeftIndentLevel1
        Lev2BulletSpacingNum.Value = mParams.LeftIndentLevel2
        Lev3BulletSpacingNum.Value = mParams.LeftIndentLevel3
        Lev4BulletSpacingNum.Value = mParams.LeftIndentLevel4
        Lev5BulletSpacingNum.Value = mParams.LeftIndentLevel5
        ' The relative size is stored as a fraction but shown as a percentage, so 0.75 appears as
        ' 75.
        BulletSizeNum.Value = CInt(mParams.DefaultBulletRelativeSize * 100)
    End Sub

    Public Function GetParameters() As ParagraphStyleParameters
        Return mParams
    End Function

    Private Sub SaveParams()
        ' Only a single-character entry is saved; an empty or longer entry keeps the previous
        ' character for that level.
        If Len(Lev1BulletTextB.Text) = 1 Then
            mParams.BulletCharLevel1 = Convert.ToInt32(GetChar(Lev1BulletTextB.Text, 1))
        End If
        If Len(Lev2BulletTextB.Text) = 1 Then
            mParams.BulletCharLevel2 = Convert.ToInt32(GetChar(Lev2BulletTextB.Text, 1))
        End If
        If Len(Lev3BulletTextB.Text) = 1 Then
            mParams.BulletCharLevel3 = Convert.ToInt32(GetChar(Lev3BulletTextB.Text, 1))
        End If
        If Len(Lev4BulletTextB.Text) = 1 Then
            mParams.BulletCharLevel4 = Convert.ToInt32(GetChar(Lev4BulletTextB.Text, 1))
        End If
        If Len(Lev5BulletTextB.Text) = 1 Then
            mParams.BulletCharLevel5 = Convert.ToInt32(GetChar(Lev5BulletTextB.Text, 1))
        End If
        ' Indents outside 0 to 300 inclusive are ignored, which leaves the stored value unchanged.
        If (Lev1BulletSpacingNum.Value >= 0) And (Lev1BulletSpacingNum.Value <= 300) Then
            mParams.LeftIndentLevel1 = Convert.ToInt32(Lev1BulletSpacingNum.Value)
        End If
        If (Lev2BulletSpacingNum.Value >= 0) And (Lev2BulletSpacingNum.Value <= 300) Then
            mParams.LeftIndentLevel2 = Convert.ToInt32(Lev2BulletSpacingNum.Value)
        End If
        If (Lev3BulletSpacingNum.Value >= 0) And (Lev3BulletSpacingNum.Value <= 300) Then
            mParams.LeftIndentLevel3 = Convert.ToInt32(Lev3BulletSpacingNum.Value)
        End If
        If (Lev4BulletSpacingNum.Value >= 0) And (Lev4BulletSpacingNum.Value <= 300) Then
            mParams.LeftIndentLevel4 = Convert.ToInt32(Lev4BulletSpacingNum.Value)
        End If
        If (Lev5BulletSpacingNum.Value >= 0) And (Lev5BulletSpacingNum.Value <= 300) Then
            mParams.LeftIndentLevel5 = Convert.ToInt32(Lev5BulletSpacingNum.Value)
        End If
        ' A percentage from 5 to 200 becomes a fraction from 0.05 to 2.0; for example, 150 is
        ' stored as 1.5.
        If (BulletSizeNum.Value >= 5) And (BulletSizeNum.Value <= 200) Then
            mParams.DefaultBulletRelativeSize = Convert.ToDouble(BulletSizeNum.Value / 100)
        End If
        mParams.AutoAdjustBulletParagraphSpace = AdjustBulletParagraphSpaceCB.Checked
    End Sub

    Public ReadOnly Property Status() As FormStatus
        Get
            Return mStatus
        End Get
    End Property

    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        ' Both OK buttons save in the same way and differ only in the status reported to the
        ' caller.
        mStatus = FormStatus.ClosedOk
        'saving parameters
        SaveParams()
        ' Hide is used rather than Close, so the caller can still read Status and GetParameters
        ' afterward.
        Me.Hide()
    End Sub

    Private Sub OkActionBtn_Click(sender As Object, e As EventArgs) Handles OkActionBtn.Click
        mStatus = FormStatus.ClosedAndUpdateBullets
        'saving parameters
        SaveParams()
        Me.Hide()
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        ' Cancel does not call SaveParams, so the parameters keep their values from the
        ' constructor.
        mStatus = FormStatus.ClosedCancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Running remains the status until one of the three buttons is clicked.
    ''' </summary>
    Public Enum FormStatus
        Running
        ClosedOk
        ClosedAndUpdateBullets
        ClosedCancel
    End Enum

End Class

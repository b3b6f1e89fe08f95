<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AdjustBulletsParamForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdjustBulletsParamForm))
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.OkActionBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.Lev1BulletTextB = New System.Windows.Forms.TextBox()
        Me.Lev1BulletSpacingNum = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lev2BulletSpacingNum = New System.Windows.Forms.NumericUpDown()
        Me.Lev2BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Lev3BulletSpacingNum = New System.Windows.Forms.NumericUpDown()
        Me.Lev3BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Lev4BulletSpacingNum = New System.Windows.Forms.NumericUpDown()
        Me.Lev4BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Lev5BulletSpacingNum = New System.Windows.Forms.NumericUpDown()
        Me.Lev5BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.AdjustBulletParagraphSpaceCB = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BulletSizeNum = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.Lev1BulletSpacingNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lev2BulletSpacingNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lev3BulletSpacingNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lev4BulletSpacingNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lev5BulletSpacingNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BulletSizeNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkBtn
        '
        resources.ApplyResources(Me.OkBtn, "OkBtn")
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'OkActionBtn
        '
        resources.ApplyResources(Me.OkActionBtn, "OkActionBtn")
        Me.OkActionBtn.Name = "OkActionBtn"
        Me.OkActionBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'Lev1BulletTextB
        '
        resources.ApplyResources(Me.Lev1BulletTextB, "Lev1BulletTextB")
        Me.Lev1BulletTextB.Name = "Lev1BulletTextB"
        '
        'Lev1BulletSpacingNum
        '
        resources.ApplyResources(Me.Lev1BulletSpacingNum, "Lev1BulletSpacingNum")
        Me.Lev1BulletSpacingNum.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Lev1BulletSpacingNum.Name = "Lev1BulletSpacingNum"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Lev2BulletSpacingNum
        '
        resources.ApplyResources(Me.Lev2BulletSpacingNum, "Lev2BulletSpacingNum")
        Me.Lev2BulletSpacingNum.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Lev2BulletSpacingNum.Name = "Lev2BulletSpacingNum"
        '
        'Lev2BulletTextB
        '
        resources.ApplyResources(Me.Lev2BulletTextB, "Lev2BulletTextB")
        Me.Lev2BulletTextB.Name = "Lev2BulletTextB"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Lev3BulletSpacingNum
        '
        resources.ApplyResources(Me.Lev3BulletSpacingNum, "Lev3BulletSpacingNum")
        Me.Lev3BulletSpacingNum.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Lev3BulletSpacingNum.Name = "Lev3BulletSpacingNum"
        '
        'Lev3BulletTextB
        '
        resources.ApplyResources(Me.Lev3BulletTextB, "Lev3BulletTextB")
        Me.Lev3BulletTextB.Name = "Lev3BulletTextB"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Lev4BulletSpacingNum
        '
        resources.ApplyResources(Me.Lev4BulletSpacingNum, "Lev4BulletSpacingNum")
        Me.Lev4BulletSpacingNum.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Lev4BulletSpacingNum.Name = "Lev4BulletSpacingNum"
        '
        'Lev4BulletTextB
        '
        resources.ApplyResources(Me.Lev4BulletTextB, "Lev4BulletTextB")
        Me.Lev4BulletTextB.Name = "Lev4BulletTextB"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Lev5BulletSpacingNum
        '
        resources.ApplyResources(Me.Lev5BulletSpacingNum, "Lev5BulletSpacingNum")
        Me.Lev5BulletSpacingNum.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Lev5BulletSpacingNum.Name = "Lev5BulletSpacingNum"
        '
        'Lev5BulletTextB
        '
        resources.ApplyResources(Me.Lev5BulletTextB, "Lev5BulletTextB")
        Me.Lev5BulletTextB.Name = "Lev5BulletTextB"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'AdjustBulletParagraphSpaceCB
        '
        resources.ApplyResources(Me.AdjustBulletParagraphSpaceCB, "AdjustBulletParagraphSpaceCB")
        Me.AdjustBulletParagraphSpaceCB.Name = "AdjustBulletParagraphSpaceCB"
        Me.AdjustBulletParagraphSpaceCB.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'BulletSizeNum
        '
        resources.ApplyResources(Me.BulletSizeNum, "BulletSizeNum")
        Me.BulletSizeNum.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.BulletSizeNum.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.BulletSizeNum.Name = "BulletSizeNum"
        Me.BulletSizeNum.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'AdjustBulletsParamForm
        '
        Me.AcceptButton = Me.OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ControlBox = False
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.AdjustBulletParagraphSpaceCB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BulletSizeNum)
        Me.Controls.Add(Me.Lev5BulletSpacingNum)
        Me.Controls.Add(Me.Lev5BulletTextB)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Lev4BulletSpacingNum)
        Me.Controls.Add(Me.Lev4BulletTextB)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Lev3BulletSpacingNum)
        Me.Controls.Add(Me.Lev3BulletTextB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lev2BulletSpacingNum)
        Me.Controls.Add(Me.Lev2BulletTextB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Lev1BulletSpacingNum)
        Me.Controls.Add(Me.Lev1BulletTextB)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OkActionBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdjustBulletsParamForm"
        CType(Me.Lev1BulletSpacingNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lev2BulletSpacingNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lev3BulletSpacingNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lev4BulletSpacingNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lev5BulletSpacingNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BulletSizeNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OkBtn As Button
    Friend WithEvents OkActionBtn As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents Lev1BulletTextB As TextBox
    Friend WithEvents Lev1BulletSpacingNum As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Lev2BulletSpacingNum As NumericUpDown
    Friend WithEvents Lev2BulletTextB As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Lev3BulletSpacingNum As NumericUpDown
    Friend WithEvents Lev3BulletTextB As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Lev4BulletSpacingNum As NumericUpDown
    Friend WithEvents Lev4BulletTextB As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Lev5BulletSpacingNum As NumericUpDown
    Friend WithEvents Lev5BulletTextB As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents AdjustBulletParagraphSpaceCB As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents BulletSizeNum As NumericUpDown
    Friend WithEvents Label10 As Label
End Class

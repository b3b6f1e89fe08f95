<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AdjustBulletParamsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdjustBulletParamsForm))
        Me.AdjustBulletParagraphSpaceCB = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lev2BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Lev3BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lev4BulletTextB = New System.Windows.Forms.TextBox()
        Me.Lev5BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Lev1BulletTextB = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AdjustBulletParagraphSpaceCB
        '
        resources.ApplyResources(Me.AdjustBulletParagraphSpaceCB, "AdjustBulletParagraphSpaceCB")
        Me.AdjustBulletParagraphSpaceCB.Checked = True
        Me.AdjustBulletParagraphSpaceCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AdjustBulletParagraphSpaceCB.Name = "AdjustBulletParagraphSpaceCB"
        Me.AdjustBulletParagraphSpaceCB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Lev2BulletTextB
        '
        Me.Lev2BulletTextB.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Lev2BulletTextB, "Lev2BulletTextB")
        Me.Lev2BulletTextB.Name = "Lev2BulletTextB"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Lev3BulletTextB
        '
        Me.Lev3BulletTextB.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Lev3BulletTextB, "Lev3BulletTextB")
        Me.Lev3BulletTextB.Name = "Lev3BulletTextB"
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
        'Lev4BulletTextB
        '
        Me.Lev4BulletTextB.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Lev4BulletTextB, "Lev4BulletTextB")
        Me.Lev4BulletTextB.Name = "Lev4BulletTextB"
        '
        'Lev5BulletTextB
        '
        Me.Lev5BulletTextB.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Lev5BulletTextB, "Lev5BulletTextB")
        Me.Lev5BulletTextB.Name = "Lev5BulletTextB"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Lev1BulletTextB
        '
        Me.Lev1BulletTextB.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Lev1BulletTextB, "Lev1BulletTextB")
        Me.Lev1BulletTextB.Name = "Lev1BulletTextB"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'AdjustBulletParamsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Lev1BulletTextB)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Lev5BulletTextB)
        Me.Controls.Add(Me.Lev4BulletTextB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Lev3BulletTextB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Lev2BulletTextB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AdjustBulletParagraphSpaceCB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "AdjustBulletParamsForm"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents AdjustBulletParagraphSpaceCB As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Lev2BulletTextB As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Lev3BulletTextB As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Lev4BulletTextB As TextBox
    Friend WithEvents Lev5BulletTextB As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Lev1BulletTextB As TextBox
    Friend WithEvents Label7 As Label
End Class

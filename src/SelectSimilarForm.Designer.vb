<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSimilarForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectSimilarForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.checkBoxLineDashStyle = New System.Windows.Forms.CheckBox()
        Me.checkBoxLineColor = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.checkBoxFillColor = New System.Windows.Forms.CheckBox()
        Me.saveCloseButton = New System.Windows.Forms.Button()
        Me.SaveCloseExecuteButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.checkBoxLineDashStyle)
        Me.GroupBox1.Controls.Add(Me.checkBoxLineColor)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'checkBoxLineDashStyle
        '
        resources.ApplyResources(Me.checkBoxLineDashStyle, "checkBoxLineDashStyle")
        Me.checkBoxLineDashStyle.Name = "checkBoxLineDashStyle"
        Me.checkBoxLineDashStyle.UseVisualStyleBackColor = True
        '
        'checkBoxLineColor
        '
        resources.ApplyResources(Me.checkBoxLineColor, "checkBoxLineColor")
        Me.checkBoxLineColor.Name = "checkBoxLineColor"
        Me.checkBoxLineColor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.checkBoxFillColor)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'checkBoxFillColor
        '
        resources.ApplyResources(Me.checkBoxFillColor, "checkBoxFillColor")
        Me.checkBoxFillColor.Name = "checkBoxFillColor"
        Me.checkBoxFillColor.UseVisualStyleBackColor = True
        '
        'saveCloseButton
        '
        resources.ApplyResources(Me.saveCloseButton, "saveCloseButton")
        Me.saveCloseButton.Name = "saveCloseButton"
        Me.saveCloseButton.UseVisualStyleBackColor = True
        '
        'SaveCloseExecuteButton
        '
        resources.ApplyResources(Me.SaveCloseExecuteButton, "SaveCloseExecuteButton")
        Me.SaveCloseExecuteButton.Name = "SaveCloseExecuteButton"
        Me.SaveCloseExecuteButton.UseVisualStyleBackColor = True
        '
        'SelectSimilarForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SaveCloseExecuteButton)
        Me.Controls.Add(Me.saveCloseButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SelectSimilarForm"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents checkBoxLineDashStyle As CheckBox
    Friend WithEvents checkBoxLineColor As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents checkBoxFillColor As CheckBox
    Friend WithEvents saveCloseButton As Button
   Friend WithEvents SaveCloseExecuteButton As Button
End Class

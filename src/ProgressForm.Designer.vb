<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressForm))
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.WhatLabel = New System.Windows.Forms.Label()
        Me.WhyItsLongLabel = New System.Windows.Forms.Label()
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.UseWaitCursor = True
        '
        'WhatLabel
        '
        resources.ApplyResources(Me.WhatLabel, "WhatLabel")
        Me.WhatLabel.Name = "WhatLabel"
        Me.WhatLabel.UseWaitCursor = True
        '
        'WhyItsLongLabel
        '
        resources.ApplyResources(Me.WhyItsLongLabel, "WhyItsLongLabel")
        Me.WhyItsLongLabel.Name = "WhyItsLongLabel"
        Me.WhyItsLongLabel.UseWaitCursor = True
        '
        'StopBtn
        '
        Me.StopBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.StopBtn, "StopBtn")
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.UseVisualStyleBackColor = True
        Me.StopBtn.UseWaitCursor = True
        '
        'ProgressForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.StopBtn
        Me.Controls.Add(Me.StopBtn)
        Me.Controls.Add(Me.WhyItsLongLabel)
        Me.Controls.Add(Me.WhatLabel)
        Me.Controls.Add(Me.ProgressBar)
        Me.Name = "ProgressForm"
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents WhatLabel As System.Windows.Forms.Label
    Friend WithEvents WhyItsLongLabel As System.Windows.Forms.Label
    Friend WithEvents StopBtn As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BreakTextBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BreakTextBox))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.IndentSelectorBox = New System.Windows.Forms.NumericUpDown()
        Me.OutputHintLabel = New System.Windows.Forms.Label()
        CType(Me.IndentSelectorBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.AutoEllipsis = True
        Me.Label1.Name = "Label1"
        '
        'OkBtn
        '
        resources.ApplyResources(Me.OkBtn, "OkBtn")
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'IndentSelectorBox
        '
        resources.ApplyResources(Me.IndentSelectorBox, "IndentSelectorBox")
        Me.IndentSelectorBox.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.IndentSelectorBox.Name = "IndentSelectorBox"
        Me.IndentSelectorBox.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'OutputHintLabel
        '
        resources.ApplyResources(Me.OutputHintLabel, "OutputHintLabel")
        Me.OutputHintLabel.Name = "OutputHintLabel"
        '
        'BreakTextBox
        '
        Me.AcceptButton = Me.OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.Controls.Add(Me.OutputHintLabel)
        Me.Controls.Add(Me.IndentSelectorBox)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.Label1)
        Me.Name = "BreakTextBox"
        CType(Me.IndentSelectorBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents OkBtn As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents IndentSelectorBox As NumericUpDown
    Friend WithEvents OutputHintLabel As Label
End Class

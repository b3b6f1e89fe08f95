<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertInShapeTableForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim OkBtn As System.Windows.Forms.Button
        Dim CancelBtn As System.Windows.Forms.Button
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertInShapeTableForm))
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.LabelIsFirst = New System.Windows.Forms.Label()
        Me.CheckBoxKeepSize = New System.Windows.Forms.CheckBox()
        Me.CopySeparatorsCB = New System.Windows.Forms.CheckBox()
        OkBtn = New System.Windows.Forms.Button()
        CancelBtn = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkBtn
        '
        resources.ApplyResources(OkBtn, "OkBtn")
        OkBtn.Name = "OkBtn"
        OkBtn.UseVisualStyleBackColor = True
        AddHandler OkBtn.Click, AddressOf Me.OkBtn_Click
        '
        'CancelBtn
        '
        resources.ApplyResources(CancelBtn, "CancelBtn")
        CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        CancelBtn.Name = "CancelBtn"
        CancelBtn.UseVisualStyleBackColor = True
        AddHandler CancelBtn.Click, AddressOf Me.CancelBtn_Click
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PromptLabel
        '
        resources.ApplyResources(Me.PromptLabel, "PromptLabel")
        Me.PromptLabel.Name = "PromptLabel"
        '
        'LabelIsFirst
        '
        resources.ApplyResources(Me.LabelIsFirst, "LabelIsFirst")
        Me.LabelIsFirst.Name = "LabelIsFirst"
        '
        'CheckBoxKeepSize
        '
        resources.ApplyResources(Me.CheckBoxKeepSize, "CheckBoxKeepSize")
        Me.CheckBoxKeepSize.Name = "CheckBoxKeepSize"
        Me.CheckBoxKeepSize.UseVisualStyleBackColor = True
        '
        'CopySeparatorsCB
        '
        resources.ApplyResources(Me.CopySeparatorsCB, "CopySeparatorsCB")
        Me.CopySeparatorsCB.Checked = True
        Me.CopySeparatorsCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CopySeparatorsCB.Name = "CopySeparatorsCB"
        Me.CopySeparatorsCB.UseVisualStyleBackColor = True
        '
        'InsertInShapeTableForm
        '
        Me.AcceptButton = OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = CancelBtn
        Me.Controls.Add(Me.CopySeparatorsCB)
        Me.Controls.Add(Me.CheckBoxKeepSize)
        Me.Controls.Add(CancelBtn)
        Me.Controls.Add(OkBtn)
        Me.Controls.Add(Me.LabelIsFirst)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertInShapeTableForm"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents LabelIsFirst As System.Windows.Forms.Label
    Friend WithEvents CheckBoxKeepSize As System.Windows.Forms.CheckBox
    Friend WithEvents CopySeparatorsCB As System.Windows.Forms.CheckBox
End Class

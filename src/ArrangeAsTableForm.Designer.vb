<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ArrangeAsTableForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ArrangeAsTableForm))
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.RowNbrField = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ColNbrField = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RowSpacingField = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ColSpacingField = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ObjectsCountLabel = New System.Windows.Forms.Label()
        CType(Me.RowNbrField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColNbrField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowSpacingField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColSpacingField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkBtn
        '
        Me.OkBtn.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.OkBtn, "OkBtn")
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'RowNbrField
        '
        resources.ApplyResources(Me.RowNbrField, "RowNbrField")
        Me.RowNbrField.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RowNbrField.Name = "RowNbrField"
        Me.RowNbrField.Value = New Decimal(New Integer() {4, 0, 0, 0})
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
        'ColNbrField
        '
        resources.ApplyResources(Me.ColNbrField, "ColNbrField")
        Me.ColNbrField.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ColNbrField.Name = "ColNbrField"
        Me.ColNbrField.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'RowSpacingField
        '
        resources.ApplyResources(Me.RowSpacingField, "RowSpacingField")
        Me.RowSpacingField.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RowSpacingField.Name = "RowSpacingField"
        Me.RowSpacingField.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ColSpacingField
        '
        resources.ApplyResources(Me.ColSpacingField, "ColSpacingField")
        Me.ColSpacingField.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ColSpacingField.Name = "ColSpacingField"
        Me.ColSpacingField.Value = New Decimal(New Integer() {4, 0, 0, 0})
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
        'ObjectsCountLabel
        '
        Me.ObjectsCountLabel.AutoEllipsis = True
        resources.ApplyResources(Me.ObjectsCountLabel, "ObjectsCountLabel")
        Me.ObjectsCountLabel.Name = "ObjectsCountLabel"
        '
        'ArrangeAsTableForm
        '
        Me.AcceptButton = Me.OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ColSpacingField)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RowSpacingField)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ColNbrField)
        Me.Controls.Add(Me.ObjectsCountLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RowNbrField)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Name = "ArrangeAsTableForm"
        CType(Me.RowNbrField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColNbrField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowSpacingField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColSpacingField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkBtn As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents RowNbrField As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ColNbrField As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents RowSpacingField As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents ColSpacingField As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ObjectsCountLabel As Label
End Class

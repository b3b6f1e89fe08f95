<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapeTableSpacingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShapeTableSpacingForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ColumnSpacingUD = New System.Windows.Forms.NumericUpDown()
        Me.RowSpacingUD = New System.Windows.Forms.NumericUpDown()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.ColumnSpacingUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowSpacingUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'ButtonOk
        '
        resources.ApplyResources(Me.ButtonOk, "ButtonOk")
        Me.ButtonOk.BackColor = System.Drawing.Color.Gold
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.UseVisualStyleBackColor = False
        '
        'ColumnSpacingUD
        '
        resources.ApplyResources(Me.ColumnSpacingUD, "ColumnSpacingUD")
        Me.ColumnSpacingUD.DecimalPlaces = 2
        Me.ColumnSpacingUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ColumnSpacingUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.ColumnSpacingUD.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.ColumnSpacingUD.Name = "ColumnSpacingUD"
        Me.ColumnSpacingUD.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'RowSpacingUD
        '
        resources.ApplyResources(Me.RowSpacingUD, "RowSpacingUD")
        Me.RowSpacingUD.DecimalPlaces = 2
        Me.RowSpacingUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.RowSpacingUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.RowSpacingUD.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RowSpacingUD.Name = "RowSpacingUD"
        Me.RowSpacingUD.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        resources.ApplyResources(Me.ResetButton, "ResetButton")
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Name = "Label3"
        '
        'ShapeTableSpacingForm
        '
        Me.AcceptButton = Me.ButtonOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.RowSpacingUD)
        Me.Controls.Add(Me.ColumnSpacingUD)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShapeTableSpacingForm"
        CType(Me.ColumnSpacingUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowSpacingUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonOk As Button
    Friend WithEvents ColumnSpacingUD As NumericUpDown
    Friend WithEvents RowSpacingUD As NumericUpDown
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ResetButton As Button
    Friend WithEvents Label3 As Label
End Class

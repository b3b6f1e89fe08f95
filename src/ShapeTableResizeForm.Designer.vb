<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShapeTableResizeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShapeTableResizeForm))
        Me.RowAverageHeightLabel = New System.Windows.Forms.Label()
        Me.ColAverageWidthLabel = New System.Windows.Forms.Label()
        Me.RowHeightUD = New System.Windows.Forms.NumericUpDown()
        Me.ColumnWidthUD = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UseRowSepsCB = New System.Windows.Forms.CheckBox()
        Me.UseColSepsCB = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RowSpacingUD = New System.Windows.Forms.NumericUpDown()
        Me.RowSpacingAverageLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ColumnSpacingUD = New System.Windows.Forms.NumericUpDown()
        Me.ColSpacingAverageLabel = New System.Windows.Forms.Label()
        Me.ApplyBtn = New System.Windows.Forms.Button()
        Me.CloseAndApplyBtn = New System.Windows.Forms.Button()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.ResizeRowsCB = New System.Windows.Forms.CheckBox()
        Me.ResizeColumnsCB = New System.Windows.Forms.CheckBox()
        CType(Me.RowHeightUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnWidthUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowSpacingUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnSpacingUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RowAverageHeightLabel
        '
        resources.ApplyResources(Me.RowAverageHeightLabel, "RowAverageHeightLabel")
        Me.RowAverageHeightLabel.Name = "RowAverageHeightLabel"
        '
        'ColAverageWidthLabel
        '
        resources.ApplyResources(Me.ColAverageWidthLabel, "ColAverageWidthLabel")
        Me.ColAverageWidthLabel.Name = "ColAverageWidthLabel"
        '
        'RowHeightUD
        '
        Me.RowHeightUD.DecimalPlaces = 2
        resources.ApplyResources(Me.RowHeightUD, "RowHeightUD")
        Me.RowHeightUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.RowHeightUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.RowHeightUD.Minimum = New Decimal(New Integer() {3, 0, 0, 65536})
        Me.RowHeightUD.Name = "RowHeightUD"
        Me.RowHeightUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ColumnWidthUD
        '
        Me.ColumnWidthUD.DecimalPlaces = 2
        resources.ApplyResources(Me.ColumnWidthUD, "ColumnWidthUD")
        Me.ColumnWidthUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ColumnWidthUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.ColumnWidthUD.Minimum = New Decimal(New Integer() {3, 0, 0, 65536})
        Me.ColumnWidthUD.Name = "ColumnWidthUD"
        Me.ColumnWidthUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        'UseRowSepsCB
        '
        resources.ApplyResources(Me.UseRowSepsCB, "UseRowSepsCB")
        Me.UseRowSepsCB.Name = "UseRowSepsCB"
        Me.UseRowSepsCB.UseVisualStyleBackColor = True
        '
        'UseColSepsCB
        '
        resources.ApplyResources(Me.UseColSepsCB, "UseColSepsCB")
        Me.UseColSepsCB.Name = "UseColSepsCB"
        Me.UseColSepsCB.UseVisualStyleBackColor = True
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'RowSpacingUD
        '
        Me.RowSpacingUD.DecimalPlaces = 2
        resources.ApplyResources(Me.RowSpacingUD, "RowSpacingUD")
        Me.RowSpacingUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.RowSpacingUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.RowSpacingUD.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RowSpacingUD.Name = "RowSpacingUD"
        Me.RowSpacingUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RowSpacingAverageLabel
        '
        resources.ApplyResources(Me.RowSpacingAverageLabel, "RowSpacingAverageLabel")
        Me.RowSpacingAverageLabel.Name = "RowSpacingAverageLabel"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'ColumnSpacingUD
        '
        Me.ColumnSpacingUD.DecimalPlaces = 2
        resources.ApplyResources(Me.ColumnSpacingUD, "ColumnSpacingUD")
        Me.ColumnSpacingUD.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ColumnSpacingUD.Maximum = New Decimal(New Integer() {3500, 0, 0, 0})
        Me.ColumnSpacingUD.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.ColumnSpacingUD.Name = "ColumnSpacingUD"
        Me.ColumnSpacingUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ColSpacingAverageLabel
        '
        resources.ApplyResources(Me.ColSpacingAverageLabel, "ColSpacingAverageLabel")
        Me.ColSpacingAverageLabel.Name = "ColSpacingAverageLabel"
        '
        'ApplyBtn
        '
        Me.ApplyBtn.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.ApplyBtn, "ApplyBtn")
        Me.ApplyBtn.ForeColor = System.Drawing.Color.Black
        Me.ApplyBtn.Name = "ApplyBtn"
        Me.ApplyBtn.UseVisualStyleBackColor = False
        '
        'CloseAndApplyBtn
        '
        Me.CloseAndApplyBtn.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.CloseAndApplyBtn, "CloseAndApplyBtn")
        Me.CloseAndApplyBtn.ForeColor = System.Drawing.Color.Black
        Me.CloseAndApplyBtn.Name = "CloseAndApplyBtn"
        Me.CloseAndApplyBtn.UseVisualStyleBackColor = False
        '
        'CloseBtn
        '
        Me.CloseBtn.BackColor = System.Drawing.SystemColors.Control
        Me.CloseBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CloseBtn, "CloseBtn")
        Me.CloseBtn.ForeColor = System.Drawing.Color.Black
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.UseVisualStyleBackColor = False
        '
        'ResizeRowsCB
        '
        resources.ApplyResources(Me.ResizeRowsCB, "ResizeRowsCB")
        Me.ResizeRowsCB.Name = "ResizeRowsCB"
        Me.ResizeRowsCB.UseVisualStyleBackColor = True
        '
        'ResizeColumnsCB
        '
        resources.ApplyResources(Me.ResizeColumnsCB, "ResizeColumnsCB")
        Me.ResizeColumnsCB.Name = "ResizeColumnsCB"
        Me.ResizeColumnsCB.UseVisualStyleBackColor = True
        '
        'ShapeTableResizeForm
        '
        Me.AcceptButton = Me.ApplyBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseBtn
        Me.Controls.Add(Me.ResizeColumnsCB)
        Me.Controls.Add(Me.ResizeRowsCB)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.CloseAndApplyBtn)
        Me.Controls.Add(Me.ApplyBtn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ColumnSpacingUD)
        Me.Controls.Add(Me.ColSpacingAverageLabel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RowSpacingUD)
        Me.Controls.Add(Me.RowSpacingAverageLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UseColSepsCB)
        Me.Controls.Add(Me.UseRowSepsCB)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ColumnWidthUD)
        Me.Controls.Add(Me.RowHeightUD)
        Me.Controls.Add(Me.ColAverageWidthLabel)
        Me.Controls.Add(Me.RowAverageHeightLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShapeTableResizeForm"
        CType(Me.RowHeightUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnWidthUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowSpacingUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnSpacingUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RowAverageHeightLabel As Label
    Friend WithEvents ColAverageWidthLabel As Label
    Friend WithEvents RowHeightUD As NumericUpDown
    Friend WithEvents ColumnWidthUD As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents UseRowSepsCB As CheckBox
    Friend WithEvents UseColSepsCB As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents RowSpacingUD As NumericUpDown
    Friend WithEvents RowSpacingAverageLabel As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ColumnSpacingUD As NumericUpDown
    Friend WithEvents ColSpacingAverageLabel As Label
    Friend WithEvents ApplyBtn As Button
    Friend WithEvents CloseAndApplyBtn As Button
    Friend WithEvents CloseBtn As Button
    Friend WithEvents ResizeRowsCB As CheckBox
    Friend WithEvents ResizeColumnsCB As CheckBox
End Class

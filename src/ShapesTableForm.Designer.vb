<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapesTableForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShapesTableForm))
        Me.RowHeadersCB = New System.Windows.Forms.CheckBox()
        Me.ColumnHeadersCB = New System.Windows.Forms.CheckBox()
        Me.CreateTableButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HorizontalSeparatorsCB = New System.Windows.Forms.CheckBox()
        Me.VerticalSeparatorsCB = New System.Windows.Forms.CheckBox()
        Me.RowCountSpin = New System.Windows.Forms.NumericUpDown()
        Me.ColCountSpin = New System.Windows.Forms.NumericUpDown()
        Me.VertSepsThroughColHeaderCB = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DefaultSpacingSpin = New System.Windows.Forms.NumericUpDown()
        Me.HorSepsThroughRowHeaderCB = New System.Windows.Forms.CheckBox()
        CType(Me.RowCountSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColCountSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DefaultSpacingSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RowHeadersCB
        '
        Me.RowHeadersCB.Checked = True
        Me.RowHeadersCB.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.RowHeadersCB, "RowHeadersCB")
        Me.RowHeadersCB.Name = "RowHeadersCB"
        Me.RowHeadersCB.UseVisualStyleBackColor = True
        '
        'ColumnHeadersCB
        '
        Me.ColumnHeadersCB.Checked = True
        Me.ColumnHeadersCB.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.ColumnHeadersCB, "ColumnHeadersCB")
        Me.ColumnHeadersCB.Name = "ColumnHeadersCB"
        Me.ColumnHeadersCB.UseVisualStyleBackColor = True
        '
        'CreateTableButton
        '
        Me.CreateTableButton.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.CreateTableButton, "CreateTableButton")
        Me.CreateTableButton.Name = "CreateTableButton"
        Me.CreateTableButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelButton, "CancelButton")
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.UseVisualStyleBackColor = True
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
        'HorizontalSeparatorsCB
        '
        Me.HorizontalSeparatorsCB.Checked = True
        Me.HorizontalSeparatorsCB.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.HorizontalSeparatorsCB, "HorizontalSeparatorsCB")
        Me.HorizontalSeparatorsCB.Name = "HorizontalSeparatorsCB"
        Me.HorizontalSeparatorsCB.UseVisualStyleBackColor = True
        '
        'VerticalSeparatorsCB
        '
        resources.ApplyResources(Me.VerticalSeparatorsCB, "VerticalSeparatorsCB")
        Me.VerticalSeparatorsCB.Name = "VerticalSeparatorsCB"
        Me.VerticalSeparatorsCB.UseVisualStyleBackColor = True
        '
        'RowCountSpin
        '
        resources.ApplyResources(Me.RowCountSpin, "RowCountSpin")
        Me.RowCountSpin.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.RowCountSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RowCountSpin.Name = "RowCountSpin"
        Me.RowCountSpin.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'ColCountSpin
        '
        resources.ApplyResources(Me.ColCountSpin, "ColCountSpin")
        Me.ColCountSpin.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.ColCountSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ColCountSpin.Name = "ColCountSpin"
        Me.ColCountSpin.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'VertSepsThroughColHeaderCB
        '
        resources.ApplyResources(Me.VertSepsThroughColHeaderCB, "VertSepsThroughColHeaderCB")
        Me.VertSepsThroughColHeaderCB.Name = "VertSepsThroughColHeaderCB"
        Me.VertSepsThroughColHeaderCB.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RowCountSpin)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.VerticalSeparatorsCB)
        Me.TabPage1.Controls.Add(Me.ColCountSpin)
        Me.TabPage1.Controls.Add(Me.HorizontalSeparatorsCB)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.ColumnHeadersCB)
        Me.TabPage1.Controls.Add(Me.RowHeadersCB)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.DefaultSpacingSpin)
        Me.TabPage2.Controls.Add(Me.HorSepsThroughRowHeaderCB)
        Me.TabPage2.Controls.Add(Me.VertSepsThroughColHeaderCB)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Name = "Label3"
        '
        'DefaultSpacingSpin
        '
        Me.DefaultSpacingSpin.DecimalPlaces = 2
        resources.ApplyResources(Me.DefaultSpacingSpin, "DefaultSpacingSpin")
        Me.DefaultSpacingSpin.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.DefaultSpacingSpin.Minimum = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.DefaultSpacingSpin.Name = "DefaultSpacingSpin"
        Me.DefaultSpacingSpin.Value = New Decimal(New Integer() {18, 0, 0, 131072})
        '
        'HorSepsThroughRowHeaderCB
        '
        Me.HorSepsThroughRowHeaderCB.Checked = True
        Me.HorSepsThroughRowHeaderCB.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.HorSepsThroughRowHeaderCB, "HorSepsThroughRowHeaderCB")
        Me.HorSepsThroughRowHeaderCB.Name = "HorSepsThroughRowHeaderCB"
        Me.HorSepsThroughRowHeaderCB.UseVisualStyleBackColor = True
        '
        'ShapesTableForm
        '
        Me.AcceptButton = Me.CreateTableButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.CreateTableButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShapesTableForm"
        Me.ShowIcon = False
        CType(Me.RowCountSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColCountSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DefaultSpacingSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RowHeadersCB As CheckBox
    Friend WithEvents ColumnHeadersCB As CheckBox
    Friend WithEvents CreateTableButton As Button
    Friend WithEvents CancelButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents HorizontalSeparatorsCB As CheckBox
    Friend WithEvents VerticalSeparatorsCB As CheckBox
    Friend WithEvents RowCountSpin As NumericUpDown
    Friend WithEvents ColCountSpin As NumericUpDown
    Friend WithEvents VertSepsThroughColHeaderCB As CheckBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents HorSepsThroughRowHeaderCB As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents DefaultSpacingSpin As NumericUpDown
End Class

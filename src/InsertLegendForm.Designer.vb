<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertLegendForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertLegendForm))
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPageStandard = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.contentTB4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.contentTB3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.contentTB2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.contentTB1 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RectanglesRadio = New System.Windows.Forms.RadioButton()
        Me.LinesRadio = New System.Windows.Forms.RadioButton()
        Me.TabPageAdvanced = New System.Windows.Forms.TabPage()
        Me.TrafficRadio = New System.Windows.Forms.RadioButton()
        Me.TrafficImgBox = New System.Windows.Forms.PictureBox()
        Me.ScaleImgBox = New System.Windows.Forms.PictureBox()
        Me.GradientImgBox = New System.Windows.Forms.PictureBox()
        Me.PlusMinusImgBox = New System.Windows.Forms.PictureBox()
        Me.ArrowImgBox = New System.Windows.Forms.PictureBox()
        Me.MoonImgBox = New System.Windows.Forms.PictureBox()
        Me.ScaleRadio = New System.Windows.Forms.RadioButton()
        Me.GradientRadio = New System.Windows.Forms.RadioButton()
        Me.PlusMinusRadio = New System.Windows.Forms.RadioButton()
        Me.ArrowRadio = New System.Windows.Forms.RadioButton()
        Me.MoonRadio = New System.Windows.Forms.RadioButton()
        Me.ProceedButton = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.TabControl.SuspendLayout()
        Me.TabPageStandard.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageAdvanced.SuspendLayout()
        CType(Me.TrafficImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScaleImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlusMinusImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ArrowImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoonImgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPageStandard)
        Me.TabControl.Controls.Add(Me.TabPageAdvanced)
        resources.ApplyResources(Me.TabControl, "TabControl")
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        '
        'TabPageStandard
        '
        Me.TabPageStandard.Controls.Add(Me.GroupBox2)
        Me.TabPageStandard.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TabPageStandard, "TabPageStandard")
        Me.TabPageStandard.Name = "TabPageStandard"
        Me.TabPageStandard.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.contentTB4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.contentTB3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.contentTB2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.contentTB1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'contentTB4
        '
        resources.ApplyResources(Me.contentTB4, "contentTB4")
        Me.contentTB4.Name = "contentTB4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'contentTB3
        '
        resources.ApplyResources(Me.contentTB3, "contentTB3")
        Me.contentTB3.Name = "contentTB3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'contentTB2
        '
        resources.ApplyResources(Me.contentTB2, "contentTB2")
        Me.contentTB2.Name = "contentTB2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'contentTB1
        '
        resources.ApplyResources(Me.contentTB1, "contentTB1")
        Me.contentTB1.Name = "contentTB1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RectanglesRadio)
        Me.GroupBox1.Controls.Add(Me.LinesRadio)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'RectanglesRadio
        '
        Me.RectanglesRadio.Checked = True
        resources.ApplyResources(Me.RectanglesRadio, "RectanglesRadio")
        Me.RectanglesRadio.Name = "RectanglesRadio"
        Me.RectanglesRadio.TabStop = True
        Me.RectanglesRadio.UseVisualStyleBackColor = True
        '
        'LinesRadio
        '
        resources.ApplyResources(Me.LinesRadio, "LinesRadio")
        Me.LinesRadio.Name = "LinesRadio"
        Me.LinesRadio.UseVisualStyleBackColor = True
        '
        'TabPageAdvanced
        '
        Me.TabPageAdvanced.Controls.Add(Me.TrafficRadio)
        Me.TabPageAdvanced.Controls.Add(Me.TrafficImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.ScaleImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.GradientImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.PlusMinusImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.ArrowImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.MoonImgBox)
        Me.TabPageAdvanced.Controls.Add(Me.ScaleRadio)
        Me.TabPageAdvanced.Controls.Add(Me.GradientRadio)
        Me.TabPageAdvanced.Controls.Add(Me.PlusMinusRadio)
        Me.TabPageAdvanced.Controls.Add(Me.ArrowRadio)
        Me.TabPageAdvanced.Controls.Add(Me.MoonRadio)
        resources.ApplyResources(Me.TabPageAdvanced, "TabPageAdvanced")
        Me.TabPageAdvanced.Name = "TabPageAdvanced"
        Me.TabPageAdvanced.UseVisualStyleBackColor = True
        '
        'TrafficRadio
        '
        resources.ApplyResources(Me.TrafficRadio, "TrafficRadio")
        Me.TrafficRadio.Name = "TrafficRadio"
        Me.TrafficRadio.UseVisualStyleBackColor = True
        '
        'TrafficImgBox
        '
        Me.TrafficImgBox.Image = Global.FenroLix.My.Resources.Resources.TrafficLegend
        resources.ApplyResources(Me.TrafficImgBox, "TrafficImgBox")
        Me.TrafficImgBox.Name = "TrafficImgBox"
        Me.TrafficImgBox.TabStop = False
        '
        'ScaleImgBox
        '
        Me.ScaleImgBox.Image = Global.FenroLix.My.Resources.Resources.ScaleLegend2
        resources.ApplyResources(Me.ScaleImgBox, "ScaleImgBox")
        Me.ScaleImgBox.Name = "ScaleImgBox"
        Me.ScaleImgBox.TabStop = False
        '
        'GradientImgBox
        '
        Me.GradientImgBox.Image = Global.FenroLix.My.Resources.Resources.GradientLegend
        resources.ApplyResources(Me.GradientImgBox, "GradientImgBox")
        Me.GradientImgBox.Name = "GradientImgBox"
        Me.GradientImgBox.TabStop = False
        '
        'PlusMinusImgBox
        '
        Me.PlusMinusImgBox.Image = Global.FenroLix.My.Resources.Resources.PlusMinusLegend
        resources.ApplyResources(Me.PlusMinusImgBox, "PlusMinusImgBox")
        Me.PlusMinusImgBox.Name = "PlusMinusImgBox"
        Me.PlusMinusImgBox.TabStop = False
        '
        'ArrowImgBox
        '
        Me.ArrowImgBox.Image = Global.FenroLix.My.Resources.Resources.ArrowLegend
        resources.ApplyResources(Me.ArrowImgBox, "ArrowImgBox")
        Me.ArrowImgBox.Name = "ArrowImgBox"
        Me.ArrowImgBox.TabStop = False
        '
        'MoonImgBox
        '
        Me.MoonImgBox.Image = Global.FenroLix.My.Resources.Resources.MoonLegend
        resources.ApplyResources(Me.MoonImgBox, "MoonImgBox")
        Me.MoonImgBox.Name = "MoonImgBox"
        Me.MoonImgBox.TabStop = False
        '
        'ScaleRadio
        '
        resources.ApplyResources(Me.ScaleRadio, "ScaleRadio")
        Me.ScaleRadio.Name = "ScaleRadio"
        Me.ScaleRadio.UseVisualStyleBackColor = True
        '
        'GradientRadio
        '
        resources.ApplyResources(Me.GradientRadio, "GradientRadio")
        Me.GradientRadio.Name = "GradientRadio"
        Me.GradientRadio.UseVisualStyleBackColor = True
        '
        'PlusMinusRadio
        '
        resources.ApplyResources(Me.PlusMinusRadio, "PlusMinusRadio")
        Me.PlusMinusRadio.Name = "PlusMinusRadio"
        Me.PlusMinusRadio.UseVisualStyleBackColor = True
        '
        'ArrowRadio
        '
        resources.ApplyResources(Me.ArrowRadio, "ArrowRadio")
        Me.ArrowRadio.Name = "ArrowRadio"
        Me.ArrowRadio.UseVisualStyleBackColor = True
        '
        'MoonRadio
        '
        resources.ApplyResources(Me.MoonRadio, "MoonRadio")
        Me.MoonRadio.Name = "MoonRadio"
        Me.MoonRadio.UseVisualStyleBackColor = True
        '
        'ProceedButton
        '
        resources.ApplyResources(Me.ProceedButton, "ProceedButton")
        Me.ProceedButton.Name = "ProceedButton"
        Me.ProceedButton.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'InsertLegendForm
        '
        Me.AcceptButton = Me.ProceedButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.ProceedButton)
        Me.Controls.Add(Me.TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertLegendForm"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TabControl.ResumeLayout(False)
        Me.TabPageStandard.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPageAdvanced.ResumeLayout(False)
        CType(Me.TrafficImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScaleImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlusMinusImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArrowImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoonImgBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl As Windows.Forms.TabControl
    Friend WithEvents TabPageStandard As Windows.Forms.TabPage
    Friend WithEvents MoonRadio As Windows.Forms.RadioButton
    Friend WithEvents LinesRadio As Windows.Forms.RadioButton
    Friend WithEvents RectanglesRadio As Windows.Forms.RadioButton
    Friend WithEvents ScaleRadio As Windows.Forms.RadioButton
    Friend WithEvents GradientRadio As Windows.Forms.RadioButton
    Friend WithEvents PlusMinusRadio As Windows.Forms.RadioButton
    Friend WithEvents ArrowRadio As Windows.Forms.RadioButton
    Friend WithEvents ProceedButton As Windows.Forms.Button
    Friend WithEvents CancelBtn As Windows.Forms.Button
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents MoonImgBox As Windows.Forms.PictureBox
    Friend WithEvents PlusMinusImgBox As Windows.Forms.PictureBox
    Friend WithEvents ArrowImgBox As Windows.Forms.PictureBox
    Friend WithEvents TrafficRadio As Windows.Forms.RadioButton
    Friend WithEvents TrafficImgBox As Windows.Forms.PictureBox
    Friend WithEvents ScaleImgBox As Windows.Forms.PictureBox
    Friend WithEvents GradientImgBox As Windows.Forms.PictureBox
    Friend WithEvents TabPageAdvanced As Windows.Forms.TabPage
    Public WithEvents contentTB4 As Windows.Forms.TextBox
    Public WithEvents contentTB3 As Windows.Forms.TextBox
    Public WithEvents contentTB2 As Windows.Forms.TextBox
    Public WithEvents contentTB1 As Windows.Forms.TextBox
End Class

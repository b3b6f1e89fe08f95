<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ColorBoldedTextForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorBoldedTextForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.SaveCloseBtn = New System.Windows.Forms.Button()
        Me.SaveCloseDoBtn = New System.Windows.Forms.Button()
        Me.ColorBoxLabel1 = New System.Windows.Forms.Label()
        Me.ColorBoxLabel2 = New System.Windows.Forms.Label()
        Me.ColorBoxLabel3 = New System.Windows.Forms.Label()
        Me.ColorBoxLabel4 = New System.Windows.Forms.Label()
        Me.ColorBoxLabel5 = New System.Windows.Forms.Label()
        Me.ColorBoxLabel6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        resources.ApplyResources(Me.RadioButton6, "RadioButton6")
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'SaveCloseBtn
        '
        resources.ApplyResources(Me.SaveCloseBtn, "SaveCloseBtn")
        Me.SaveCloseBtn.Name = "SaveCloseBtn"
        Me.SaveCloseBtn.UseVisualStyleBackColor = True
        '
        'SaveCloseDoBtn
        '
        resources.ApplyResources(Me.SaveCloseDoBtn, "SaveCloseDoBtn")
        Me.SaveCloseDoBtn.Name = "SaveCloseDoBtn"
        Me.SaveCloseDoBtn.UseVisualStyleBackColor = True
        '
        'ColorBoxLabel1
        '
        resources.ApplyResources(Me.ColorBoxLabel1, "ColorBoxLabel1")
        Me.ColorBoxLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel1.Name = "ColorBoxLabel1"
        '
        'ColorBoxLabel2
        '
        resources.ApplyResources(Me.ColorBoxLabel2, "ColorBoxLabel2")
        Me.ColorBoxLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel2.Name = "ColorBoxLabel2"
        '
        'ColorBoxLabel3
        '
        resources.ApplyResources(Me.ColorBoxLabel3, "ColorBoxLabel3")
        Me.ColorBoxLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel3.Name = "ColorBoxLabel3"
        '
        'ColorBoxLabel4
        '
        resources.ApplyResources(Me.ColorBoxLabel4, "ColorBoxLabel4")
        Me.ColorBoxLabel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel4.Name = "ColorBoxLabel4"
        '
        'ColorBoxLabel5
        '
        resources.ApplyResources(Me.ColorBoxLabel5, "ColorBoxLabel5")
        Me.ColorBoxLabel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel5.Name = "ColorBoxLabel5"
        '
        'ColorBoxLabel6
        '
        resources.ApplyResources(Me.ColorBoxLabel6, "ColorBoxLabel6")
        Me.ColorBoxLabel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ColorBoxLabel6.Name = "ColorBoxLabel6"
        '
        'ColorBoldedTextForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ColorBoxLabel6)
        Me.Controls.Add(Me.ColorBoxLabel5)
        Me.Controls.Add(Me.ColorBoxLabel4)
        Me.Controls.Add(Me.ColorBoxLabel3)
        Me.Controls.Add(Me.ColorBoxLabel2)
        Me.Controls.Add(Me.ColorBoxLabel1)
        Me.Controls.Add(Me.SaveCloseDoBtn)
        Me.Controls.Add(Me.SaveCloseBtn)
        Me.Controls.Add(Me.RadioButton6)
        Me.Controls.Add(Me.RadioButton5)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ColorBoldedTextForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents SaveCloseBtn As Button
    Friend WithEvents SaveCloseDoBtn As Button
    Friend WithEvents ColorBoxLabel2 As Label
    Friend WithEvents ColorBoxLabel3 As Label
    Friend WithEvents ColorBoxLabel4 As Label
    Friend WithEvents ColorBoxLabel5 As Label
    Friend WithEvents ColorBoxLabel6 As Label
    Public WithEvents ColorBoxLabel1 As Label
End Class

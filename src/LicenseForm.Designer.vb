<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LicenseForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.licenseKeyTB = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.stripeStatusLabel = New System.Windows.Forms.Label()
        Me.groupedPlanLabel = New System.Windows.Forms.Label()
        Me.accountStatusLabel = New System.Windows.Forms.Label()
        Me.userEmailLabel = New System.Windows.Forms.Label()
        Me.SaveAndCheckNowBtn = New System.Windows.Forms.Button()
        Me.DirectionsLabel = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TechnicalDataTB = New System.Windows.Forms.RichTextBox()
        Me.checkUpdatesBtn = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "License key"
        '
        'licenseKeyTB
        '
        Me.licenseKeyTB.Location = New System.Drawing.Point(222, 41)
        Me.licenseKeyTB.Name = "licenseKeyTB"
        Me.licenseKeyTB.Size = New System.Drawing.Size(770, 38)
        Me.licenseKeyTB.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 273)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 32)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "User email" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 339)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 32)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Account status"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 405)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(203, 32)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Grouped plan?"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 471)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 32)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Stripe's status"
        '
        'stripeStatusLabel
        '
        Me.stripeStatusLabel.AutoSize = True
        Me.stripeStatusLabel.Location = New System.Drawing.Point(304, 471)
        Me.stripeStatusLabel.Name = "stripeStatusLabel"
        Me.stripeStatusLabel.Size = New System.Drawing.Size(101, 32)
        Me.stripeStatusLabel.TabIndex = 15
        Me.stripeStatusLabel.Text = "Label7"
        '
        'groupedPlanLabel
        '
        Me.groupedPlanLabel.AutoSize = True
        Me.groupedPlanLabel.Location = New System.Drawing.Point(304, 405)
        Me.groupedPlanLabel.Name = "groupedPlanLabel"
        Me.groupedPlanLabel.Size = New System.Drawing.Size(101, 32)
        Me.groupedPlanLabel.TabIndex = 14
        Me.groupedPlanLabel.Text = "Label8"
        '
        'accountStatusLabel
        '
        Me.accountStatusLabel.AutoSize = True
        Me.accountStatusLabel.Location = New System.Drawing.Point(304, 339)
        Me.accountStatusLabel.Name = "accountStatusLabel"
        Me.accountStatusLabel.Size = New System.Drawing.Size(117, 32)
        Me.accountStatusLabel.TabIndex = 12
        Me.accountStatusLabel.Text = "Label10"
        '
        'userEmailLabel
        '
        Me.userEmailLabel.AutoSize = True
        Me.userEmailLabel.Location = New System.Drawing.Point(304, 273)
        Me.userEmailLabel.Name = "userEmailLabel"
        Me.userEmailLabel.Size = New System.Drawing.Size(117, 32)
        Me.userEmailLabel.TabIndex = 11
        Me.userEmailLabel.Text = "Label11"
        '
        'SaveAndCheckNowBtn
        '
        Me.SaveAndCheckNowBtn.BackColor = System.Drawing.Color.Gold
        Me.SaveAndCheckNowBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveAndCheckNowBtn.Location = New System.Drawing.Point(657, 98)
        Me.SaveAndCheckNowBtn.Name = "SaveAndCheckNowBtn"
        Me.SaveAndCheckNowBtn.Size = New System.Drawing.Size(335, 48)
        Me.SaveAndCheckNowBtn.TabIndex = 3
        Me.SaveAndCheckNowBtn.Text = "Check now"
        Me.SaveAndCheckNowBtn.UseVisualStyleBackColor = False
        '
        'DirectionsLabel
        '
        Me.DirectionsLabel.AutoEllipsis = True
        Me.DirectionsLabel.Location = New System.Drawing.Point(27, 186)
        Me.DirectionsLabel.Name = "DirectionsLabel"
        Me.DirectionsLabel.Size = New System.Drawing.Size(991, 44)
        Me.DirectionsLabel.TabIndex = 27
        Me.DirectionsLabel.Text = "Please register online to get a license key. It will be sent to you by email."
        Me.DirectionsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(31, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1044, 761)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.userEmailLabel)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.accountStatusLabel)
        Me.TabPage1.Controls.Add(Me.licenseKeyTB)
        Me.TabPage1.Controls.Add(Me.DirectionsLabel)
        Me.TabPage1.Controls.Add(Me.stripeStatusLabel)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.SaveAndCheckNowBtn)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.groupedPlanLabel)
        Me.TabPage1.Location = New System.Drawing.Point(10, 48)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1024, 703)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "License & account"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.checkUpdatesBtn)
        Me.TabPage2.Controls.Add(Me.TechnicalDataTB)
        Me.TabPage2.Location = New System.Drawing.Point(10, 48)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1024, 703)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Technical data"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TechnicalDataTB
        '
        Me.TechnicalDataTB.Location = New System.Drawing.Point(21, 26)
        Me.TechnicalDataTB.Name = "TechnicalDataTB"
        Me.TechnicalDataTB.ReadOnly = True
        Me.TechnicalDataTB.Size = New System.Drawing.Size(980, 577)
        Me.TechnicalDataTB.TabIndex = 0
        Me.TechnicalDataTB.Text = ""
        '
        'checkUpdatesBtn
        '
        Me.checkUpdatesBtn.Location = New System.Drawing.Point(727, 631)
        Me.checkUpdatesBtn.Name = "checkUpdatesBtn"
        Me.checkUpdatesBtn.Size = New System.Drawing.Size(274, 51)
        Me.checkUpdatesBtn.TabIndex = 1
        Me.checkUpdatesBtn.Text = "Check for updates"
        Me.checkUpdatesBtn.UseVisualStyleBackColor = True
        '
        'LicenseForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(16.0!, 31.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1110, 811)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.Name = "LicenseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License key and account details"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents licenseKeyTB As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents stripeStatusLabel As Label
    Friend WithEvents groupedPlanLabel As Label
    Friend WithEvents accountStatusLabel As Label
    Friend WithEvents userEmailLabel As Label
    Friend WithEvents SaveAndCheckNowBtn As Button
    Friend WithEvents DirectionsLabel As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TechnicalDataTB As RichTextBox
    Friend WithEvents checkUpdatesBtn As Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupInterview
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetupInterview))
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnWelcome = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnGeneralOptions = New System.Windows.Forms.ToolStripButton()
		Me.btnAgeVerificationOptions = New System.Windows.Forms.ToolStripButton()
		Me.btnInstantCustomerOptions = New System.Windows.Forms.ToolStripButton()
		Me.btnMembershipOptions = New System.Windows.Forms.ToolStripButton()
        Me.btnPurchasingLimits = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLicensing = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnComplete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnBack = New System.Windows.Forms.Button()
		Me.btnNext = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.pParent = New Ability.Controls.abcPanel()
		Me.lblHeader = New Ability.Controls.abcFadeDarkLabel()
		Me.pSupport = New System.Windows.Forms.Panel()
		Me.Label1 = New Ability.Controls.abcFadeLightLabel()
		Me.lblEmail = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblUrl = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblVersion = New System.Windows.Forms.Label()
		Me.ToolStrip1.SuspendLayout()
		Me.pSupport.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolStrip1
		'
		Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
		Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
		Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 14)
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.btnWelcome, Me.ToolStripSeparator2, Me.btnGeneralOptions, Me.btnAgeVerificationOptions, Me.btnInstantCustomerOptions, Me.btnMembershipOptions, Me.btnPurchasingLimits, Me.ToolStripSeparator3, Me.btnLicensing, Me.ToolStripSeparator5, Me.btnComplete, Me.ToolStripSeparator6})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.ToolStrip1.Size = New System.Drawing.Size(187, 615)
		Me.ToolStrip1.TabIndex = 0
		Me.ToolStrip1.Text = "ToolStrip1"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(0, 55, 0, 0)
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
		'
		'btnWelcome
		'
		Me.btnWelcome.CheckOnClick = True
		Me.btnWelcome.ForeColor = System.Drawing.Color.Black
		Me.btnWelcome.Image = CType(resources.GetObject("btnWelcome.Image"), System.Drawing.Image)
		Me.btnWelcome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnWelcome.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnWelcome.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnWelcome.Name = "btnWelcome"
		Me.btnWelcome.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnWelcome.Size = New System.Drawing.Size(179, 39)
		Me.btnWelcome.Text = "Welcome"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
		'
		'btnGeneralOptions
		'
		Me.btnGeneralOptions.CheckOnClick = True
		Me.btnGeneralOptions.ForeColor = System.Drawing.Color.Black
		Me.btnGeneralOptions.Image = CType(resources.GetObject("btnGeneralOptions.Image"), System.Drawing.Image)
		Me.btnGeneralOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnGeneralOptions.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnGeneralOptions.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnGeneralOptions.Name = "btnGeneralOptions"
		Me.btnGeneralOptions.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnGeneralOptions.Size = New System.Drawing.Size(179, 39)
		Me.btnGeneralOptions.Text = "General Options"
		'
		'btnAgeVerificationOptions
		'
		Me.btnAgeVerificationOptions.CheckOnClick = True
		Me.btnAgeVerificationOptions.ForeColor = System.Drawing.Color.Black
		Me.btnAgeVerificationOptions.Image = CType(resources.GetObject("btnAgeVerificationOptions.Image"), System.Drawing.Image)
		Me.btnAgeVerificationOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnAgeVerificationOptions.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnAgeVerificationOptions.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnAgeVerificationOptions.Name = "btnAgeVerificationOptions"
		Me.btnAgeVerificationOptions.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnAgeVerificationOptions.Size = New System.Drawing.Size(179, 39)
		Me.btnAgeVerificationOptions.Text = "Age Verification Options"
		'
		'btnInstantCustomerOptions
		'
		Me.btnInstantCustomerOptions.CheckOnClick = True
		Me.btnInstantCustomerOptions.ForeColor = System.Drawing.Color.Black
		Me.btnInstantCustomerOptions.Image = CType(resources.GetObject("btnInstantCustomerOptions.Image"), System.Drawing.Image)
		Me.btnInstantCustomerOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnInstantCustomerOptions.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnInstantCustomerOptions.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnInstantCustomerOptions.Name = "btnInstantCustomerOptions"
		Me.btnInstantCustomerOptions.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnInstantCustomerOptions.Size = New System.Drawing.Size(179, 39)
		Me.btnInstantCustomerOptions.Text = "Instant Customer Options"
		'
		'btnMembershipOptions
		'
		Me.btnMembershipOptions.CheckOnClick = True
		Me.btnMembershipOptions.ForeColor = System.Drawing.Color.Black
		Me.btnMembershipOptions.Image = CType(resources.GetObject("btnMembershipOptions.Image"), System.Drawing.Image)
		Me.btnMembershipOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnMembershipOptions.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnMembershipOptions.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnMembershipOptions.Name = "btnMembershipOptions"
		Me.btnMembershipOptions.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnMembershipOptions.Size = New System.Drawing.Size(179, 39)
		Me.btnMembershipOptions.Text = "Membership Options"
		'
        'btnPurchasingLimits
        '
        Me.btnPurchasingLimits.CheckOnClick = True
        Me.btnPurchasingLimits.ForeColor = System.Drawing.Color.Black
        Me.btnPurchasingLimits.Image = CType(resources.GetObject("btnPurchasingLimits.Image"), System.Drawing.Image)
        Me.btnPurchasingLimits.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPurchasingLimits.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPurchasingLimits.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.btnPurchasingLimits.Name = "btnPurchasingLimits"
        Me.btnPurchasingLimits.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
        Me.btnPurchasingLimits.Size = New System.Drawing.Size(179, 39)
        Me.btnPurchasingLimits.Text = "Purchasing Limits"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
		'btnLicensing
		'
		Me.btnLicensing.CheckOnClick = True
		Me.btnLicensing.ForeColor = System.Drawing.Color.Black
		Me.btnLicensing.Image = CType(resources.GetObject("btnLicensing.Image"), System.Drawing.Image)
		Me.btnLicensing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnLicensing.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnLicensing.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnLicensing.Name = "btnLicensing"
		Me.btnLicensing.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnLicensing.Size = New System.Drawing.Size(179, 39)
		Me.btnLicensing.Text = "Licensing"
		'
		'ToolStripSeparator5
		'
		Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
		Me.ToolStripSeparator5.Size = New System.Drawing.Size(184, 6)
		'
		'btnComplete
		'
		Me.btnComplete.CheckOnClick = True
		Me.btnComplete.ForeColor = System.Drawing.Color.Black
		Me.btnComplete.Image = CType(resources.GetObject("btnComplete.Image"), System.Drawing.Image)
		Me.btnComplete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnComplete.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnComplete.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnComplete.Name = "btnComplete"
		Me.btnComplete.Padding = New System.Windows.Forms.Padding(10, 10, 0, 10)
		Me.btnComplete.Size = New System.Drawing.Size(179, 39)
		Me.btnComplete.Text = "Interview Complete"
		'
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(184, 6)
        '
		'btnBack
		'
		Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnBack.Location = New System.Drawing.Point(211, 567)
		Me.btnBack.Name = "btnBack"
		Me.btnBack.Size = New System.Drawing.Size(66, 36)
		Me.btnBack.TabIndex = 10
		Me.btnBack.Text = "Back"
		Me.btnBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnBack.UseVisualStyleBackColor = True
		'
		'btnNext
		'
		Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnNext.Location = New System.Drawing.Point(283, 567)
		Me.btnNext.Name = "btnNext"
		Me.btnNext.Size = New System.Drawing.Size(66, 36)
		Me.btnNext.TabIndex = 9
		Me.btnNext.Text = "Next"
		Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
		Me.btnNext.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.Location = New System.Drawing.Point(637, 567)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(82, 36)
		Me.btnCancel.TabIndex = 8
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnSave
		'
		Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.Location = New System.Drawing.Point(549, 567)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(82, 36)
		Me.btnSave.TabIndex = 7
		Me.btnSave.Text = "Save"
		Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
		Me.btnSave.UseVisualStyleBackColor = True
		'
		'pParent
		'
		Me.pParent.BackColor = System.Drawing.Color.DarkGray
		Me.pParent.BorderColor = System.Drawing.Color.Black
		Me.pParent.Edge = 10
		Me.pParent.Location = New System.Drawing.Point(189, 12)
		Me.pParent.Name = "pParent"
		Me.pParent.Size = New System.Drawing.Size(542, 534)
		Me.pParent.TabIndex = 11
		'
		'lblHeader
		'
		Me.lblHeader.BackColor = System.Drawing.Color.Black
		Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeader.ForeColor = System.Drawing.Color.White
		Me.lblHeader.Location = New System.Drawing.Point(0, 0)
		Me.lblHeader.Name = "lblHeader"
		Me.lblHeader.Size = New System.Drawing.Size(731, 23)
		Me.lblHeader.TabIndex = 12
		Me.lblHeader.Text = "lblHeader"
		Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'pSupport
		'
		Me.pSupport.BackColor = System.Drawing.Color.DimGray
		Me.pSupport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pSupport.Controls.Add(Me.Label1)
		Me.pSupport.Controls.Add(Me.lblEmail)
		Me.pSupport.Controls.Add(Me.Label5)
		Me.pSupport.Controls.Add(Me.Label7)
		Me.pSupport.Controls.Add(Me.Label6)
		Me.pSupport.Controls.Add(Me.lblUrl)
		Me.pSupport.Controls.Add(Me.Label3)
		Me.pSupport.ForeColor = System.Drawing.Color.Black
		Me.pSupport.Location = New System.Drawing.Point(0, 590)
		Me.pSupport.Name = "pSupport"
		Me.pSupport.Size = New System.Drawing.Size(188, 163)
		Me.pSupport.TabIndex = 13
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.DarkGray
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(0, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(184, 23)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "Support"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblEmail
		'
		Me.lblEmail.AutoSize = True
		Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEmail.ForeColor = System.Drawing.Color.GreenYellow
		Me.lblEmail.Location = New System.Drawing.Point(23, 134)
		Me.lblEmail.Name = "lblEmail"
		Me.lblEmail.Size = New System.Drawing.Size(143, 13)
		Me.lblEmail.TabIndex = 16
		Me.lblEmail.Text = "support@vendor.example"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.ForeColor = System.Drawing.Color.White
		Me.Label5.Location = New System.Drawing.Point(3, 120)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(35, 13)
		Me.Label5.TabIndex = 16
		Me.Label5.Text = "Email:"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.White
		Me.Label7.Location = New System.Drawing.Point(23, 93)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(108, 13)
		Me.Label7.TabIndex = 16
		Me.Label7.Text = "1-800-555-0100"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.ForeColor = System.Drawing.Color.White
		Me.Label6.Location = New System.Drawing.Point(3, 76)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(41, 13)
		Me.Label6.TabIndex = 16
		Me.Label6.Text = "Phone:"
		'
		'lblUrl
		'
		Me.lblUrl.AutoSize = True
		Me.lblUrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUrl.ForeColor = System.Drawing.Color.GreenYellow
		Me.lblUrl.Location = New System.Drawing.Point(23, 50)
		Me.lblUrl.Name = "lblUrl"
		Me.lblUrl.Size = New System.Drawing.Size(155, 13)
		Me.lblUrl.TabIndex = 16
		Me.lblUrl.Text = "http://www.vendor.example"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.ForeColor = System.Drawing.Color.White
		Me.Label3.Location = New System.Drawing.Point(3, 32)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(33, 13)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Web:"
		'
		'lblVersion
		'
		Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblVersion.AutoSize = True
		Me.lblVersion.BackColor = System.Drawing.Color.Transparent
		Me.lblVersion.Location = New System.Drawing.Point(2, 574)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.Size = New System.Drawing.Size(61, 13)
		Me.lblVersion.TabIndex = 15
		Me.lblVersion.Text = "File Version"
		'
		'frmSetupInterview
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(731, 615)
		Me.ControlBox = False
		Me.Controls.Add(Me.pSupport)
		Me.Controls.Add(Me.lblHeader)
		Me.Controls.Add(Me.pParent)
		Me.Controls.Add(Me.btnBack)
		Me.Controls.Add(Me.btnNext)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.lblVersion)
		Me.Controls.Add(Me.ToolStrip1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmSetupInterview"
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Setup Interview"
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.pSupport.ResumeLayout(False)
		Me.pSupport.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnWelcome As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnGeneralOptions As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnAgeVerificationOptions As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnInstantCustomerOptions As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnMembershipOptions As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnLicensing As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnComplete As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btnBack As System.Windows.Forms.Button
	Friend WithEvents btnNext As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents pParent As Ability.Controls.abcPanel
	Friend WithEvents lblHeader As Ability.Controls.abcFadeDarkLabel
	Friend WithEvents pSupport As System.Windows.Forms.Panel
	Friend WithEvents Label1 As Ability.Controls.abcFadeLightLabel
	Friend WithEvents lblEmail As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents lblUrl As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPurchasingLimits As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class

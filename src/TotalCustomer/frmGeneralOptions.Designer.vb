<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneralOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeneralOptions))
        Me.gbGeneral = New System.Windows.Forms.GroupBox()
        Me.btnNow = New System.Windows.Forms.Button()
        Me.pbShareErrorInformation = New System.Windows.Forms.PictureBox()
        Me.chkShareErrorInformation = New System.Windows.Forms.CheckBox()
        Me.pbAutoZipGeneralInfo = New System.Windows.Forms.PictureBox()
        Me.ckEnableAutoZip = New System.Windows.Forms.CheckBox()
        Me.pbAgeVerificationGeneralInfo = New System.Windows.Forms.PictureBox()
        Me.pbMembershipGeneralInfo = New System.Windows.Forms.PictureBox()
        Me.pbInstantCustomerGeneralInfo = New System.Windows.Forms.PictureBox()
        Me.ckEnableAgeVerification = New System.Windows.Forms.CheckBox()
        Me.ckEnableMembership = New System.Windows.Forms.CheckBox()
        Me.ckEnableInstantCustomer = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gbDatafile = New System.Windows.Forms.GroupBox()
        Me.btnDataBackupSettings = New System.Windows.Forms.Button()
        Me.btnDatafileBrowse = New System.Windows.Forms.Button()
        Me.pbDatafileInfo = New System.Windows.Forms.PictureBox()
        Me.txtDatafile = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbExpiredCard = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckEnablePurchasingLimits = New System.Windows.Forms.CheckBox()
        Me.pbPurchasingLimitsGeneralInfo = New System.Windows.Forms.PictureBox()
        Me.gbGeneral.SuspendLayout()
        CType(Me.pbShareErrorInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAutoZipGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAgeVerificationGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMembershipGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInstantCustomerGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDatafile.SuspendLayout()
        CType(Me.pbDatafileInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbPurchasingLimitsGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbGeneral
        '
        Me.gbGeneral.Controls.Add(Me.pbPurchasingLimitsGeneralInfo)
        Me.gbGeneral.Controls.Add(Me.ckEnablePurchasingLimits)
        Me.gbGeneral.Controls.Add(Me.btnNow)
        Me.gbGeneral.Controls.Add(Me.pbShareErrorInformation)
        Me.gbGeneral.Controls.Add(Me.chkShareErrorInformation)
        Me.gbGeneral.Controls.Add(Me.pbAutoZipGeneralInfo)
        Me.gbGeneral.Controls.Add(Me.ckEnableAutoZip)
        Me.gbGeneral.Controls.Add(Me.pbAgeVerificationGeneralInfo)
        Me.gbGeneral.Controls.Add(Me.pbMembershipGeneralInfo)
        Me.gbGeneral.Controls.Add(Me.pbInstantCustomerGeneralInfo)
        Me.gbGeneral.Controls.Add(Me.ckEnableAgeVerification)
        Me.gbGeneral.Controls.Add(Me.ckEnableMembership)
        Me.gbGeneral.Controls.Add(Me.ckEnableInstantCustomer)
        Me.gbGeneral.Controls.Add(Me.Label4)
        Me.gbGeneral.ForeColor = System.Drawing.Color.Black
        Me.gbGeneral.Location = New System.Drawing.Point(12, 12)
        Me.gbGeneral.Name = "gbGeneral"
        Me.gbGeneral.Size = New System.Drawing.Size(518, 286)
        Me.gbGeneral.TabIndex = 30
        Me.gbGeneral.TabStop = False
        Me.gbGeneral.Text = "General Options"
        '
        'btnNow
        '
        Me.btnNow.Location = New System.Drawing.Point(446, 243)
        Me.btnNow.Name = "btnNow"
        Me.btnNow.Size = New System.Drawing.Size(66, 40)
        Me.btnNow.TabIndex = 31
        Me.btnNow.Text = "Scanner Debug"
        Me.btnNow.UseVisualStyleBackColor = True
        '
        'pbShareErrorInformation
        '
        Me.pbShareErrorInformation.ImageLocation = ""
        Me.pbShareErrorInformation.Location = New System.Drawing.Point(417, 254)
        Me.pbShareErrorInformation.Name = "pbShareErrorInformation"
        Me.pbShareErrorInformation.Padding = New System.Windows.Forms.Padding(5)
        Me.pbShareErrorInformation.Size = New System.Drawing.Size(23, 23)
        Me.pbShareErrorInformation.TabIndex = 30
        Me.pbShareErrorInformation.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbShareErrorInformation, "Contoso Total Customer© can automatically enter a" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "City," & _
        " State and Area Code based upon the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zip (or Postal) Code entered for" & _
        " both" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Customer and Vendor records being entered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "man" & _
        "ually.")
        '
        'chkShareErrorInformation
        '
        Me.chkShareErrorInformation.AutoSize = True
        Me.chkShareErrorInformation.Location = New System.Drawing.Point(185, 260)
        Me.chkShareErrorInformation.Name = "chkShareErrorInformation"
        Me.chkShareErrorInformation.Size = New System.Drawing.Size(231, 17)
        Me.chkShareErrorInformation.TabIndex = 29
        Me.chkShareErrorInformation.Text = "Share Error Information with Contoso Business"
        Me.chkShareErrorInformation.UseVisualStyleBackColor = True
        '
        'pbAutoZipGeneralInfo
        '
        Me.pbAutoZipGeneralInfo.ImageLocation = ""
        Me.pbAutoZipGeneralInfo.Location = New System.Drawing.Point(269, 236)
        Me.pbAutoZipGeneralInfo.Name = "pbAutoZipGeneralInfo"
        Me.pbAutoZipGeneralInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbAutoZipGeneralInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbAutoZipGeneralInfo.TabIndex = 28
        Me.pbAutoZipGeneralInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbAutoZipGeneralInfo, "Contoso Total Customer© can automatically enter a" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "City," & _
        " State and Area Code based upon the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Zip (or Postal) Code entered for" & _
        " both" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Customer and Vendor records being entered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "man" & _
        "ually.")
        '
        'ckEnableAutoZip
        '
        Me.ckEnableAutoZip.AutoSize = True
        Me.ckEnableAutoZip.Location = New System.Drawing.Point(172, 239)
        Me.ckEnableAutoZip.Name = "ckEnableAutoZip"
        Me.ckEnableAutoZip.Size = New System.Drawing.Size(102, 17)
        Me.ckEnableAutoZip.TabIndex = 27
        Me.ckEnableAutoZip.Text = "Enable Auto-Zip"
        Me.ckEnableAutoZip.UseVisualStyleBackColor = True
        '
        'pbAgeVerificationGeneralInfo
        '
        Me.pbAgeVerificationGeneralInfo.ImageLocation = ""
        Me.pbAgeVerificationGeneralInfo.Location = New System.Drawing.Point(304, 143)
        Me.pbAgeVerificationGeneralInfo.Name = "pbAgeVerificationGeneralInfo"
        Me.pbAgeVerificationGeneralInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbAgeVerificationGeneralInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbAgeVerificationGeneralInfo.TabIndex = 24
        Me.pbAgeVerificationGeneralInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbAgeVerificationGeneralInfo, resources.GetString("pbAgeVerificationGeneralInfo.ToolTip"))
        '
        'pbMembershipGeneralInfo
        '
        Me.pbMembershipGeneralInfo.ImageLocation = ""
        Me.pbMembershipGeneralInfo.Location = New System.Drawing.Point(287, 189)
        Me.pbMembershipGeneralInfo.Name = "pbMembershipGeneralInfo"
        Me.pbMembershipGeneralInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbMembershipGeneralInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbMembershipGeneralInfo.TabIndex = 26
        Me.pbMembershipGeneralInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbMembershipGeneralInfo, resources.GetString("pbMembershipGeneralInfo.ToolTip"))
        '
        'pbInstantCustomerGeneralInfo
        '
        Me.pbInstantCustomerGeneralInfo.ImageLocation = ""
        Me.pbInstantCustomerGeneralInfo.Location = New System.Drawing.Point(309, 166)
        Me.pbInstantCustomerGeneralInfo.Name = "pbInstantCustomerGeneralInfo"
        Me.pbInstantCustomerGeneralInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbInstantCustomerGeneralInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbInstantCustomerGeneralInfo.TabIndex = 25
        Me.pbInstantCustomerGeneralInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbInstantCustomerGeneralInfo, resources.GetString("pbInstantCustomerGeneralInfo.ToolTip"))
        '
        'ckEnableAgeVerification
        '
        Me.ckEnableAgeVerification.AutoSize = True
        Me.ckEnableAgeVerification.Location = New System.Drawing.Point(172, 146)
        Me.ckEnableAgeVerification.Name = "ckEnableAgeVerification"
        Me.ckEnableAgeVerification.Size = New System.Drawing.Size(136, 17)
        Me.ckEnableAgeVerification.TabIndex = 20
        Me.ckEnableAgeVerification.Text = "Enable Age Verification"
        Me.ckEnableAgeVerification.UseVisualStyleBackColor = True
        '
        'ckEnableMembership
        '
        Me.ckEnableMembership.AutoSize = True
        Me.ckEnableMembership.Location = New System.Drawing.Point(172, 192)
        Me.ckEnableMembership.Name = "ckEnableMembership"
        Me.ckEnableMembership.Size = New System.Drawing.Size(119, 17)
        Me.ckEnableMembership.TabIndex = 22
        Me.ckEnableMembership.Text = "Enable Membership"
        Me.ckEnableMembership.UseVisualStyleBackColor = True
        '
        'ckEnableInstantCustomer
        '
        Me.ckEnableInstantCustomer.AutoSize = True
        Me.ckEnableInstantCustomer.Location = New System.Drawing.Point(172, 169)
        Me.ckEnableInstantCustomer.Name = "ckEnableInstantCustomer"
        Me.ckEnableInstantCustomer.Size = New System.Drawing.Size(141, 17)
        Me.ckEnableInstantCustomer.TabIndex = 21
        Me.ckEnableInstantCustomer.Text = "Enable Instant Customer"
        Me.ckEnableInstantCustomer.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(102, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(308, 127)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'gbDatafile
        '
        Me.gbDatafile.Controls.Add(Me.btnDataBackupSettings)
        Me.gbDatafile.Controls.Add(Me.btnDatafileBrowse)
        Me.gbDatafile.Controls.Add(Me.pbDatafileInfo)
        Me.gbDatafile.Controls.Add(Me.txtDatafile)
        Me.gbDatafile.ForeColor = System.Drawing.Color.Black
        Me.gbDatafile.Location = New System.Drawing.Point(12, 308)
        Me.gbDatafile.Name = "gbDatafile"
        Me.gbDatafile.Size = New System.Drawing.Size(518, 114)
        Me.gbDatafile.TabIndex = 34
        Me.gbDatafile.TabStop = False
        Me.gbDatafile.Text = "Datafile Location"
        '
        'btnDataBackupSettings
        '
        Me.btnDataBackupSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataBackupSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDataBackupSettings.Location = New System.Drawing.Point(170, 64)
        Me.btnDataBackupSettings.Name = "btnDataBackupSettings"
        Me.btnDataBackupSettings.Size = New System.Drawing.Size(162, 36)
        Me.btnDataBackupSettings.TabIndex = 35
        Me.btnDataBackupSettings.Text = "Data Backup Settings"
        Me.btnDataBackupSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnDataBackupSettings.UseVisualStyleBackColor = True
        '
        'btnDatafileBrowse
        '
        Me.btnDatafileBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDatafileBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDatafileBrowse.Location = New System.Drawing.Point(416, 29)
        Me.btnDatafileBrowse.Name = "btnDatafileBrowse"
        Me.btnDatafileBrowse.Size = New System.Drawing.Size(82, 36)
        Me.btnDatafileBrowse.TabIndex = 34
        Me.btnDatafileBrowse.Text = "Browse"
        Me.btnDatafileBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnDatafileBrowse.UseVisualStyleBackColor = True
        '
        'pbDatafileInfo
        '
        Me.pbDatafileInfo.ImageLocation = ""
        Me.pbDatafileInfo.Location = New System.Drawing.Point(92, -4)
        Me.pbDatafileInfo.Name = "pbDatafileInfo"
        Me.pbDatafileInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbDatafileInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbDatafileInfo.TabIndex = 29
        Me.pbDatafileInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbDatafileInfo, resources.GetString("pbDatafileInfo.ToolTip"))
        '
        'txtDatafile
        '
        Me.txtDatafile.Location = New System.Drawing.Point(24, 38)
        Me.txtDatafile.Name = "txtDatafile"
        Me.txtDatafile.ReadOnly = True
        Me.txtDatafile.Size = New System.Drawing.Size(386, 20)
        Me.txtDatafile.TabIndex = 1
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 0
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 50
        '
        'fbd
        '
        Me.fbd.Description = "Browse to the location where your Total Customer© Datafile is (or will be) locate" & _
    "d."
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cbExpiredCard)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(12, 427)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 95)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ID Card Expiration"
        '
        'cbExpiredCard
        '
        Me.cbExpiredCard.FormattingEnabled = True
        Me.cbExpiredCard.Items.AddRange(New Object() {"Always Reject", "Accept with Warning", "Accept without Warning"})
        Me.cbExpiredCard.Location = New System.Drawing.Point(172, 51)
        Me.cbExpiredCard.Name = "cbExpiredCard"
        Me.cbExpiredCard.Size = New System.Drawing.Size(188, 21)
        Me.cbExpiredCard.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(57, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(381, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select the action to be performed whenever an expired ID Card is encountered:"
        '
        'ckEnablePurchasingLimits
        '
        Me.ckEnablePurchasingLimits.AutoSize = True
        Me.ckEnablePurchasingLimits.Location = New System.Drawing.Point(172, 216)
        Me.ckEnablePurchasingLimits.Name = "ckEnablePurchasingLimits"
        Me.ckEnablePurchasingLimits.Size = New System.Drawing.Size(144, 17)
        Me.ckEnablePurchasingLimits.TabIndex = 32
        Me.ckEnablePurchasingLimits.Text = "Enable Purchasing Limits"
        Me.ckEnablePurchasingLimits.UseVisualStyleBackColor = True
        '
        'pbPurchasingLimitsGeneralInfo
        '
        Me.pbPurchasingLimitsGeneralInfo.ImageLocation = ""
        Me.pbPurchasingLimitsGeneralInfo.Location = New System.Drawing.Point(313, 213)
        Me.pbPurchasingLimitsGeneralInfo.Name = "pbPurchasingLimitsGeneralInfo"
        Me.pbPurchasingLimitsGeneralInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbPurchasingLimitsGeneralInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbPurchasingLimitsGeneralInfo.TabIndex = 33
        Me.pbPurchasingLimitsGeneralInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbPurchasingLimitsGeneralInfo, resources.GetString("pbPurchasingLimitsGeneralInfo.ToolTip"))
        '
        'frmGeneralOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(542, 534)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbDatafile)
        Me.Controls.Add(Me.gbGeneral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGeneralOptions"
        Me.Text = "frmGeneralOptions"
        Me.gbGeneral.ResumeLayout(False)
        Me.gbGeneral.PerformLayout()
        CType(Me.pbShareErrorInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAutoZipGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAgeVerificationGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMembershipGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInstantCustomerGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDatafile.ResumeLayout(False)
        Me.gbDatafile.PerformLayout()
        CType(Me.pbDatafileInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbPurchasingLimitsGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents pbAutoZipGeneralInfo As System.Windows.Forms.PictureBox
    Friend WithEvents ckEnableAutoZip As System.Windows.Forms.CheckBox
    Friend WithEvents pbAgeVerificationGeneralInfo As System.Windows.Forms.PictureBox
    Friend WithEvents pbMembershipGeneralInfo As System.Windows.Forms.PictureBox
    Friend WithEvents pbInstantCustomerGeneralInfo As System.Windows.Forms.PictureBox
    Friend WithEvents ckEnableAgeVerification As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ckEnableMembership As System.Windows.Forms.CheckBox
    Friend WithEvents ckEnableInstantCustomer As System.Windows.Forms.CheckBox
    Friend WithEvents gbDatafile As System.Windows.Forms.GroupBox
    Friend WithEvents pbDatafileInfo As System.Windows.Forms.PictureBox
    Friend WithEvents txtDatafile As System.Windows.Forms.TextBox
    Friend WithEvents btnDataBackupSettings As System.Windows.Forms.Button
    Friend WithEvents btnDatafileBrowse As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbExpiredCard As System.Windows.Forms.ComboBox
    Friend WithEvents chkShareErrorInformation As System.Windows.Forms.CheckBox
    Friend WithEvents pbShareErrorInformation As System.Windows.Forms.PictureBox
    Friend WithEvents btnNow As System.Windows.Forms.Button
    Friend WithEvents pbPurchasingLimitsGeneralInfo As System.Windows.Forms.PictureBox
    Friend WithEvents ckEnablePurchasingLimits As System.Windows.Forms.CheckBox
End Class

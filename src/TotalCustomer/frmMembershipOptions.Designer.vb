<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembershipOptions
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblMembershipitemsDesc = New System.Windows.Forms.Label()
        Me.lblMembershipPriceLevelName = New System.Windows.Forms.Label()
        Me.txtMembershipPriceLevelName = New System.Windows.Forms.TextBox()
        Me.chkEnableMembersPriceLevel = New System.Windows.Forms.CheckBox()
        Me.lblNewMemberItemName = New System.Windows.Forms.Label()
        Me.lblRenewalItemName = New System.Windows.Forms.Label()
        Me.txtNewMemberItemName = New System.Windows.Forms.TextBox()
        Me.txtRenewalItemName = New System.Windows.Forms.TextBox()
        Me.chkOnlyAllowMembersRewards = New System.Windows.Forms.CheckBox()
        Me.chkPromptForRenewal = New System.Windows.Forms.CheckBox()
        Me.lbltxtValidCustomerIDLength2 = New System.Windows.Forms.Label()
        Me.txtValidCustomerIDMaxLength = New System.Windows.Forms.TextBox()
        Me.txtValidCustomerIDMinLength = New System.Windows.Forms.TextBox()
        Me.lbltxtValidCustomerIDLength = New System.Windows.Forms.Label()
        Me.chkValidateCustomerID = New System.Windows.Forms.CheckBox()
        Me.optBlockItemAdds = New System.Windows.Forms.RadioButton()
        Me.txtMembershipExpDateFieldName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optEnforceDate = New System.Windows.Forms.RadioButton()
        Me.optWarnOnly = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpCustomerDisplay = New System.Windows.Forms.GroupBox()
        Me.chkEnableCustomerFacingDisplayFeatures = New System.Windows.Forms.CheckBox()
        Me.lblDialogTimeout2 = New System.Windows.Forms.Label()
        Me.txtRenewalMemberPrompt = New System.Windows.Forms.TextBox()
        Me.txtNewMemberPrompt = New System.Windows.Forms.TextBox()
        Me.nudDialogTimeout = New System.Windows.Forms.NumericUpDown()
        Me.lblDialogTimeout1 = New System.Windows.Forms.Label()
        Me.lblRenewalMemberPrompt = New System.Windows.Forms.Label()
        Me.lblNewMemberPrompt = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.grpCustomerDisplay.SuspendLayout()
        CType(Me.nudDialogTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblMembershipitemsDesc)
        Me.GroupBox2.Controls.Add(Me.lblMembershipPriceLevelName)
        Me.GroupBox2.Controls.Add(Me.txtMembershipPriceLevelName)
        Me.GroupBox2.Controls.Add(Me.chkEnableMembersPriceLevel)
        Me.GroupBox2.Controls.Add(Me.lblNewMemberItemName)
        Me.GroupBox2.Controls.Add(Me.lblRenewalItemName)
        Me.GroupBox2.Controls.Add(Me.txtNewMemberItemName)
        Me.GroupBox2.Controls.Add(Me.txtRenewalItemName)
        Me.GroupBox2.Controls.Add(Me.chkOnlyAllowMembersRewards)
        Me.GroupBox2.Controls.Add(Me.chkPromptForRenewal)
        Me.GroupBox2.Controls.Add(Me.lbltxtValidCustomerIDLength2)
        Me.GroupBox2.Controls.Add(Me.txtValidCustomerIDMaxLength)
        Me.GroupBox2.Controls.Add(Me.txtValidCustomerIDMinLength)
        Me.GroupBox2.Controls.Add(Me.lbltxtValidCustomerIDLength)
        Me.GroupBox2.Controls.Add(Me.chkValidateCustomerID)
        Me.GroupBox2.Controls.Add(Me.optBlockItemAdds)
        Me.GroupBox2.Controls.Add(Me.txtMembershipExpDateFieldName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.optEnforceDate)
        Me.GroupBox2.Controls.Add(Me.optWarnOnly)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(24, 54)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Size = New System.Drawing.Size(1036, 661)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'lblMembershipitemsDesc
        '
        Me.lblMembershipitemsDesc.AutoSize = True
        Me.lblMembershipitemsDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMembershipitemsDesc.Location = New System.Drawing.Point(316, 424)
        Me.lblMembershipitemsDesc.Name = "lblMembershipitemsDesc"
        Me.lblMembershipitemsDesc.Size = New System.Drawing.Size(698, 20)
        Me.lblMembershipitemsDesc.TabIndex = 24
        Me.lblMembershipitemsDesc.Text = "If a membership item is sold, a customer's expiration date will Increment by (Att" &
    "ribute * qty) months"
        '
        'lblMembershipPriceLevelName
        '
        Me.lblMembershipPriceLevelName.AutoSize = True
        Me.lblMembershipPriceLevelName.Location = New System.Drawing.Point(104, 604)
        Me.lblMembershipPriceLevelName.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblMembershipPriceLevelName.Name = "lblMembershipPriceLevelName"
        Me.lblMembershipPriceLevelName.Size = New System.Drawing.Size(246, 25)
        Me.lblMembershipPriceLevelName.TabIndex = 23
        Me.lblMembershipPriceLevelName.Text = "New Member Item Name"
        '
        'txtMembershipPriceLevelName
        '
        Me.txtMembershipPriceLevelName.Location = New System.Drawing.Point(364, 598)
        Me.txtMembershipPriceLevelName.Margin = New System.Windows.Forms.Padding(6)
        Me.txtMembershipPriceLevelName.Name = "txtMembershipPriceLevelName"
        Me.txtMembershipPriceLevelName.Size = New System.Drawing.Size(292, 31)
        Me.txtMembershipPriceLevelName.TabIndex = 22
        '
        'chkEnableMembersPriceLevel
        '
        Me.chkEnableMembersPriceLevel.AutoSize = True
        Me.chkEnableMembersPriceLevel.Location = New System.Drawing.Point(80, 565)
        Me.chkEnableMembersPriceLevel.Margin = New System.Windows.Forms.Padding(6)
        Me.chkEnableMembersPriceLevel.Name = "chkEnableMembersPriceLevel"
        Me.chkEnableMembersPriceLevel.Size = New System.Drawing.Size(319, 29)
        Me.chkEnableMembersPriceLevel.TabIndex = 21
        Me.chkEnableMembersPriceLevel.Text = "Enable Members Price Level"
        Me.chkEnableMembersPriceLevel.UseVisualStyleBackColor = True
        '
        'lblNewMemberItemName
        '
        Me.lblNewMemberItemName.AutoSize = True
        Me.lblNewMemberItemName.Location = New System.Drawing.Point(72, 465)
        Me.lblNewMemberItemName.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblNewMemberItemName.Name = "lblNewMemberItemName"
        Me.lblNewMemberItemName.Size = New System.Drawing.Size(246, 25)
        Me.lblNewMemberItemName.TabIndex = 20
        Me.lblNewMemberItemName.Text = "New Member Item Name"
        '
        'lblRenewalItemName
        '
        Me.lblRenewalItemName.AutoSize = True
        Me.lblRenewalItemName.Location = New System.Drawing.Point(72, 513)
        Me.lblRenewalItemName.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblRenewalItemName.Name = "lblRenewalItemName"
        Me.lblRenewalItemName.Size = New System.Drawing.Size(203, 25)
        Me.lblRenewalItemName.TabIndex = 19
        Me.lblRenewalItemName.Text = "Renewal Item Name"
        '
        'txtNewMemberItemName
        '
        Me.txtNewMemberItemName.Location = New System.Drawing.Point(364, 460)
        Me.txtNewMemberItemName.Margin = New System.Windows.Forms.Padding(6)
        Me.txtNewMemberItemName.Name = "txtNewMemberItemName"
        Me.txtNewMemberItemName.Size = New System.Drawing.Size(292, 31)
        Me.txtNewMemberItemName.TabIndex = 18
        '
        'txtRenewalItemName
        '
        Me.txtRenewalItemName.Location = New System.Drawing.Point(364, 508)
        Me.txtRenewalItemName.Margin = New System.Windows.Forms.Padding(6)
        Me.txtRenewalItemName.Name = "txtRenewalItemName"
        Me.txtRenewalItemName.Size = New System.Drawing.Size(292, 31)
        Me.txtRenewalItemName.TabIndex = 17
        '
        'chkOnlyAllowMembersRewards
        '
        Me.chkOnlyAllowMembersRewards.AutoSize = True
        Me.chkOnlyAllowMembersRewards.Location = New System.Drawing.Point(80, 375)
        Me.chkOnlyAllowMembersRewards.Margin = New System.Windows.Forms.Padding(6)
        Me.chkOnlyAllowMembersRewards.Name = "chkOnlyAllowMembersRewards"
        Me.chkOnlyAllowMembersRewards.Size = New System.Drawing.Size(330, 29)
        Me.chkOnlyAllowMembersRewards.TabIndex = 16
        Me.chkOnlyAllowMembersRewards.Text = "Only Allow Members Rewards"
        Me.chkOnlyAllowMembersRewards.UseVisualStyleBackColor = True
        '
        'chkPromptForRenewal
        '
        Me.chkPromptForRenewal.AutoSize = True
        Me.chkPromptForRenewal.Location = New System.Drawing.Point(78, 419)
        Me.chkPromptForRenewal.Margin = New System.Windows.Forms.Padding(6)
        Me.chkPromptForRenewal.Name = "chkPromptForRenewal"
        Me.chkPromptForRenewal.Size = New System.Drawing.Size(239, 29)
        Me.chkPromptForRenewal.TabIndex = 15
        Me.chkPromptForRenewal.Text = "Prompt For Renewal"
        Me.chkPromptForRenewal.UseVisualStyleBackColor = True
        '
        'lbltxtValidCustomerIDLength2
        '
        Me.lbltxtValidCustomerIDLength2.AutoSize = True
        Me.lbltxtValidCustomerIDLength2.Location = New System.Drawing.Point(538, 333)
        Me.lbltxtValidCustomerIDLength2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbltxtValidCustomerIDLength2.Name = "lbltxtValidCustomerIDLength2"
        Me.lbltxtValidCustomerIDLength2.Size = New System.Drawing.Size(30, 25)
        Me.lbltxtValidCustomerIDLength2.TabIndex = 14
        Me.lbltxtValidCustomerIDLength2.Text = "to"
        '
        'txtValidCustomerIDMaxLength
        '
        Me.txtValidCustomerIDMaxLength.Location = New System.Drawing.Point(582, 327)
        Me.txtValidCustomerIDMaxLength.Margin = New System.Windows.Forms.Padding(6)
        Me.txtValidCustomerIDMaxLength.Name = "txtValidCustomerIDMaxLength"
        Me.txtValidCustomerIDMaxLength.Size = New System.Drawing.Size(76, 31)
        Me.txtValidCustomerIDMaxLength.TabIndex = 13
        '
        'txtValidCustomerIDMinLength
        '
        Me.txtValidCustomerIDMinLength.Location = New System.Drawing.Point(446, 327)
        Me.txtValidCustomerIDMinLength.Margin = New System.Windows.Forms.Padding(6)
        Me.txtValidCustomerIDMinLength.Name = "txtValidCustomerIDMinLength"
        Me.txtValidCustomerIDMinLength.Size = New System.Drawing.Size(76, 31)
        Me.txtValidCustomerIDMinLength.TabIndex = 12
        '
        'lbltxtValidCustomerIDLength
        '
        Me.lbltxtValidCustomerIDLength.AutoSize = True
        Me.lbltxtValidCustomerIDLength.Location = New System.Drawing.Point(130, 333)
        Me.lbltxtValidCustomerIDLength.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbltxtValidCustomerIDLength.Name = "lbltxtValidCustomerIDLength"
        Me.lbltxtValidCustomerIDLength.Size = New System.Drawing.Size(307, 25)
        Me.lbltxtValidCustomerIDLength.TabIndex = 11
        Me.lbltxtValidCustomerIDLength.Text = "Valid IDs range in Length from "
        '
        'chkValidateCustomerID
        '
        Me.chkValidateCustomerID.AutoSize = True
        Me.chkValidateCustomerID.Location = New System.Drawing.Point(80, 287)
        Me.chkValidateCustomerID.Margin = New System.Windows.Forms.Padding(6)
        Me.chkValidateCustomerID.Name = "chkValidateCustomerID"
        Me.chkValidateCustomerID.Size = New System.Drawing.Size(420, 29)
        Me.chkValidateCustomerID.TabIndex = 10
        Me.chkValidateCustomerID.Text = "Prompt To Replace Invalid Customer ID"
        Me.chkValidateCustomerID.UseVisualStyleBackColor = True
        '
        'optBlockItemAdds
        '
        Me.optBlockItemAdds.AutoSize = True
        Me.optBlockItemAdds.Location = New System.Drawing.Point(130, 200)
        Me.optBlockItemAdds.Margin = New System.Windows.Forms.Padding(6)
        Me.optBlockItemAdds.Name = "optBlockItemAdds"
        Me.optBlockItemAdds.Size = New System.Drawing.Size(737, 29)
        Me.optBlockItemAdds.TabIndex = 9
        Me.optBlockItemAdds.TabStop = True
        Me.optBlockItemAdds.Text = "Warn and block items from be added to the receipt until date is corrected"
        Me.optBlockItemAdds.UseVisualStyleBackColor = True
        '
        'txtMembershipExpDateFieldName
        '
        Me.txtMembershipExpDateFieldName.Location = New System.Drawing.Point(108, 69)
        Me.txtMembershipExpDateFieldName.Margin = New System.Windows.Forms.Padding(6)
        Me.txtMembershipExpDateFieldName.Name = "txtMembershipExpDateFieldName"
        Me.txtMembershipExpDateFieldName.Size = New System.Drawing.Size(274, 31)
        Me.txtMembershipExpDateFieldName.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(74, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(899, 25)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Name of the Custom Field that will Hold the Expiration Date of your customer's M" &
    "emberships."
        '
        'optEnforceDate
        '
        Me.optEnforceDate.AutoSize = True
        Me.optEnforceDate.Location = New System.Drawing.Point(130, 242)
        Me.optEnforceDate.Margin = New System.Windows.Forms.Padding(6)
        Me.optEnforceDate.Name = "optEnforceDate"
        Me.optEnforceDate.Size = New System.Drawing.Size(498, 29)
        Me.optEnforceDate.TabIndex = 5
        Me.optEnforceDate.TabStop = True
        Me.optEnforceDate.Text = "Warn and remove the customer from the receipt"
        Me.optEnforceDate.UseVisualStyleBackColor = True
        '
        'optWarnOnly
        '
        Me.optWarnOnly.AutoSize = True
        Me.optWarnOnly.Location = New System.Drawing.Point(130, 160)
        Me.optWarnOnly.Margin = New System.Windows.Forms.Padding(6)
        Me.optWarnOnly.Name = "optWarnOnly"
        Me.optWarnOnly.Size = New System.Drawing.Size(352, 29)
        Me.optWarnOnly.TabIndex = 4
        Me.optWarnOnly.TabStop = True
        Me.optWarnOnly.Text = "Warn if membership has expired"
        Me.optWarnOnly.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(74, 129)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(281, 25)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "When Selecting a customer:"
        '
        'grpCustomerDisplay
        '
        Me.grpCustomerDisplay.Controls.Add(Me.chkEnableCustomerFacingDisplayFeatures)
        Me.grpCustomerDisplay.Controls.Add(Me.lblDialogTimeout2)
        Me.grpCustomerDisplay.Controls.Add(Me.txtRenewalMemberPrompt)
        Me.grpCustomerDisplay.Controls.Add(Me.txtNewMemberPrompt)
        Me.grpCustomerDisplay.Controls.Add(Me.nudDialogTimeout)
        Me.grpCustomerDisplay.Controls.Add(Me.lblDialogTimeout1)
        Me.grpCustomerDisplay.Controls.Add(Me.lblRenewalMemberPrompt)
        Me.grpCustomerDisplay.Controls.Add(Me.lblNewMemberPrompt)
        Me.grpCustomerDisplay.Location = New System.Drawing.Point(24, 727)
        Me.grpCustomerDisplay.Margin = New System.Windows.Forms.Padding(6)
        Me.grpCustomerDisplay.Name = "grpCustomerDisplay"
        Me.grpCustomerDisplay.Padding = New System.Windows.Forms.Padding(6)
        Me.grpCustomerDisplay.Size = New System.Drawing.Size(1036, 293)
        Me.grpCustomerDisplay.TabIndex = 3
        Me.grpCustomerDisplay.TabStop = False
        Me.grpCustomerDisplay.Text = "Customer Facing Display Options (Requires Customer Display)"
        '
        'chkEnableCustomerFacingDisplayFeatures
        '
        Me.chkEnableCustomerFacingDisplayFeatures.AutoSize = True
        Me.chkEnableCustomerFacingDisplayFeatures.Location = New System.Drawing.Point(57, 36)
        Me.chkEnableCustomerFacingDisplayFeatures.Margin = New System.Windows.Forms.Padding(6)
        Me.chkEnableCustomerFacingDisplayFeatures.Name = "chkEnableCustomerFacingDisplayFeatures"
        Me.chkEnableCustomerFacingDisplayFeatures.Size = New System.Drawing.Size(437, 29)
        Me.chkEnableCustomerFacingDisplayFeatures.TabIndex = 22
        Me.chkEnableCustomerFacingDisplayFeatures.Text = "Enable Customer Facing Display Options"
        Me.chkEnableCustomerFacingDisplayFeatures.UseVisualStyleBackColor = True
        '
        'lblDialogTimeout2
        '
        Me.lblDialogTimeout2.AutoSize = True
        Me.lblDialogTimeout2.Location = New System.Drawing.Point(422, 249)
        Me.lblDialogTimeout2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblDialogTimeout2.Name = "lblDialogTimeout2"
        Me.lblDialogTimeout2.Size = New System.Drawing.Size(96, 25)
        Me.lblDialogTimeout2.TabIndex = 6
        Me.lblDialogTimeout2.Text = "Seconds"
        '
        'txtRenewalMemberPrompt
        '
        Me.txtRenewalMemberPrompt.Location = New System.Drawing.Point(108, 195)
        Me.txtRenewalMemberPrompt.Margin = New System.Windows.Forms.Padding(6)
        Me.txtRenewalMemberPrompt.Name = "txtRenewalMemberPrompt"
        Me.txtRenewalMemberPrompt.Size = New System.Drawing.Size(814, 31)
        Me.txtRenewalMemberPrompt.TabIndex = 5
        '
        'txtNewMemberPrompt
        '
        Me.txtNewMemberPrompt.Location = New System.Drawing.Point(108, 120)
        Me.txtNewMemberPrompt.Margin = New System.Windows.Forms.Padding(6)
        Me.txtNewMemberPrompt.Name = "txtNewMemberPrompt"
        Me.txtNewMemberPrompt.Size = New System.Drawing.Size(814, 31)
        Me.txtNewMemberPrompt.TabIndex = 4
        '
        'nudDialogTimeout
        '
        Me.nudDialogTimeout.Location = New System.Drawing.Point(320, 245)
        Me.nudDialogTimeout.Margin = New System.Windows.Forms.Padding(6)
        Me.nudDialogTimeout.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudDialogTimeout.Name = "nudDialogTimeout"
        Me.nudDialogTimeout.Size = New System.Drawing.Size(92, 31)
        Me.nudDialogTimeout.TabIndex = 3
        Me.nudDialogTimeout.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblDialogTimeout1
        '
        Me.lblDialogTimeout1.AutoSize = True
        Me.lblDialogTimeout1.Location = New System.Drawing.Point(52, 249)
        Me.lblDialogTimeout1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblDialogTimeout1.Name = "lblDialogTimeout1"
        Me.lblDialogTimeout1.Size = New System.Drawing.Size(261, 25)
        Me.lblDialogTimeout1.TabIndex = 2
        Me.lblDialogTimeout1.Text = "Customer Prompt Timeout"
        '
        'lblRenewalMemberPrompt
        '
        Me.lblRenewalMemberPrompt.AutoSize = True
        Me.lblRenewalMemberPrompt.Location = New System.Drawing.Point(52, 164)
        Me.lblRenewalMemberPrompt.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblRenewalMemberPrompt.Name = "lblRenewalMemberPrompt"
        Me.lblRenewalMemberPrompt.Size = New System.Drawing.Size(454, 25)
        Me.lblRenewalMemberPrompt.TabIndex = 1
        Me.lblRenewalMemberPrompt.Text = "Renewal membership customer facing prompt:"
        '
        'lblNewMemberPrompt
        '
        Me.lblNewMemberPrompt.AutoSize = True
        Me.lblNewMemberPrompt.Location = New System.Drawing.Point(52, 93)
        Me.lblNewMemberPrompt.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblNewMemberPrompt.Name = "lblNewMemberPrompt"
        Me.lblNewMemberPrompt.Size = New System.Drawing.Size(413, 25)
        Me.lblNewMemberPrompt.TabIndex = 0
        Me.lblNewMemberPrompt.Text = "New membership customer facing prompt:"
        '
        'frmMembershipOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1084, 1027)
        Me.Controls.Add(Me.grpCustomerDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "frmMembershipOptions"
        Me.Text = "frmMembershipOptions"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpCustomerDisplay.ResumeLayout(False)
        Me.grpCustomerDisplay.PerformLayout()
        CType(Me.nudDialogTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optEnforceDate As System.Windows.Forms.RadioButton
    Friend WithEvents optWarnOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMembershipExpDateFieldName As System.Windows.Forms.TextBox
    Friend WithEvents lbltxtValidCustomerIDLength2 As System.Windows.Forms.Label
    Friend WithEvents txtValidCustomerIDMaxLength As System.Windows.Forms.TextBox
    Friend WithEvents txtValidCustomerIDMinLength As System.Windows.Forms.TextBox
    Friend WithEvents lbltxtValidCustomerIDLength As System.Windows.Forms.Label
    Friend WithEvents chkValidateCustomerID As System.Windows.Forms.CheckBox
    Friend WithEvents optBlockItemAdds As System.Windows.Forms.RadioButton
    Friend WithEvents chkPromptForRenewal As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlyAllowMembersRewards As System.Windows.Forms.CheckBox
    Friend WithEvents txtNewMemberItemName As System.Windows.Forms.TextBox
    Friend WithEvents txtRenewalItemName As System.Windows.Forms.TextBox
    Friend WithEvents lblNewMemberItemName As System.Windows.Forms.Label
    Friend WithEvents lblRenewalItemName As System.Windows.Forms.Label
    Friend WithEvents grpCustomerDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents nudDialogTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDialogTimeout1 As System.Windows.Forms.Label
    Friend WithEvents lblRenewalMemberPrompt As System.Windows.Forms.Label
    Friend WithEvents lblNewMemberPrompt As System.Windows.Forms.Label
    Friend WithEvents txtRenewalMemberPrompt As System.Windows.Forms.TextBox
    Friend WithEvents txtNewMemberPrompt As System.Windows.Forms.TextBox
    Friend WithEvents lblDialogTimeout2 As System.Windows.Forms.Label
    Friend WithEvents lblMembershipPriceLevelName As Label
    Friend WithEvents txtMembershipPriceLevelName As TextBox
    Friend WithEvents chkEnableMembersPriceLevel As CheckBox
    Friend WithEvents lblMembershipitemsDesc As Label
    Friend WithEvents chkEnableCustomerFacingDisplayFeatures As CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeVerificationOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgeVerificationOptions))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pbAgeDesignatorInfo = New System.Windows.Forms.PictureBox()
        Me.lblNN = New System.Windows.Forms.TextBox()
        Me.txtString = New System.Windows.Forms.TextBox()
        Me.lblNNDef = New System.Windows.Forms.Label()
        Me.lblGlobalAge = New System.Windows.Forms.Label()
        Me.lblHow = New System.Windows.Forms.Label()
        Me.cbComparator = New System.Windows.Forms.ComboBox()
        Me.cbField = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbAllItems = New System.Windows.Forms.RadioButton()
        Me.rbByItem = New System.Windows.Forms.RadioButton()
        Me.rbByDept = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdChangePassword = New System.Windows.Forms.Button()
        Me.chkPasswordProtectManual = New System.Windows.Forms.CheckBox()
        Me.cbManualRequiresExpiration = New System.Windows.Forms.CheckBox()
        Me.cbManualRequiresIDNumber = New System.Windows.Forms.CheckBox()
        Me.cbManualRequiresDOB = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdRejectionsReport = New System.Windows.Forms.Button()
        Me.cmdAgeVerificationShow = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbAgeDesignatorInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pbAgeDesignatorInfo)
        Me.GroupBox1.Controls.Add(Me.lblNN)
        Me.GroupBox1.Controls.Add(Me.txtString)
        Me.GroupBox1.Controls.Add(Me.lblNNDef)
        Me.GroupBox1.Controls.Add(Me.lblGlobalAge)
        Me.GroupBox1.Controls.Add(Me.lblHow)
        Me.GroupBox1.Controls.Add(Me.cbComparator)
        Me.GroupBox1.Controls.Add(Me.cbField)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rbAllItems)
        Me.GroupBox1.Controls.Add(Me.rbByItem)
        Me.GroupBox1.Controls.Add(Me.rbByDept)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(12, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 234)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Automatic Age Verification:"
        '
        'pbAgeDesignatorInfo
        '
        Me.pbAgeDesignatorInfo.ImageLocation = ""
        Me.pbAgeDesignatorInfo.Location = New System.Drawing.Point(415, 169)
        Me.pbAgeDesignatorInfo.Name = "pbAgeDesignatorInfo"
        Me.pbAgeDesignatorInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbAgeDesignatorInfo.Size = New System.Drawing.Size(23, 23)
        Me.pbAgeDesignatorInfo.TabIndex = 28
        Me.pbAgeDesignatorInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbAgeDesignatorInfo, resources.GetString("pbAgeDesignatorInfo.ToolTip"))
        '
        'lblNN
        '
        Me.lblNN.Cursor = System.Windows.Forms.Cursors.No
        Me.lblNN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNN.Location = New System.Drawing.Point(382, 171)
        Me.lblNN.Name = "lblNN"
        Me.lblNN.ReadOnly = True
        Me.lblNN.Size = New System.Drawing.Size(27, 20)
        Me.lblNN.TabIndex = 19
        Me.lblNN.Text = "NN"
        '
        'txtString
        '
        Me.txtString.Location = New System.Drawing.Point(288, 171)
        Me.txtString.Name = "txtString"
        Me.txtString.Size = New System.Drawing.Size(94, 20)
        Me.txtString.TabIndex = 14
        Me.txtString.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNNDef
        '
        Me.lblNNDef.AutoSize = True
        Me.lblNNDef.Location = New System.Drawing.Point(234, 194)
        Me.lblNNDef.Name = "lblNNDef"
        Me.lblNNDef.Size = New System.Drawing.Size(228, 26)
        Me.lblNNDef.TabIndex = 18
        Me.lblNNDef.Text = "Where NN is the numeric Age Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(No spaces between the text and the numbers)"
        Me.lblNNDef.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGlobalAge
        '
        Me.lblGlobalAge.AutoSize = True
        Me.lblGlobalAge.Location = New System.Drawing.Point(198, 155)
        Me.lblGlobalAge.Name = "lblGlobalAge"
        Me.lblGlobalAge.Size = New System.Drawing.Size(115, 13)
        Me.lblGlobalAge.TabIndex = 16
        Me.lblGlobalAge.Text = "Globally Required Age:"
        '
        'lblHow
        '
        Me.lblHow.AutoSize = True
        Me.lblHow.Location = New System.Drawing.Point(93, 127)
        Me.lblHow.Name = "lblHow"
        Me.lblHow.Size = New System.Drawing.Size(204, 13)
        Me.lblHow.TabIndex = 15
        Me.lblHow.Text = "Age Restricted Items are designated how:"
        '
        'cbComparator
        '
        Me.cbComparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComparator.FormattingEnabled = True
        Me.cbComparator.Items.AddRange(New Object() {"Starts With", "Contains", "Equals", "Ends With"})
        Me.cbComparator.Location = New System.Drawing.Point(199, 171)
        Me.cbComparator.Name = "cbComparator"
        Me.cbComparator.Size = New System.Drawing.Size(83, 21)
        Me.cbComparator.TabIndex = 13
        '
        'cbField
        '
        Me.cbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField.FormattingEnabled = True
        Me.cbField.Location = New System.Drawing.Point(85, 171)
        Me.cbField.Name = "cbField"
        Me.cbField.Size = New System.Drawing.Size(108, 21)
        Me.cbField.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(93, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Age Restricted Items are designated:"
        '
        'rbAllItems
        '
        Me.rbAllItems.AutoSize = True
        Me.rbAllItems.Location = New System.Drawing.Point(165, 95)
        Me.rbAllItems.Name = "rbAllItems"
        Me.rbAllItems.Size = New System.Drawing.Size(171, 17)
        Me.rbAllItems.TabIndex = 10
        Me.rbAllItems.TabStop = True
        Me.rbAllItems.Text = "As ALL Items and Departments"
        Me.rbAllItems.UseVisualStyleBackColor = True
        '
        'rbByItem
        '
        Me.rbByItem.AutoSize = True
        Me.rbByItem.Location = New System.Drawing.Point(165, 49)
        Me.rbByItem.Name = "rbByItem"
        Me.rbByItem.Size = New System.Drawing.Size(60, 17)
        Me.rbByItem.TabIndex = 9
        Me.rbByItem.TabStop = True
        Me.rbByItem.Text = "By Item"
        Me.rbByItem.UseVisualStyleBackColor = True
        '
        'rbByDept
        '
        Me.rbByDept.AutoSize = True
        Me.rbByDept.Location = New System.Drawing.Point(165, 72)
        Me.rbByDept.Name = "rbByDept"
        Me.rbByDept.Size = New System.Drawing.Size(95, 17)
        Me.rbByDept.TabIndex = 8
        Me.rbByDept.TabStop = True
        Me.rbByDept.Text = "By Department"
        Me.rbByDept.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdChangePassword)
        Me.GroupBox2.Controls.Add(Me.chkPasswordProtectManual)
        Me.GroupBox2.Controls.Add(Me.cbManualRequiresExpiration)
        Me.GroupBox2.Controls.Add(Me.cbManualRequiresIDNumber)
        Me.GroupBox2.Controls.Add(Me.cbManualRequiresDOB)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(12, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(518, 123)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Manual Age Verification:"
        '
        'cmdChangePassword
        '
        Me.cmdChangePassword.Location = New System.Drawing.Point(312, 74)
        Me.cmdChangePassword.Name = "cmdChangePassword"
        Me.cmdChangePassword.Size = New System.Drawing.Size(113, 23)
        Me.cmdChangePassword.TabIndex = 5
        Me.cmdChangePassword.Text = "Change Password"
        Me.cmdChangePassword.UseVisualStyleBackColor = True
        '
        'chkPasswordProtectManual
        '
        Me.chkPasswordProtectManual.AutoSize = True
        Me.chkPasswordProtectManual.Location = New System.Drawing.Point(312, 51)
        Me.chkPasswordProtectManual.Name = "chkPasswordProtectManual"
        Me.chkPasswordProtectManual.Size = New System.Drawing.Size(192, 17)
        Me.chkPasswordProtectManual.TabIndex = 4
        Me.chkPasswordProtectManual.Text = "Require Password for Manual Entry"
        Me.chkPasswordProtectManual.UseVisualStyleBackColor = True
        '
        'cbManualRequiresExpiration
        '
        Me.cbManualRequiresExpiration.AutoSize = True
        Me.cbManualRequiresExpiration.Location = New System.Drawing.Point(45, 74)
        Me.cbManualRequiresExpiration.Name = "cbManualRequiresExpiration"
        Me.cbManualRequiresExpiration.Size = New System.Drawing.Size(138, 17)
        Me.cbManualRequiresExpiration.TabIndex = 3
        Me.cbManualRequiresExpiration.Text = "Require Expiration Date"
        Me.cbManualRequiresExpiration.UseVisualStyleBackColor = True
        '
        'cbManualRequiresIDNumber
        '
        Me.cbManualRequiresIDNumber.AutoSize = True
        Me.cbManualRequiresIDNumber.Location = New System.Drawing.Point(45, 97)
        Me.cbManualRequiresIDNumber.Name = "cbManualRequiresIDNumber"
        Me.cbManualRequiresIDNumber.Size = New System.Drawing.Size(117, 17)
        Me.cbManualRequiresIDNumber.TabIndex = 2
        Me.cbManualRequiresIDNumber.Text = "Require ID Number"
        Me.cbManualRequiresIDNumber.UseVisualStyleBackColor = True
        '
        'cbManualRequiresDOB
        '
        Me.cbManualRequiresDOB.AutoSize = True
        Me.cbManualRequiresDOB.Checked = True
        Me.cbManualRequiresDOB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbManualRequiresDOB.Location = New System.Drawing.Point(45, 51)
        Me.cbManualRequiresDOB.Name = "cbManualRequiresDOB"
        Me.cbManualRequiresDOB.Size = New System.Drawing.Size(148, 17)
        Me.cbManualRequiresDOB.TabIndex = 1
        Me.cbManualRequiresDOB.Text = "Require DOB (Mandatory)"
        Me.cbManualRequiresDOB.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(96, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(207, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "When entering Age Verifications Manually:"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 0
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 50
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Date Range Start"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdRejectionsReport)
        Me.GroupBox3.Controls.Add(Me.cmdAgeVerificationShow)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.dtpEndDate)
        Me.GroupBox3.Controls.Add(Me.dtpStartDate)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 385)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(518, 137)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Reporting"
        '
        'cmdRejectionsReport
        '
        Me.cmdRejectionsReport.Location = New System.Drawing.Point(118, 77)
        Me.cmdRejectionsReport.Name = "cmdRejectionsReport"
        Me.cmdRejectionsReport.Size = New System.Drawing.Size(122, 24)
        Me.cmdRejectionsReport.TabIndex = 8
        Me.cmdRejectionsReport.Text = "Rejected Sales"
        Me.cmdRejectionsReport.UseVisualStyleBackColor = True
        '
        'cmdAgeVerificationShow
        '
        Me.cmdAgeVerificationShow.Location = New System.Drawing.Point(303, 77)
        Me.cmdAgeVerificationShow.Name = "cmdAgeVerificationShow"
        Me.cmdAgeVerificationShow.Size = New System.Drawing.Size(122, 24)
        Me.cmdAgeVerificationShow.TabIndex = 7
        Me.cmdAgeVerificationShow.Text = "Recorded Scans"
        Me.cmdAgeVerificationShow.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(271, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Date Range End"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Location = New System.Drawing.Point(274, 36)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(200, 20)
        Me.dtpEndDate.TabIndex = 5
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(56, 36)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(200, 20)
        Me.dtpStartDate.TabIndex = 4
        '
        'frmAgeVerificationOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(542, 534)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAgeVerificationOptions"
        Me.Text = "frmAgeVerificationOptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbAgeDesignatorInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtString As System.Windows.Forms.TextBox
    Friend WithEvents cbComparator As System.Windows.Forms.ComboBox
    Friend WithEvents cbField As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbAllItems As System.Windows.Forms.RadioButton
    Friend WithEvents rbByItem As System.Windows.Forms.RadioButton
    Friend WithEvents rbByDept As System.Windows.Forms.RadioButton
    Friend WithEvents lblHow As System.Windows.Forms.Label
    Friend WithEvents lblGlobalAge As System.Windows.Forms.Label
    Friend WithEvents lblNNDef As System.Windows.Forms.Label
    Friend WithEvents lblNN As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbManualRequiresExpiration As System.Windows.Forms.CheckBox
    Friend WithEvents cbManualRequiresIDNumber As System.Windows.Forms.CheckBox
    Friend WithEvents cbManualRequiresDOB As System.Windows.Forms.CheckBox
    Friend WithEvents pbAgeDesignatorInfo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdAgeVerificationShow As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdChangePassword As System.Windows.Forms.Button
    Friend WithEvents chkPasswordProtectManual As System.Windows.Forms.CheckBox
    Friend WithEvents cmdRejectionsReport As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurchasingLimits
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtString = New System.Windows.Forms.TextBox()
        Me.lblHow = New System.Windows.Forms.Label()
        Me.cbComparator = New System.Windows.Forms.ComboBox()
        Me.cbField = New System.Windows.Forms.ComboBox()
        Me.optMarkLimitedItems = New System.Windows.Forms.RadioButton()
        Me.optAllAgeRestrictedAreLimited = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkAllowOverrideLimitedPurchasing = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbLimitTimeFrame = New System.Windows.Forms.ComboBox()
        Me.nudLimitNumber = New System.Windows.Forms.NumericUpDown()
        Me.chkEnableLimitNumber = New System.Windows.Forms.CheckBox()
        Me.chkLimitToOnlyMembers = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudLimitNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtString)
        Me.GroupBox1.Controls.Add(Me.lblHow)
        Me.GroupBox1.Controls.Add(Me.cbComparator)
        Me.GroupBox1.Controls.Add(Me.cbField)
        Me.GroupBox1.Controls.Add(Me.optMarkLimitedItems)
        Me.GroupBox1.Controls.Add(Me.optAllAgeRestrictedAreLimited)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(516, 149)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Define Items"
        '
        'txtString
        '
        Me.txtString.Location = New System.Drawing.Point(265, 108)
        Me.txtString.Name = "txtString"
        Me.txtString.Size = New System.Drawing.Size(94, 20)
        Me.txtString.TabIndex = 18
        Me.txtString.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHow
        '
        Me.lblHow.AutoSize = True
        Me.lblHow.Location = New System.Drawing.Point(37, 25)
        Me.lblHow.Name = "lblHow"
        Me.lblHow.Size = New System.Drawing.Size(204, 13)
        Me.lblHow.TabIndex = 19
        Me.lblHow.Text = "Age Restricted Items are designated how:"
        '
        'cbComparator
        '
        Me.cbComparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComparator.FormattingEnabled = True
        Me.cbComparator.Items.AddRange(New Object() {"Starts With", "Contains", "Equals", "Ends With"})
        Me.cbComparator.Location = New System.Drawing.Point(176, 108)
        Me.cbComparator.Name = "cbComparator"
        Me.cbComparator.Size = New System.Drawing.Size(83, 21)
        Me.cbComparator.TabIndex = 17
        '
        'cbField
        '
        Me.cbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField.FormattingEnabled = True
        Me.cbField.Location = New System.Drawing.Point(62, 108)
        Me.cbField.Name = "cbField"
        Me.cbField.Size = New System.Drawing.Size(108, 21)
        Me.cbField.TabIndex = 16
        '
        'optMarkLimitedItems
        '
        Me.optMarkLimitedItems.AutoSize = True
        Me.optMarkLimitedItems.Location = New System.Drawing.Point(40, 80)
        Me.optMarkLimitedItems.Name = "optMarkLimitedItems"
        Me.optMarkLimitedItems.Size = New System.Drawing.Size(259, 17)
        Me.optMarkLimitedItems.TabIndex = 1
        Me.optMarkLimitedItems.TabStop = True
        Me.optMarkLimitedItems.Text = "Individual items marked will have purchasing limits"
        Me.optMarkLimitedItems.UseVisualStyleBackColor = True
        '
        'optAllAgeRestrictedAreLimited
        '
        Me.optAllAgeRestrictedAreLimited.AutoSize = True
        Me.optAllAgeRestrictedAreLimited.Location = New System.Drawing.Point(40, 53)
        Me.optAllAgeRestrictedAreLimited.Name = "optAllAgeRestrictedAreLimited"
        Me.optAllAgeRestrictedAreLimited.Size = New System.Drawing.Size(237, 17)
        Me.optAllAgeRestrictedAreLimited.TabIndex = 0
        Me.optAllAgeRestrictedAreLimited.TabStop = True
        Me.optAllAgeRestrictedAreLimited.Text = "All age restricted items have purchasing limits"
        Me.optAllAgeRestrictedAreLimited.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkLimitToOnlyMembers)
        Me.GroupBox2.Controls.Add(Me.chkEnableLimitNumber)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cbLimitTimeFrame)
        Me.GroupBox2.Controls.Add(Me.nudLimitNumber)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(516, 95)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Used How:"
        '
        'chkAllowOverrideLimitedPurchasing
        '
        Me.chkAllowOverrideLimitedPurchasing.AutoSize = True
        Me.chkAllowOverrideLimitedPurchasing.Location = New System.Drawing.Point(52, 280)
        Me.chkAllowOverrideLimitedPurchasing.Name = "chkAllowOverrideLimitedPurchasing"
        Me.chkAllowOverrideLimitedPurchasing.Size = New System.Drawing.Size(217, 17)
        Me.chkAllowOverrideLimitedPurchasing.TabIndex = 29
        Me.chkAllowOverrideLimitedPurchasing.Text = "Allow user to override limited purchasing "
        Me.chkAllowOverrideLimitedPurchasing.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(241, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "per"
        '
        'cbLimitTimeFrame
        '
        Me.cbLimitTimeFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLimitTimeFrame.FormattingEnabled = True
        Me.cbLimitTimeFrame.Location = New System.Drawing.Point(269, 26)
        Me.cbLimitTimeFrame.Name = "cbLimitTimeFrame"
        Me.cbLimitTimeFrame.Size = New System.Drawing.Size(83, 21)
        Me.cbLimitTimeFrame.TabIndex = 25
        '
        'nudLimitNumber
        '
        Me.nudLimitNumber.Location = New System.Drawing.Point(195, 26)
        Me.nudLimitNumber.Name = "nudLimitNumber"
        Me.nudLimitNumber.Size = New System.Drawing.Size(37, 20)
        Me.nudLimitNumber.TabIndex = 26
        '
        'chkEnableLimitNumber
        '
        Me.chkEnableLimitNumber.AutoSize = True
        Me.chkEnableLimitNumber.Location = New System.Drawing.Point(40, 28)
        Me.chkEnableLimitNumber.Name = "chkEnableLimitNumber"
        Me.chkEnableLimitNumber.Size = New System.Drawing.Size(149, 17)
        Me.chkEnableLimitNumber.TabIndex = 29
        Me.chkEnableLimitNumber.Text = "Limit sale of these items to"
        Me.chkEnableLimitNumber.UseVisualStyleBackColor = True
        '
        'chkLimitToOnlyMembers
        '
        Me.chkLimitToOnlyMembers.AutoSize = True
        Me.chkLimitToOnlyMembers.Location = New System.Drawing.Point(40, 61)
        Me.chkLimitToOnlyMembers.Name = "chkLimitToOnlyMembers"
        Me.chkLimitToOnlyMembers.Size = New System.Drawing.Size(398, 17)
        Me.chkLimitToOnlyMembers.TabIndex = 30
        Me.chkLimitToOnlyMembers.Text = "Only Allow Members to Purchase These Items. (Requires Membership Enabled)"
        Me.chkLimitToOnlyMembers.UseVisualStyleBackColor = True
        '
        'frmPurchasingLimits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(540, 532)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAllowOverrideLimitedPurchasing)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPurchasingLimits"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudLimitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optMarkLimitedItems As System.Windows.Forms.RadioButton
    Friend WithEvents optAllAgeRestrictedAreLimited As System.Windows.Forms.RadioButton
    Friend WithEvents txtString As System.Windows.Forms.TextBox
    Friend WithEvents lblHow As System.Windows.Forms.Label
    Friend WithEvents cbComparator As System.Windows.Forms.ComboBox
    Friend WithEvents cbField As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableLimitNumber As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbLimitTimeFrame As System.Windows.Forms.ComboBox
    Friend WithEvents nudLimitNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAllowOverrideLimitedPurchasing As System.Windows.Forms.CheckBox
    Friend WithEvents chkLimitToOnlyMembers As System.Windows.Forms.CheckBox
End Class

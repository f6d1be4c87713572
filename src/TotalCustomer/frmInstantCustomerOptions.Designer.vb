<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstantCustomerOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstantCustomerOptions))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbSearchList = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkAppendMiddleNameToFirst = New System.Windows.Forms.CheckBox()
        Me.lblSearchForDriversLicNumber = New System.Windows.Forms.Label()
        Me.chkSearchForDriversLicNumber = New System.Windows.Forms.CheckBox()
        Me.optMatchLastOnly = New System.Windows.Forms.RadioButton()
        Me.optMatchFullName = New System.Windows.Forms.RadioButton()
        Me.pbSearchDepthInfo = New System.Windows.Forms.PictureBox()
        Me.nSearchDepth = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbPersonalData = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnRestoreMessages = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pbSearchDepthInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nSearchDepth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.cbSearchList)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(12, 418)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(518, 105)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Default Search Results"
        Me.GroupBox2.Visible = False
        '
        'cbSearchList
        '
        Me.cbSearchList.FormattingEnabled = True
        Me.cbSearchList.Items.AddRange(New Object() {"Customers", "Vendors"})
        Me.cbSearchList.Location = New System.Drawing.Point(206, 65)
        Me.cbSearchList.Name = "cbSearchList"
        Me.cbSearchList.Size = New System.Drawing.Size(105, 21)
        Me.cbSearchList.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(44, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(435, 39)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "The program can be used to scan ID cards for either customers or vendors.  Please " & _
            "select the way that you will be using the program."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkAppendMiddleNameToFirst)
        Me.GroupBox3.Controls.Add(Me.lblSearchForDriversLicNumber)
        Me.GroupBox3.Controls.Add(Me.chkSearchForDriversLicNumber)
        Me.GroupBox3.Controls.Add(Me.optMatchLastOnly)
        Me.GroupBox3.Controls.Add(Me.optMatchFullName)
        Me.GroupBox3.Controls.Add(Me.pbSearchDepthInfo)
        Me.GroupBox3.Controls.Add(Me.nSearchDepth)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(518, 210)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Customer Searching"
        '
        'chkAppendMiddleNameToFirst
        '
        Me.chkAppendMiddleNameToFirst.AutoSize = True
        Me.chkAppendMiddleNameToFirst.Location = New System.Drawing.Point(18, 188)
        Me.chkAppendMiddleNameToFirst.Name = "chkAppendMiddleNameToFirst"
        Me.chkAppendMiddleNameToFirst.Size = New System.Drawing.Size(331, 17)
        Me.chkAppendMiddleNameToFirst.TabIndex = 7
        Me.chkAppendMiddleNameToFirst.Text = "Append middle name to first when Adding or updating customers."
        Me.chkAppendMiddleNameToFirst.UseVisualStyleBackColor = True
        '
        'lblSearchForDriversLicNumber
        '
        Me.lblSearchForDriversLicNumber.Location = New System.Drawing.Point(36, 150)
        Me.lblSearchForDriversLicNumber.Name = "lblSearchForDriversLicNumber"
        Me.lblSearchForDriversLicNumber.Size = New System.Drawing.Size(476, 34)
        Me.lblSearchForDriversLicNumber.TabIndex = 6
        Me.lblSearchForDriversLicNumber.Text = "Will prompt for SysAdmin password first time this is run per company file. This " & _
            "search will supersede the name seach and name search will only run if no matching" & _
            " licenses are found." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkSearchForDriversLicNumber
        '
        Me.chkSearchForDriversLicNumber.AutoSize = True
        Me.chkSearchForDriversLicNumber.Location = New System.Drawing.Point(18, 127)
        Me.chkSearchForDriversLicNumber.Name = "chkSearchForDriversLicNumber"
        Me.chkSearchForDriversLicNumber.Size = New System.Drawing.Size(255, 17)
        Me.chkSearchForDriversLicNumber.TabIndex = 5
        Me.chkSearchForDriversLicNumber.Text = "Search Custom Fields for Driver Licence Number"
        Me.chkSearchForDriversLicNumber.UseVisualStyleBackColor = True
        '
        'optMatchLastOnly
        '
        Me.optMatchLastOnly.AutoSize = True
        Me.optMatchLastOnly.Location = New System.Drawing.Point(240, 21)
        Me.optMatchLastOnly.Name = "optMatchLastOnly"
        Me.optMatchLastOnly.Size = New System.Drawing.Size(126, 17)
        Me.optMatchLastOnly.TabIndex = 4
        Me.optMatchLastOnly.TabStop = True
        Me.optMatchLastOnly.Text = "Match On Last Name"
        Me.optMatchLastOnly.UseVisualStyleBackColor = True
        Me.optMatchLastOnly.Visible = False
        '
        'optMatchFullName
        '
        Me.optMatchFullName.AutoSize = True
        Me.optMatchFullName.Location = New System.Drawing.Point(18, 21)
        Me.optMatchFullName.Name = "optMatchFullName"
        Me.optMatchFullName.Size = New System.Drawing.Size(158, 17)
        Me.optMatchFullName.TabIndex = 3
        Me.optMatchFullName.TabStop = True
        Me.optMatchFullName.Text = "Match First And Last Names"
        Me.optMatchFullName.UseVisualStyleBackColor = True
        Me.optMatchFullName.Visible = False
        '
        'pbSearchDepthInfo
        '
        Me.pbSearchDepthInfo.Location = New System.Drawing.Point(111, 1)
        Me.pbSearchDepthInfo.Name = "pbSearchDepthInfo"
        Me.pbSearchDepthInfo.Size = New System.Drawing.Size(13, 13)
        Me.pbSearchDepthInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbSearchDepthInfo.TabIndex = 2
        Me.pbSearchDepthInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSearchDepthInfo, "Example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "A setting of 2 for a " & _
                "search of Smith will return " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the records Smith, Smathers, Smythe, Smitters, S" & _
                "mithfield." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "A setting of 4 would return only " & _
                "Smith and Smitters.")
        '
        'nSearchDepth
        '
        Me.nSearchDepth.Location = New System.Drawing.Point(36, 101)
        Me.nSearchDepth.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nSearchDepth.Name = "nSearchDepth"
        Me.nSearchDepth.Size = New System.Drawing.Size(56, 20)
        Me.nSearchDepth.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(33, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(432, 57)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbPersonalData)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(12, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 83)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Personal Data (Customers Only)"
        '
        'cbPersonalData
        '
        Me.cbPersonalData.FormattingEnabled = True
        Me.cbPersonalData.Items.AddRange(New Object() {"Always Save", "Prompt to Save", "Never Save"})
        Me.cbPersonalData.Location = New System.Drawing.Point(206, 47)
        Me.cbPersonalData.Name = "cbPersonalData"
        Me.cbPersonalData.Size = New System.Drawing.Size(105, 21)
        Me.cbPersonalData.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(47, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(432, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Select how to handle personal data (eyes, hair, height, weight) if available from" & _
            " the scan."
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnRestoreMessages)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(12, 328)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(518, 77)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Restore Instant Customer Messages"
        '
        'btnRestoreMessages
        '
        Me.btnRestoreMessages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRestoreMessages.Location = New System.Drawing.Point(372, 23)
        Me.btnRestoreMessages.Name = "btnRestoreMessages"
        Me.btnRestoreMessages.Size = New System.Drawing.Size(107, 36)
        Me.btnRestoreMessages.TabIndex = 1
        Me.btnRestoreMessages.Text = "Restore Now"
        Me.btnRestoreMessages.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnRestoreMessages.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(57, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(309, 42)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Restores all previously hidden Instant Customer Message screens so they will disp" & _
            "lay again."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmInstantCustomerOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(542, 534)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInstantCustomerOptions"
        Me.Text = "frmInstantCustomerOptions"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.pbSearchDepthInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nSearchDepth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents pbSearchDepthInfo As System.Windows.Forms.PictureBox
    Friend WithEvents nSearchDepth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRestoreMessages As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbSearchList As System.Windows.Forms.ComboBox
    Friend WithEvents cbPersonalData As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents optMatchLastOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optMatchFullName As System.Windows.Forms.RadioButton
    Friend WithEvents chkSearchForDriversLicNumber As System.Windows.Forms.CheckBox
    Friend WithEvents lblSearchForDriversLicNumber As System.Windows.Forms.Label
    Friend WithEvents chkAppendMiddleNameToFirst As System.Windows.Forms.CheckBox
End Class

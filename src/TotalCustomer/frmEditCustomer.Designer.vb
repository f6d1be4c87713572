<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCustomer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCustomer))
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.txtUDF1 = New System.Windows.Forms.TextBox()
        Me.lblUDF1 = New System.Windows.Forms.Label()
        Me.txtUDF2 = New System.Windows.Forms.TextBox()
        Me.lblUDF2 = New System.Windows.Forms.Label()
        Me.txtUDF3 = New System.Windows.Forms.TextBox()
        Me.lblUDF3 = New System.Windows.Forms.Label()
        Me.txtUDF4 = New System.Windows.Forms.TextBox()
        Me.lblUDF4 = New System.Windows.Forms.Label()
        Me.txtUDF5 = New System.Windows.Forms.TextBox()
        Me.lblUDF5 = New System.Windows.Forms.Label()
        Me.txtUDF6 = New System.Windows.Forms.TextBox()
        Me.lblUDF6 = New System.Windows.Forms.Label()
        Me.txtUDF7 = New System.Windows.Forms.TextBox()
        Me.lblUDF7 = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblHeader = New Ability.Controls.abcFadeDarkLabel()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblFirstName
        '
        Me.lblFirstName.AutoSize = True
        Me.lblFirstName.Location = New System.Drawing.Point(12, 42)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(26, 13)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First"
        '
        'lblLastName
        '
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(249, 42)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(27, 13)
        Me.lblLastName.TabIndex = 1
        Me.lblLastName.Text = "Last"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(123, 39)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(116, 20)
        Me.txtFirstName.TabIndex = 2
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(282, 39)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(116, 20)
        Me.txtLastName.TabIndex = 3
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(123, 65)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(275, 20)
        Me.txtAddress.TabIndex = 5
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(12, 68)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Text = "Address"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(123, 91)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(160, 20)
        Me.txtCity.TabIndex = 7
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(289, 91)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(40, 20)
        Me.txtState.TabIndex = 9
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(335, 91)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(63, 20)
        Me.txtZip.TabIndex = 11
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(123, 117)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(116, 20)
        Me.txtPhone.TabIndex = 13
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(12, 120)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(38, 13)
        Me.lblPhone.TabIndex = 12
        Me.lblPhone.Text = "Phone"
        '
        'txtUDF1
        '
        Me.txtUDF1.Location = New System.Drawing.Point(123, 169)
        Me.txtUDF1.Name = "txtUDF1"
        Me.txtUDF1.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF1.TabIndex = 15
        Me.txtUDF1.Visible = False
        '
        'lblUDF1
        '
        Me.lblUDF1.AutoSize = True
        Me.lblUDF1.Location = New System.Drawing.Point(12, 172)
        Me.lblUDF1.Name = "lblUDF1"
        Me.lblUDF1.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF1.TabIndex = 14
        Me.lblUDF1.Text = "UDF1"
        Me.lblUDF1.Visible = False
        '
        'txtUDF2
        '
        Me.txtUDF2.Location = New System.Drawing.Point(123, 195)
        Me.txtUDF2.Name = "txtUDF2"
        Me.txtUDF2.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF2.TabIndex = 17
        Me.txtUDF2.Visible = False
        '
        'lblUDF2
        '
        Me.lblUDF2.AutoSize = True
        Me.lblUDF2.Location = New System.Drawing.Point(12, 198)
        Me.lblUDF2.Name = "lblUDF2"
        Me.lblUDF2.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF2.TabIndex = 16
        Me.lblUDF2.Text = "UDF2"
        Me.lblUDF2.Visible = False
        '
        'txtUDF3
        '
        Me.txtUDF3.Location = New System.Drawing.Point(123, 221)
        Me.txtUDF3.Name = "txtUDF3"
        Me.txtUDF3.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF3.TabIndex = 19
        Me.txtUDF3.Visible = False
        '
        'lblUDF3
        '
        Me.lblUDF3.AutoSize = True
        Me.lblUDF3.Location = New System.Drawing.Point(12, 224)
        Me.lblUDF3.Name = "lblUDF3"
        Me.lblUDF3.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF3.TabIndex = 18
        Me.lblUDF3.Text = "UDF3"
        Me.lblUDF3.Visible = False
        '
        'txtUDF4
        '
        Me.txtUDF4.Location = New System.Drawing.Point(123, 247)
        Me.txtUDF4.Name = "txtUDF4"
        Me.txtUDF4.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF4.TabIndex = 21
        Me.txtUDF4.Visible = False
        '
        'lblUDF4
        '
        Me.lblUDF4.AutoSize = True
        Me.lblUDF4.Location = New System.Drawing.Point(12, 250)
        Me.lblUDF4.Name = "lblUDF4"
        Me.lblUDF4.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF4.TabIndex = 20
        Me.lblUDF4.Text = "UDF4"
        Me.lblUDF4.Visible = False
        '
        'txtUDF5
        '
        Me.txtUDF5.Location = New System.Drawing.Point(123, 273)
        Me.txtUDF5.Name = "txtUDF5"
        Me.txtUDF5.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF5.TabIndex = 23
        Me.txtUDF5.Visible = False
        '
        'lblUDF5
        '
        Me.lblUDF5.AutoSize = True
        Me.lblUDF5.Location = New System.Drawing.Point(12, 276)
        Me.lblUDF5.Name = "lblUDF5"
        Me.lblUDF5.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF5.TabIndex = 22
        Me.lblUDF5.Text = "UDF5"
        Me.lblUDF5.Visible = False
        '
        'txtUDF6
        '
        Me.txtUDF6.Location = New System.Drawing.Point(123, 299)
        Me.txtUDF6.Name = "txtUDF6"
        Me.txtUDF6.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF6.TabIndex = 25
        Me.txtUDF6.Visible = False
        '
        'lblUDF6
        '
        Me.lblUDF6.AutoSize = True
        Me.lblUDF6.Location = New System.Drawing.Point(12, 302)
        Me.lblUDF6.Name = "lblUDF6"
        Me.lblUDF6.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF6.TabIndex = 24
        Me.lblUDF6.Text = "UDF6"
        Me.lblUDF6.Visible = False
        '
        'txtUDF7
        '
        Me.txtUDF7.Location = New System.Drawing.Point(123, 325)
        Me.txtUDF7.Name = "txtUDF7"
        Me.txtUDF7.Size = New System.Drawing.Size(116, 20)
        Me.txtUDF7.TabIndex = 27
        Me.txtUDF7.Visible = False
        '
        'lblUDF7
        '
        Me.lblUDF7.AutoSize = True
        Me.lblUDF7.Location = New System.Drawing.Point(12, 328)
        Me.lblUDF7.Name = "lblUDF7"
        Me.lblUDF7.Size = New System.Drawing.Size(35, 13)
        Me.lblUDF7.TabIndex = 26
        Me.lblUDF7.Text = "UDF7"
        Me.lblUDF7.Visible = False
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(123, 351)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(275, 93)
        Me.txtNote.TabIndex = 28
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Location = New System.Drawing.Point(12, 354)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(30, 13)
        Me.lblNote.TabIndex = 29
        Me.lblNote.Text = "Note"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(282, 450)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(94, 35)
        Me.cmdSave.TabIndex = 30
        Me.cmdSave.Text = "Update View"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(50, 450)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(93, 35)
        Me.cmdCancel.TabIndex = 31
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Black
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(434, 23)
        Me.lblHeader.TabIndex = 32
        Me.lblHeader.Text = "Ability Total Customer©:: Edit Customer"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(123, 143)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(275, 20)
        Me.txtEmail.TabIndex = 34
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(12, 146)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(32, 13)
        Me.lblEmail.TabIndex = 33
        Me.lblEmail.Text = "Email"
        '
        'frmEditCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 501)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.txtUDF7)
        Me.Controls.Add(Me.lblUDF7)
        Me.Controls.Add(Me.txtUDF6)
        Me.Controls.Add(Me.lblUDF6)
        Me.Controls.Add(Me.txtUDF5)
        Me.Controls.Add(Me.lblUDF5)
        Me.Controls.Add(Me.txtUDF4)
        Me.Controls.Add(Me.lblUDF4)
        Me.Controls.Add(Me.txtUDF3)
        Me.Controls.Add(Me.lblUDF3)
        Me.Controls.Add(Me.txtUDF2)
        Me.Controls.Add(Me.lblUDF2)
        Me.Controls.Add(Me.txtUDF1)
        Me.Controls.Add(Me.lblUDF1)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.lblFirstName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCustomer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtUDF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF1 As System.Windows.Forms.Label
    Friend WithEvents txtUDF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF2 As System.Windows.Forms.Label
    Friend WithEvents txtUDF3 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF3 As System.Windows.Forms.Label
    Friend WithEvents txtUDF4 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF4 As System.Windows.Forms.Label
    Friend WithEvents txtUDF5 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF5 As System.Windows.Forms.Label
    Friend WithEvents txtUDF6 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF6 As System.Windows.Forms.Label
    Friend WithEvents txtUDF7 As System.Windows.Forms.TextBox
    Friend WithEvents lblUDF7 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblHeader As Ability.Controls.abcFadeDarkLabel
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeVerificationPrompt
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeader = New Ability.Controls.abcFadeDarkLabel()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.lblAgeRequired = New System.Windows.Forms.Label()
        Me.txtGetScan = New System.Windows.Forms.TextBox()
        Me.pnlPassword = New System.Windows.Forms.Panel()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.pnlManual = New System.Windows.Forms.Panel()
        Me.lblBirthDate = New System.Windows.Forms.Label()
        Me.txtBirthDate = New System.Windows.Forms.TextBox()
        Me.lblExpiration = New System.Windows.Forms.Label()
        Me.txtExpiration = New System.Windows.Forms.TextBox()
        Me.lblIDNumber = New System.Windows.Forms.Label()
        Me.txtIDNumber = New System.Windows.Forms.TextBox()
        Me.lblReason = New System.Windows.Forms.Label()
        Me.txtReason = New System.Windows.Forms.TextBox()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.btnManual = New System.Windows.Forms.Button()
        Me.btnOverride = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlPassword.SuspendLayout()
        Me.pnlManual.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Black
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Size = New System.Drawing.Size(360, 23)
        Me.lblHeader.Text = "Age Verification"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHeader.Name = "lblHeader"
        '
        'lblPrompt
        '
        Me.lblPrompt.BackColor = System.Drawing.Color.Transparent
        Me.lblPrompt.Location = New System.Drawing.Point(12, 33)
        Me.lblPrompt.Size = New System.Drawing.Size(336, 20)
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrompt.Name = "lblPrompt"
        '
        'lblAgeRequired
        '
        Me.lblAgeRequired.BackColor = System.Drawing.Color.Transparent
        Me.lblAgeRequired.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAgeRequired.Location = New System.Drawing.Point(12, 55)
        Me.lblAgeRequired.Size = New System.Drawing.Size(336, 20)
        Me.lblAgeRequired.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAgeRequired.Name = "lblAgeRequired"
        '
        'txtGetScan
        '
        Me.txtGetScan.Location = New System.Drawing.Point(1, 80)
        Me.txtGetScan.Multiline = True
        Me.txtGetScan.Size = New System.Drawing.Size(12, 20)
        Me.txtGetScan.TabIndex = 0
        Me.txtGetScan.Name = "txtGetScan"
        '
        'pnlPassword
        '
        Me.pnlPassword.Controls.Add(Me.lblPassword)
        Me.pnlPassword.Controls.Add(Me.txtPassword)
        Me.pnlPassword.Controls.Add(Me.btnUnlock)
        Me.pnlPassword.BackColor = System.Drawing.Color.Transparent
        Me.pnlPassword.Location = New System.Drawing.Point(12, 85)
        Me.pnlPassword.Size = New System.Drawing.Size(336, 35)
        Me.pnlPassword.Visible = False
        Me.pnlPassword.Name = "pnlPassword"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(0, 8)
        Me.lblPassword.Size = New System.Drawing.Size(140, 20)
        Me.lblPassword.Text = "Manual entry password:"
        Me.lblPassword.Name = "lblPassword"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(145, 5)
        Me.txtPassword.Size = New System.Drawing.Size(120, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.UseSystemPasswordChar = True
        Me.txtPassword.Name = "txtPassword"
        '
        'btnUnlock
        '
        Me.btnUnlock.Location = New System.Drawing.Point(271, 3)
        Me.btnUnlock.Size = New System.Drawing.Size(65, 25)
        Me.btnUnlock.TabIndex = 2
        Me.btnUnlock.Text = "Unlock"
        Me.btnUnlock.Name = "btnUnlock"
        '
        'pnlManual
        '
        Me.pnlManual.Controls.Add(Me.lblBirthDate)
        Me.pnlManual.Controls.Add(Me.txtBirthDate)
        Me.pnlManual.Controls.Add(Me.lblExpiration)
        Me.pnlManual.Controls.Add(Me.txtExpiration)
        Me.pnlManual.Controls.Add(Me.lblIDNumber)
        Me.pnlManual.Controls.Add(Me.txtIDNumber)
        Me.pnlManual.Controls.Add(Me.lblReason)
        Me.pnlManual.Controls.Add(Me.txtReason)
        Me.pnlManual.Controls.Add(Me.btnAccept)
        Me.pnlManual.BackColor = System.Drawing.Color.Transparent
        Me.pnlManual.Location = New System.Drawing.Point(12, 85)
        Me.pnlManual.Size = New System.Drawing.Size(336, 140)
        Me.pnlManual.Visible = False
        Me.pnlManual.Name = "pnlManual"
        '
        'lblBirthDate
        '
        Me.lblBirthDate.Location = New System.Drawing.Point(0, 8)
        Me.lblBirthDate.Size = New System.Drawing.Size(150, 20)
        Me.lblBirthDate.Text = "Birth Date (MM/DD/YYYY):"
        Me.lblBirthDate.Name = "lblBirthDate"
        '
        'txtBirthDate
        '
        Me.txtBirthDate.Location = New System.Drawing.Point(155, 5)
        Me.txtBirthDate.Size = New System.Drawing.Size(181, 20)
        Me.txtBirthDate.TabIndex = 3
        Me.txtBirthDate.Name = "txtBirthDate"
        '
        'lblExpiration
        '
        Me.lblExpiration.Location = New System.Drawing.Point(0, 35)
        Me.lblExpiration.Size = New System.Drawing.Size(150, 20)
        Me.lblExpiration.Text = "Expiration (MM/DD/YYYY):"
        Me.lblExpiration.Name = "lblExpiration"
        '
        'txtExpiration
        '
        Me.txtExpiration.Location = New System.Drawing.Point(155, 32)
        Me.txtExpiration.Size = New System.Drawing.Size(181, 20)
        Me.txtExpiration.TabIndex = 4
        Me.txtExpiration.Name = "txtExpiration"
        '
        'lblIDNumber
        '
        Me.lblIDNumber.Location = New System.Drawing.Point(0, 62)
        Me.lblIDNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblIDNumber.Text = "ID Number:"
        Me.lblIDNumber.Name = "lblIDNumber"
        '
        'txtIDNumber
        '
        Me.txtIDNumber.Location = New System.Drawing.Point(155, 59)
        Me.txtIDNumber.Size = New System.Drawing.Size(181, 20)
        Me.txtIDNumber.TabIndex = 5
        Me.txtIDNumber.Name = "txtIDNumber"
        '
        'lblReason
        '
        Me.lblReason.Location = New System.Drawing.Point(0, 89)
        Me.lblReason.Size = New System.Drawing.Size(150, 20)
        Me.lblReason.Text = "Reason:"
        Me.lblReason.Name = "lblReason"
        '
        'txtReason
        '
        Me.txtReason.Location = New System.Drawing.Point(155, 86)
        Me.txtReason.Size = New System.Drawing.Size(181, 20)
        Me.txtReason.TabIndex = 6
        Me.txtReason.Name = "txtReason"
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(236, 112)
        Me.btnAccept.Size = New System.Drawing.Size(100, 25)
        Me.btnAccept.TabIndex = 7
        Me.btnAccept.Text = "Accept"
        Me.btnAccept.Name = "btnAccept"
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        Me.lblError.ForeColor = System.Drawing.Color.DarkRed
        Me.lblError.Location = New System.Drawing.Point(12, 228)
        Me.lblError.Size = New System.Drawing.Size(336, 20)
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblError.Name = "lblError"
        '
        'btnManual
        '
        Me.btnManual.Location = New System.Drawing.Point(12, 252)
        Me.btnManual.Size = New System.Drawing.Size(105, 40)
        Me.btnManual.TabIndex = 8
        Me.btnManual.Text = "Manual Entry"
        Me.btnManual.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnManual.UseVisualStyleBackColor = True
        Me.btnManual.Name = "btnManual"
        '
        'btnOverride
        '
        Me.btnOverride.Location = New System.Drawing.Point(127, 252)
        Me.btnOverride.Size = New System.Drawing.Size(105, 40)
        Me.btnOverride.TabIndex = 9
        Me.btnOverride.Text = "Override"
        Me.btnOverride.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnOverride.UseVisualStyleBackColor = True
        Me.btnOverride.Name = "btnOverride"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(242, 252)
        Me.btnCancel.Size = New System.Drawing.Size(105, 40)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        '
        'frmAgeVerificationPrompt
        '
        Me.ClientSize = New System.Drawing.Size(360, 305)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOverride)
        Me.Controls.Add(Me.btnManual)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.pnlManual)
        Me.Controls.Add(Me.pnlPassword)
        Me.Controls.Add(Me.txtGetScan)
        Me.Controls.Add(Me.lblAgeRequired)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAgeVerificationPrompt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Age Verification"
        Me.TopMost = True
        Me.pnlPassword.ResumeLayout(False)
        Me.pnlPassword.PerformLayout()
        Me.pnlManual.ResumeLayout(False)
        Me.pnlManual.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeader As Ability.Controls.abcFadeDarkLabel
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents lblAgeRequired As System.Windows.Forms.Label
    Friend WithEvents txtGetScan As System.Windows.Forms.TextBox
    Friend WithEvents pnlPassword As System.Windows.Forms.Panel
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents pnlManual As System.Windows.Forms.Panel
    Friend WithEvents lblBirthDate As System.Windows.Forms.Label
    Friend WithEvents txtBirthDate As System.Windows.Forms.TextBox
    Friend WithEvents lblExpiration As System.Windows.Forms.Label
    Friend WithEvents txtExpiration As System.Windows.Forms.TextBox
    Friend WithEvents lblIDNumber As System.Windows.Forms.Label
    Friend WithEvents txtIDNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents txtReason As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents btnManual As System.Windows.Forms.Button
    Friend WithEvents btnOverride As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

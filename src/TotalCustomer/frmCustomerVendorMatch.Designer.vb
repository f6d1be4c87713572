<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerVendorMatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerVendorMatch))
        Me.lblExAddress = New System.Windows.Forms.Label()
        Me.lblExName = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblExPersonal = New System.Windows.Forms.Label()
        Me.btnUse = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblCardName = New System.Windows.Forms.Label()
        Me.lbRecords = New System.Windows.Forms.ListBox()
        Me.lblCardAddress = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblPersonal = New System.Windows.Forms.Label()
        Me.gbMatches = New System.Windows.Forms.GroupBox()
        Me.lblRecordType = New System.Windows.Forms.Label()
        Me.lblHeader = New Ability.Controls.abcFadeDarkLabel()
        Me.btnUseAndSave = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbMatches.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExAddress
        '
        Me.lblExAddress.Location = New System.Drawing.Point(24, 62)
        Me.lblExAddress.Name = "lblExAddress"
        Me.lblExAddress.Size = New System.Drawing.Size(291, 33)
        Me.lblExAddress.TabIndex = 15
        Me.lblExAddress.Text = "Address:"
        '
        'lblExName
        '
        Me.lblExName.Location = New System.Drawing.Point(24, 26)
        Me.lblExName.Name = "lblExName"
        Me.lblExName.Size = New System.Drawing.Size(291, 30)
        Me.lblExName.TabIndex = 14
        Me.lblExName.Text = "Name:"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(506, 296)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 36)
        Me.btnCancel.TabIndex = 36
        Me.btnCancel.Text = "Discard Scan"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblExPersonal
        '
        Me.lblExPersonal.Location = New System.Drawing.Point(24, 120)
        Me.lblExPersonal.Name = "lblExPersonal"
        Me.lblExPersonal.Size = New System.Drawing.Size(291, 111)
        Me.lblExPersonal.TabIndex = 19
        Me.lblExPersonal.Text = "Personal:"
        '
        'btnUse
        '
        Me.btnUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUse.Location = New System.Drawing.Point(725, 296)
        Me.btnUse.Name = "btnUse"
        Me.btnUse.Size = New System.Drawing.Size(102, 36)
        Me.btnUse.TabIndex = 37
        Me.btnUse.Text = "Use Record As-Is"
        Me.btnUse.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnUse.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(10, 296)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(104, 36)
        Me.btnAdd.TabIndex = 35
        Me.btnAdd.Text = "Add New Record"
        Me.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(123, 296)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(121, 36)
        Me.btnUpdate.TabIndex = 38
        Me.btnUpdate.Text = "Update Selected"
        Me.btnUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(730, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Add a new Record or Update/Select an existing one."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblExPersonal)
        Me.GroupBox2.Controls.Add(Me.lblExAddress)
        Me.GroupBox2.Controls.Add(Me.lblExName)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(506, 56)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(321, 234)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Existing Record (Click To Edit)"
        '
        'lblCardName
        '
        Me.lblCardName.Location = New System.Drawing.Point(27, 26)
        Me.lblCardName.Name = "lblCardName"
        Me.lblCardName.Size = New System.Drawing.Size(176, 30)
        Me.lblCardName.TabIndex = 13
        Me.lblCardName.Text = "Name:"
        '
        'lbRecords
        '
        Me.lbRecords.FormattingEnabled = True
        Me.lbRecords.Location = New System.Drawing.Point(11, 41)
        Me.lbRecords.Name = "lbRecords"
        Me.lbRecords.Size = New System.Drawing.Size(233, 225)
        Me.lbRecords.TabIndex = 1
        '
        'lblCardAddress
        '
        Me.lblCardAddress.Location = New System.Drawing.Point(27, 62)
        Me.lblCardAddress.Name = "lblCardAddress"
        Me.lblCardAddress.Size = New System.Drawing.Size(176, 33)
        Me.lblCardAddress.TabIndex = 14
        Me.lblCardAddress.Text = "Address:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblCardName)
        Me.GroupBox1.Controls.Add(Me.lblCardAddress)
        Me.GroupBox1.Controls.Add(Me.lblPersonal)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(10, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(234, 234)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Record Scanned from ID"
        '
        'lblPersonal
        '
        Me.lblPersonal.Location = New System.Drawing.Point(27, 120)
        Me.lblPersonal.Name = "lblPersonal"
        Me.lblPersonal.Size = New System.Drawing.Size(176, 111)
        Me.lblPersonal.TabIndex = 18
        Me.lblPersonal.Text = "Personal:"
        '
        'gbMatches
        '
        Me.gbMatches.BackColor = System.Drawing.Color.Transparent
        Me.gbMatches.Controls.Add(Me.lblRecordType)
        Me.gbMatches.Controls.Add(Me.lbRecords)
        Me.gbMatches.ForeColor = System.Drawing.Color.Black
        Me.gbMatches.Location = New System.Drawing.Point(250, 56)
        Me.gbMatches.Name = "gbMatches"
        Me.gbMatches.Size = New System.Drawing.Size(250, 276)
        Me.gbMatches.TabIndex = 32
        Me.gbMatches.TabStop = False
        Me.gbMatches.Text = "Possible Matches"
        '
        'lblRecordType
        '
        Me.lblRecordType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecordType.Location = New System.Drawing.Point(9, 17)
        Me.lblRecordType.Name = "lblRecordType"
        Me.lblRecordType.Size = New System.Drawing.Size(233, 19)
        Me.lblRecordType.TabIndex = 11
        Me.lblRecordType.Text = "Record Type"
        Me.lblRecordType.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.lblHeader.Size = New System.Drawing.Size(839, 23)
        Me.lblHeader.TabIndex = 30
        Me.lblHeader.Text = "Ability Total Customer©:: Identification Card - Record Match"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUseAndSave
        '
        Me.btnUseAndSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseAndSave.Location = New System.Drawing.Point(601, 296)
        Me.btnUseAndSave.Name = "btnUseAndSave"
        Me.btnUseAndSave.Size = New System.Drawing.Size(122, 36)
        Me.btnUseAndSave.TabIndex = 39
        Me.btnUseAndSave.Text = "Use && Update Record"
        Me.btnUseAndSave.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnUseAndSave.UseVisualStyleBackColor = True
        '
        'frmCustomerVendorMatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnUseAndSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUse)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbMatches)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerVendorMatch"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmCustomerVendorMatch"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbMatches.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExAddress As System.Windows.Forms.Label
    Friend WithEvents lblExName As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblExPersonal As System.Windows.Forms.Label
    Friend WithEvents btnUse As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCardName As System.Windows.Forms.Label
    Friend WithEvents lbRecords As System.Windows.Forms.ListBox
    Friend WithEvents lblCardAddress As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPersonal As System.Windows.Forms.Label
    Friend WithEvents gbMatches As System.Windows.Forms.GroupBox
    Friend WithEvents lblRecordType As System.Windows.Forms.Label
    Friend WithEvents lblHeader As Ability.Controls.abcFadeDarkLabel
    Friend WithEvents btnUseAndSave As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScannerDebug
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScannerDebug))
        Me.txtScanValue = New System.Windows.Forms.TextBox()
        Me.txtScanKeyCodes = New System.Windows.Forms.TextBox()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtScanValue
        '
        Me.txtScanValue.Location = New System.Drawing.Point(12, 12)
        Me.txtScanValue.Multiline = True
        Me.txtScanValue.Name = "txtScanValue"
        Me.txtScanValue.Size = New System.Drawing.Size(287, 273)
        Me.txtScanValue.TabIndex = 0
        '
        'txtScanKeyCodes
        '
        Me.txtScanKeyCodes.Location = New System.Drawing.Point(305, 12)
        Me.txtScanKeyCodes.Multiline = True
        Me.txtScanKeyCodes.Name = "txtScanKeyCodes"
        Me.txtScanKeyCodes.Size = New System.Drawing.Size(287, 273)
        Me.txtScanKeyCodes.TabIndex = 1
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(517, 291)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear.TabIndex = 2
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(427, 291)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelectAll.TabIndex = 3
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'frmScannerDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 326)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.txtScanKeyCodes)
        Me.Controls.Add(Me.txtScanValue)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmScannerDebug"
        Me.Text = "ScannerDebug"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtScanValue As TextBox
    Friend WithEvents txtScanKeyCodes As TextBox
    Friend WithEvents cmdClear As Button
    Friend WithEvents cmdSelectAll As Button
End Class

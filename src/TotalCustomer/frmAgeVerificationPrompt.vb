Imports System.Drawing.Drawing2D
Imports System.Text

''' <summary>
''' Asks for an ID when an age restricted item is added. The answer goes to APP_Globals.g_cardstring
''' when the form closes: the raw swipe or scan, "MANUAL::birth|expiration|ID number|reason",
''' "OVERRIDE::" or "CANCEL::". It stays empty when nothing was given.
''' </summary>
Public Class frmAgeVerificationPrompt
    Private ScanString As New StringBuilder
    Private _lastread As Date
    Private ScanPromptTimeout As Integer = 400
    Private WithEvents _timer As New Timer With {.Interval = 100}

    Public Sub SetParams(ByVal inPrompt As String, ByVal inAgeRequired As Integer)
        lblPrompt.Text = inPrompt
        lblAgeRequired.Text = String.Format("Minimum age required: {0}", inAgeRequired)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Using linearBrush As New LinearGradientBrush(New Point(0, lblHeader.Height), New Point(0, Me.Height), Color.Gray, Color.LightGray)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        End Using
    End Sub

    Private Sub frmAgeVerificationPrompt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        APP_Globals.g_cardstring = String.Empty
        ScanPromptTimeout = CInt(cfgGet(APP_Globals.configFileFullPath, "ScanPromptTimeout"))
        btnOverride.Visible = CBool(cfgGet(APP_Globals.configFileFullPath, "AllowOverride"))
        btnManual.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iPersonEdit"), 20, 20)
        btnOverride.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iUnlock"), 20, 20)
        btnCancel.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iX"), 20, 20)
    End Sub

    Private Sub frmAgeVerificationPrompt_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' A zero size box hides the typed data while it keeps focus for the scanner's keystrokes.
        txtGetScan.Size = New Size(0, 0)
        txtGetScan.Focus()
    End Sub

    Private Sub frmAgeVerificationPrompt_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' The caller shows and hides the form before ShowDialog, and Mono then counts it among the
        ' forms that a modal dialog disables.
        If Visible AndAlso Modal Then Enabled = True
    End Sub

    Private Sub frmAgeVerificationPrompt_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        _timer.Dispose()
    End Sub

    Private Sub Finish(ByVal inResult As String)
        _timer.Stop()
        APP_Globals.g_cardstring = inResult
        Me.Close()
    End Sub

#Region "Scanner Methods"

    Private Sub txtGetScan_Leave(sender As Object, e As EventArgs) Handles txtGetScan.Leave
        ' Focus stays with the scan box until manual entry is opened.
        If Not pnlPassword.Visible AndAlso Not pnlManual.Visible Then txtGetScan.Focus()
    End Sub

    Private Sub txtGetScan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGetScan.KeyPress
        ScanString.Append(e.KeyChar)
        _lastread = DateTime.Now
        lblPrompt.Text = "Processing Card Data..."
        _timer.Start()
    End Sub

    Private Sub txtGetScan_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGetScan.KeyDown
        ' The Down arrow gives no KeyPress character, so it is recorded here as a line break.
        If e.KeyCode = Keys.Down Then ScanString.Append(vbCrLf)
        _lastread = DateTime.Now
    End Sub

    ''' <summary>
    ''' The scan has ended once no key has come for ScanPromptTimeout ms.
    ''' </summary>
    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        If ScanString.Length > 0 AndAlso DateTime.Now.Subtract(_lastread).TotalMilliseconds > ScanPromptTimeout Then
            Finish(ScanString.ToString())
        End If
    End Sub

#End Region

#Region "Manual Entry"

    Private Sub btnManual_Click(sender As Object, e As EventArgs) Handles btnManual.Click
        ShowManualEntry()
    End Sub

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        UnlockManual()
    End Sub

    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        AcceptManualEntry()
    End Sub

    ''' <summary>
    ''' With PasswordProtectManual on, the password is asked first.
    ''' </summary>
    Friend Sub ShowManualEntry()
        lblError.Text = String.Empty
        If CBool(cfgGet(APP_Globals.configFileFullPath, "PasswordProtectManual")) Then
            pnlPassword.Visible = True
            txtPassword.Focus()
        Else
            pnlManual.Visible = True
            txtBirthDate.Focus()
        End If
    End Sub

    Friend Function UnlockManual() As Boolean
        If txtPassword.Text <> cfgGet(APP_Globals.configFileFullPath, "PasswordProtectManualValue") Then
            lblError.Text = "The password is not correct."
            Return False
        End If
        lblError.Text = String.Empty
        pnlPassword.Visible = False
        pnlManual.Visible = True
        txtBirthDate.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Builds the manual entry from the boxes. A missing or invalid required field is shown on the
    ''' form and nothing is returned.
    ''' </summary>
    Friend Function AcceptManualEntry() As Boolean
        If Not pnlManual.Visible Then Return False
        Dim birth As String = ManualDate(txtBirthDate.Text, True)
        If birth = String.Empty Then
            lblError.Text = "Enter a valid birth date (MM/DD/YYYY)."
            Return False
        End If
        Dim expiration As String = String.Empty
        If txtExpiration.Text.Trim <> String.Empty OrElse CBool(cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration")) Then
            expiration = ManualDate(txtExpiration.Text, False)
            If expiration = String.Empty Then
                lblError.Text = "Enter a valid expiration date (MM/DD/YYYY)."
                Return False
            End If
        End If
        If txtIDNumber.Text.Trim = String.Empty AndAlso CBool(cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo")) Then
            lblError.Text = "Enter the ID number."
            Return False
        End If
        If txtReason.Text.Trim = String.Empty AndAlso CBool(cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresReason")) Then
            lblError.Text = "Enter the reason for manual entry."
            Return False
        End If
        Finish(String.Format("MANUAL::{0}|{1}|{2}|{3}", birth, expiration, txtIDNumber.Text.Trim, txtReason.Text.Trim))
        Return True
    End Function

    ''' <summary>
    ''' Gives a MM/DD/YYYY text as the short date the card parser reads back, or "" when it is not a
    ''' valid date. A birth date can not be in the future.
    ''' </summary>
    Private Function ManualDate(ByVal inText As String, ByVal inIsBirthDate As Boolean) As String
        Try
            Dim parts As String() = inText.Trim.Split("/"c)
            If parts.Length <> 3 Then Return String.Empty
            If Not (ValidDate(parts(0), parts(1), parts(2), False) OrElse (Not inIsBirthDate AndAlso ValidDate(parts(0), parts(1), parts(2), True))) Then Return String.Empty
            Return New Date(CInt(parts(2)), CInt(parts(0)), CInt(parts(1))).ToShortDateString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

#End Region

    Private Sub btnOverride_Click(sender As Object, e As EventArgs) Handles btnOverride.Click
        Finish("OVERRIDE::")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Finish("CANCEL::")
    End Sub

End Class

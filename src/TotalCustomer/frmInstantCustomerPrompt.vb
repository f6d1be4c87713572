' Captures one burst of scanner keystrokes into a shared card string and then closes itself. A
' hidden text box holds focus, and each key press appends to ScanString and stamps _lastread. The
' first key starts a background loop that sets _EndOfScan once no key has arrived for
' ScanPromptTimeout milliseconds. It also starts a 200 ms UI timer that, on seeing that flag,
' copies the text to APP_Globals.g_cardstring and disposes the form. Cancel leaves the shared
' string empty instead.
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Windows
Imports System.Windows.Forms
Imports Intuit.RSG.Addons.Customer
Class frmInstantCustomerPrompt
    ''' <summary>
    ''' Written by the key handlers on the UI thread and read by the background loop, so the gap
    ''' since the last key marks the end of a scan.
    ''' </summary>
    Private _lastread As Date
    Private WithEvents _timer As New Timer
    Private WithEvents _FocusTimer As New Timer
    Private ScanString As StringBuilder
    ''' <summary>
    ''' Idle gap in milliseconds that ends a scan.
    ''' </summary>
    Private ScanPromptTimeout As Integer = 400
    Private _timerTask As Task

    Private _EndOfScan As Boolean = False
    Dim tokenSource As System.Threading.CancellationTokenSource
    ''' <summary>
    ''' Polls every 100 ms. With the 400 ms default and a last key at time t, the flag is set
    ''' between about t+400 and t+500 ms, and the 200 ms UI timer may close the form up to 200 ms
    ''' after that.
    ''' </summary>
    Private timerTaskAction As Action(Of Object) = Sub(obj)
                                                       While True
                                                           If DateTime.Now.Subtract(_lastread).TotalMilliseconds > ScanPromptTimeout Then
                                                               _EndOfScan = True
                                                               Return
                                                           End If
                                                           System.Threading.Thread.Sleep(100)
                                                       End While
                                                   End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The gradient starts below the header, so the header's height shifts where the
        ' gray-to-light-gray blend begins.
        Dim linearBrush As New LinearGradientBrush(New Point(0, lblHeader.Height), New Point(0, Me.Height), Color.Gray, Color.LightGray)
        e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Using borderPen As New Pen(Color.LightGray, 2)
            ' The 2-pixel pen is inset by one pixel on the left and trimmed on the right and
            ' bottom so the border stays inside the client area.
            e.Graphics.DrawRectangle(borderPen, New Rectangle(Me.ClientRectangle.Location.X + 1, Me.ClientRectangle.Location.Y, Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - 1))
        End Using
        linearBrush.Dispose()
        linearBrush = Nothing
    End Sub

    Private Sub frmInstantCustomerPrompt_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Cleared first so that closing without a completed scan leaves the shared string empty.
        APP_Globals.g_cardstring = String.Empty
        ScanString = New System.Text.StringBuilder()
        btnCancel.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iX"), 20, 20)

        If cfgGet(APP_Globals.configFileFullPath, "UseTimersToForceFocus") Then
            _FocusTimer = New Timer
            _FocusTimer.Interval = 300
            _FocusTimer.Enabled = True
            _FocusTimer.Start()
        End If

        ' A numeric config value replaces the 400 ms default.
        If IsNumeric(cfgGet(APP_Globals.configFileFullPath, "ScanPromptTimeout")) Then ScanPromptTimeout = CInt(cfgGet(APP_Globals.configFileFullPath, "ScanPromptTimeout"))
    End Sub

    Private Sub frmInstantCustomerPrompt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' At zero size the box is invisible but can still hold focus and receive the scanner's
        ' keystrokes.
        txtGetScan.Size = New Point(0, 0)
        txtGetScan.Focus()
    End Sub

#Region "Scanner Methods"

    ''' <summary>
    ''' This will make the textbox to always have focus so it records the keystrokes from the scanner.
    ''' </summary>
    Private Sub txtGetScan_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtGetScan.Leave
        txtGetScan.Focus()
    End Sub

    Private Sub txtGetScan_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtGetScan.KeyPress
        Try
            ScanString.Append(e.KeyChar)
            _lastread = DateTime.Now

            ' Once scanning starts, Cancel stays disabled, so a scan in progress can only end
            ' through the timeout.
            If btnCancel.Enabled Then btnCancel.Enabled = False

            ' Only the first key starts the loop and the UI timer. Later keys just push _lastread
            ' forward.
            If _timerTask Is Nothing Then
                lblDirections.Text = "Processing Card Data..."
                tokenSource = New System.Threading.CancellationTokenSource()
                _timerTask = Task.Factory.StartNew(timerTaskAction, tokenSource.Token)
                _timer.Interval = 200
                _timer.Enabled = True
                _timer.Start()
            End If

        Catch ex As Exception
            WriteLog("TotalCustomer.frmInstantCustomerPrompt.txtGetScan_KeyPress() " + ex.Message, POSLoggerSeverity.Error)
        End Try

    End Sub

    Private Sub txtGetScan_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtGetScan.KeyDown
        Try
            ' KeyDown fires for non-character keys as well. A Down arrow becomes a line break in
            ' the scan text, and every key refreshes _lastread.
            If e.KeyCode = Keys.Down Then
                ScanString.Append(vbCrLf)
            End If
            _lastread = DateTime.Now
        Catch ex As Exception
            WriteLog("TotalCustomer.frmInstantCustomerPrompt.txtGetScan_KeyDown() " + ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        Try
            If _EndOfScan Then
                ' Copied before disposing because ScanString belongs to this form.
                APP_Globals.g_cardstring = ScanString.ToString()
                Me.Dispose()
            End If

        Catch ex As Exception
            WriteLog("TotalCustomer.frmInstantCustomerPrompt._timer_Tick() " + ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

#End Region

#Region "Timer & Focus Events"

    Private Sub FocusTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _FocusTimer.Tick
        If Not Me.Focused Then
            Me.Focus()
        End If
    End Sub

#End Region

#Region "Button Events"

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Clears both the shared string and the buffer, so a cancelled prompt yields an empty card
        ' string.
        APP_Globals.g_cardstring = String.Empty
        ScanString.Clear()
        Me.Dispose()
    End Sub
#End Region

    Private Sub frmInstantCustomerPrompt_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Stopping the timers on disposal keeps their Tick handlers from running against a
        ' disposed form.
        If _timer IsNot Nothing Then
            _timer.Enabled = False
            _timer.Dispose()
            _timer = Nothing
        End If

        If _FocusTimer IsNot Nothing Then
            _FocusTimer.Enabled = False
            _FocusTimer.Dispose()
            _FocusTimer = Nothing
        End If
    End Sub

    Private Sub frmInstantCustomerPrompt_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.Focus()
    End Sub


End Class

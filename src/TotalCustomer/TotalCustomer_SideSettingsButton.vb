' Hooks the add-in into the point-of-sale host's side settings button. The constructor checks the
' config file, database and licence. If all pass, it records the POS window handle, and on a first
' run it starts a timer that opens the setup interview once. Execute opens a menu with three
' actions: preferences, or a date prompt followed by one of two reports. Shared state lives in
' APP_Globals: IsEnabled, LicenceIsValid, POS_hWnd and SetupInterview. The constructor sets these
' before the menu handlers and the timer use them.
Imports Intuit.RSG.AddonContracts

Imports System.ComponentModel.Composition

''' <summary>
''' Exported through MEF as an IAccessPoint, with metadata binding it to the side settings button
''' access point and no POS area.
''' </summary>
<Export(GetType(IAccessPoint))> _
<AccessPointMetadata(AccessPoint := POSAccessPoint.SideSettingsButton, Area := POSArea.None)> _
Public Class TotalCustomer_SideSettingsButton
    Implements IAccessPoint

#Region "External Imports"
    ''' <summary>
    ''' Filled in by MEF after the constructor has run, so it is still Nothing during construction;
    ''' the timer tick and the setup handler test it before use.
    ''' </summary>
    <Import()>
    Private _service As Host.IPOSService
#End Region

#Region "Windows"
    ''' <summary>
    ''' WithEvents lets the Handles clause on the tick handler attach to whatever instance is
    ''' assigned here; it stays Nothing unless the config marks a first run.
    ''' </summary>
    Private WithEvents initTIMER As System.Windows.Forms.Timer
#End Region

#Region "Variables"
    ''' <summary>
    ''' Assigned only when licensing is turned on; the expiry-date path leaves it Nothing.
    ''' </summary>
    Public LiceningClass As SharedLicense
    ''' <summary>
    ''' Needed to satisfy ICommand; nothing in this class raises it.
    ''' </summary>
    Public Event CanExecuteChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) Implements System.Windows.Input.ICommand.CanExecuteChanged
#End Region

#Region "Button Interaction"

    Protected Sub New()
        Dim frmSplash As frmSplashScreen = Nothing
        Try

            ' The splash is shown and DoEvents pumps messages so it paints before the blocking
            ' config, database and licence checks below.
            frmSplash = New frmSplashScreen
            frmSplash.Show()
            Application.DoEvents()

            ' A failed config check disables the add-in and skips the database, licence and
            ' first-run steps entirely.
            If APP_Config.ValidateAppConfig(APP_Globals.ConfigFilePath, APP_Globals.configFileName) Then
                APP_Globals.IsEnabled = True

                ' A database failure only warns; IsEnabled stays True and startup continues.
                If Not APP_Data.clsData.dbValidates(APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile"), "Total Customer") Then
                    MsgBox(String.Format("Northwind Total Customer is unable to connect to it's database. Please make sure you have access to {0}.", APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile")))
                End If

                'Start Licensing
                Try
                    If APP_Globals.UseLicensing Then
                        LiceningClass = New SharedLicense() : LiceningClass.AssertLicense()
                    Else
                        ' Strict comparison: with timedExpire one day ahead the licence is valid,
                        ' but on the expiry day itself LicenceIsValid is left as it was.
                        If APP_Globals.timedExpire > Now.Date Then
                            APP_Globals.LicenceIsValid = True
                        End If
                    End If
                Catch ex As Exception
                    ' Licence errors are logged and swallowed, so construction carries on with
                    ' whatever LicenceIsValid already held.
                    APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.New.AssertLicense() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
                End Try

                If APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled Then
                    ' Whatever window is in front during construction becomes the handle later
                    ' dialogs are centred on and blacked out over.
                    APP_Globals.POS_hWnd = Declares.User32_API.GetForegroundWindow()

                    ' CBool converts the stored string; a value that is not a boolean throws and
                    ' lands in the outer catch, leaving the splash to that handler.
                    If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "FirstRun")) Then
                        initTIMER = New System.Windows.Forms.Timer
                        ' Ticks every second until the handler finds a valid licence and a
                        ' composed _service, so the first-run interview waits for the MEF import.
                        initTIMER.Interval = 1000
                        initTIMER.Start()
                    End If

                End If
            Else
                MsgBox("Northwind Total Customer was not able to initialize the configuration file.  Total Customer has been disabled.  Please restart Point of Sale to attempt to initialize again." & vbCrLf & vbCrLf & "If the problem persists please contact Northwind Software at 1-800-555-0100 for support.", MsgBoxStyle.Critical, "CRITICAL ERROR: Northwind Total Customer failed to initialize")
                APP_Globals.IsEnabled = False
            End If

            frmSplash.Hide()

            frmSplash.Dispose()
        Catch ex As Exception
            ' Cleans up the splash only if it is still showing, since an exception may occur after
            ' it was already hidden.
            If (frmSplash IsNot Nothing AndAlso frmSplash.Visible) Then
                frmSplash.Hide()
                frmSplash.Dispose()
            End If
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.New() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Public Sub Execute(ByVal parameter As Object) Implements System.Windows.Input.ICommand.Execute
        Try
            Dim HasAccess As Boolean = False
            ' Read on every click, so a change in the user's rights shows on the next menu.
            HasAccess = _service.HasRight(Right.Maintenance)

            'Setup Context Menu Strip
            Dim contextMenu1 As New ContextMenuStrip()
            ' A new menu is built on each Execute and shown at the cursor; each item's click goes
            ' to one of the handlers below.
            contextMenu1.Items.Add("Program Prefrences", Nothing, AddressOf ShowSetupInterview)
            contextMenu1.Items.Add("Recorded Age Verifications", Nothing, AddressOf ShowRecordedScans)
            contextMenu1.Items.Add("Rejected Sales", Nothing, AddressOf ShowRejectedSales)

            ' Creates the font for the menu item
            Dim MenuFont As New Font("Microsoft Sans Serif", 13, FontStyle.Regular)
            For Each OneItem As ToolStripItem In contextMenu1.Items
                ' Matched by display text, so renaming the preferences item means changing this
                ' string too.
                If Not HasAccess AndAlso OneItem.Text = "Program Prefrences" Then
                    OneItem.Enabled = False
                End If
                OneItem.BackColor = Color.CornflowerBlue
                OneItem.ForeColor = Color.White
                OneItem.Font = MenuFont
            Next
            contextMenu1.Show(Cursor.Position)
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.Execute() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub ShowRejectedSales(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim frmDte As New frmDatePrompt
            ' Both dates default to today, so accepting the prompt unchanged reports a single day.
            frmDte.StartDte = Now.Date
            frmDte.EndDte = Now.Date

            Display.CenterByHWND(APP_Globals.POS_hWnd, frmDte, False, 0)
            frmDte.ShowDialog()
            Dim StartDte As DateTime = frmDte.StartDte
            Dim EndDte As DateTime = frmDte.EndDte
            frmDte.Dispose()

            ' The report is built only when the prompt returns a StartDte other than
            ' DateTime.MinValue.
            If StartDte <> DateTime.MinValue Then

                Dim VW As New DataDynamics.ActiveReports.Viewer.Viewer()
                Dim X As New rptRejectedSales(StartDte, EndDte)
                ' Run must finish before Document is handed to the viewer, which only displays the
                ' generated pages.
                X.Run()

                Dim F As New Form()
                VW.Document = X.Document
                VW.Dock = DockStyle.Fill
                F.Controls.Add(VW)
                F.Text = "Rejected Sales Report"
                F.Size = New Size(900, 700)
                F.ShowDialog()
                F.Dispose()
                ' The report is disposed only after the modal viewer form has closed, because the
                ' viewer shows its document until then.
                X.Dispose()
            End If

        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.ShowRejectedSales() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub ShowRecordedScans(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim frmDte As New frmDatePrompt
            frmDte.StartDte = Now.Date
            frmDte.EndDte = Now.Date

            Display.CenterByHWND(APP_Globals.POS_hWnd, frmDte, False, 0)
            frmDte.ShowDialog()
            Dim StartDte As DateTime = frmDte.StartDte
            Dim EndDte As DateTime = frmDte.EndDte
            frmDte.Dispose()

            ' Same date gate as the rejected sales report.
            If StartDte <> DateTime.MinValue Then
                Dim VW As New DataDynamics.ActiveReports.Viewer.Viewer()
                Dim X As New rptAgeVerifications(StartDte, EndDte)
                X.Run()

                Dim F As New Form()
                VW.Document = X.Document
                VW.Dock = DockStyle.Fill
                F.Controls.Add(VW)
                F.Text = "Age Verification Report"
                F.Size = New Size(900, 700)
                F.ShowDialog()
                F.Dispose()
                X.Dispose()
            End If
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.ShowRecordedScans() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub ShowSetupInterview(ByVal sender As Object, ByVal e As EventArgs)
        Dim BlackoutHwnd As IntPtr
        Try
            ' Refreshed here because the foreground window may have changed since construction.
            APP_Globals.POS_hWnd = Declares.User32_API.GetForegroundWindow()

            'Check that we have the POS service
            If _service IsNot Nothing Then

                'BlackOut
                BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "Total Customer App", "Set up Screen")

                'Form/s
                APP_Globals.SetupInterview = New frmSetupInterview
                ' Stored in the shared global rather than a local, replacing any earlier instance.
                Display.CenterByHWND(APP_Globals.POS_hWnd, APP_Globals.SetupInterview, False, 0)

                'Show form/s
                APP_Globals.SetupInterview.ShowDialog()

                'Dispose Blackout
                Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            End If
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.ShowSetupInterview() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            ' Also removes the overlay when showing the dialog fails, so the POS window is not
            ' left dimmed.
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
        End Try
    End Sub

    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
        ' Re-validates the config file on each call rather than reading the IsEnabled flag.
        Return APP_Config.ValidateAppConfig(APP_Globals.ConfigFilePath, APP_Globals.configFileName)
    End Function

    Public ReadOnly Property Caption() As String Implements IAccessPoint.Caption
        Get
            Return "Ability Total Customer"
        End Get
    End Property

    Protected Overrides Sub Finalize()
        Console.WriteLine("Button Destroyed")
        ' Only writes a console trace before normal finalization.
        MyBase.Finalize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only writes a console trace; no resources are released here.
        Console.WriteLine("Button Disposed")
    End Sub

#End Region

#Region "Windows Interaction"

    Private Sub initTIMER_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles initTIMER.Tick
        Dim BlackoutHwnd As IntPtr
        Try
            ' ShowDialog below keeps pumping messages, so the timer would keep firing; checking
            ' Enabled and clearing it first stops a second interview opening while the first is
            ' up.
            If initTIMER.Enabled AndAlso APP_Globals.LicenceIsValid AndAlso _service IsNot Nothing Then

                initTIMER.Enabled = False

                'Check that we have the POS service
                If _service IsNot Nothing Then

                    'BlackOut
                    BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")

                    'Form/s
                    APP_Globals.SetupInterview = New frmSetupInterview
                    Display.CenterByHWND(APP_Globals.POS_hWnd, APP_Globals.SetupInterview, False, 0)

                    'Show form/s
                    APP_Globals.SetupInterview.ShowDialog()

                    'Dispose Blackout
                    Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
                End If

                ' Runs only after the dialog closes, so the interview appears once per
                ' construction; if the licence or service check fails, the timer keeps ticking
                ' every second.
                initTIMER.Dispose()
                initTIMER = Nothing
            End If
        Catch ex As Exception
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            APP_Common.WriteLog(" --- QBPOSAddon.SideSettingsButton.initTIMER_Tick() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

#End Region

End Class

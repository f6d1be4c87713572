' Runs a multi-page setup wizard. Eight page forms are created once, hosted inside the panel
' pParent, and the visible page is whichever one was last brought to the front. Each page handler
' records its position in subIndex, writes a "disp" flag to the config file so its side button
' shows a visited icon, and resets the button check states. Back and Next read subIndex and the
' Enabled state of the optional module buttons to skip pages. Save moves the datafile if its path
' changed, asks five pages to save their own settings, then closes the form, while SaveState
' compares the config file with the page controls to decide whether Cancel must ask first.
Imports Ability.Display

Friend Class frmSetupInterview

    ''' <summary>
    ''' Set by every page handler to the page form it has just brought to the front.
    ''' </summary>
    Private subFocus As Form
    ''' <summary>
    ''' Current page position, set by the page handlers: 0 Welcome, 1 General Options, 2 Age
    ''' Verification, 3 Instant Customer, 4 Membership, 5 Licensing, 6 Purchasing Limits, 7
    ''' Complete. Back and Next branch on this value.
    ''' </summary>
    Private subIndex As Int32
    ''' <summary>
    ''' True only when the last SaveState call found a control value that differs from the config
    ''' file. Load resets it to False, and Cancel asks for confirmation only when it is True.
    ''' </summary>
    Private UnsavedChanges As Boolean

#Region "Initialization/Closing Routines"
    Public Sub New()
        InitializeComponent()
    End Sub

	''' <summary>
	''' Paints the background as a vertical gradient from gray to light gray, starting at the header
	''' label's height and ending at the form's height, then draws a two-pixel light gray border.
	''' </summary>
	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		Dim linearBrush As New Drawing2D.LinearGradientBrush(New Point(0, lblHeader.Height), New Point(0, Me.Height), Color.Gray, Color.LightGray)
		e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
		Using borderPen As New Pen(Color.LightGray, 2)
			' The rectangle is shifted one pixel right and made two pixels narrower and one pixel
			' shorter than the client area, which pulls the wide pen in from the right and bottom
			' edges.
			e.Graphics.DrawRectangle(borderPen, New Rectangle(Me.ClientRectangle.Location.X + 1, Me.ClientRectangle.Location.Y, Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - 1))
		End Using
		linearBrush.Dispose()
		linearBrush = Nothing
	End Sub

#Region "Version Functions "

    ''' <summary>
    ''' Gets the version of the current assembly.
    ''' </summary>
    ''' <returns>System.Version</returns>
    Public Function GetAssemblyVersion() As System.Version
        ' Both version functions fill the shared APP_Common.myAsmVersion on first use and read the
        ' cached value afterwards, so the assembly is queried at most once, whichever function
        ' runs first.
        If APP_Common.myAsmVersion Is Nothing Then
            'Get the version number of this assembly.
            APP_Common.myAsmVersion = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        End If
        Return APP_Common.myAsmVersion
    End Function

    ''' <summary>
    ''' Gets the version of the current assembly as a string.
    ''' </summary>
    ''' <returns>String</returns>
    Public Function GetAssemblyVersionString() As String
        If APP_Common.myAsmVersion Is Nothing Then
            'Get the version number of this assembly.
            APP_Common.myAsmVersion = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        End If
        Return String.Format("{0}.{1}.{2}.{3}", APP_Common.myAsmVersion.Major.ToString, APP_Common.myAsmVersion.Minor.ToString, APP_Common.myAsmVersion.Build, APP_Common.myAsmVersion.Revision.ToString)
    End Function

#End Region

	Private Sub frmSetupInterview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		Try
			lblVersion.Text = "Version " & GetAssemblyVersionString()

            ' Each icon is taken from the embedded PNG resources and scaled to 20 by 20 pixels by
            ' AddResizedImageToButton.
            btnBack.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iBack"), 20, 20)
            btnNext.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iNext"), 20, 20)
            btnSave.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iSave"), 20, 20)
            btnCancel.Image = AddResizedImageToButton(Ability.Resources.Extract.png("iX"), 20, 20)

			' PreInitButtons must run before any page handler. InitButtons only replaces an icon
			' when that page's flag is set, and otherwise it leaves this starting icon in place.
			PreInitButtons()
			' The pages must exist before btnWelcome_Click runs, because it brings
			' APP_Globals.Welcome to the front. Without them the handler fails and only logs the
			' exception.
			InitSubForms()
			btnWelcome_Click(sender, e)
			' This is reset after the first page is shown, so the form opens with no pending
			' changes.
			UnsavedChanges = False

			' On the first run the flag is cleared and the wizard stays on Welcome. On every later
			' run it jumps straight to General Options, which also marks that page as visited in
			' the config file.
			If cfgGet(configFileFullPath, "FirstRun") Then
				cfgSet(configFileFullPath, "FirstRun", False)
			Else
				btnGeneralOptions_Click(sender, e)
			End If

		Catch ex As Exception
			APP_Common.WriteLog("TotalCustomer.frmSetupInterview.frmSettings_Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
		End Try
	End Sub

#End Region
#Region "Page Navigation and UI"

	Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
		Try
			' Back walks the page order in reverse and skips optional pages whose side buttons are
			' disabled. Example: on Membership (4) with Instant Customer disabled and Age
			' Verification enabled, Back goes to Age Verification (2). There is no Case 0 because
			' the Welcome handler disables Back.
			Select Case subIndex
				Case 1
					btnWelcome_Click(sender, e)
				Case 2
					btnGeneralOptions_Click(sender, e)
				Case 3
                    If btnAgeVerificationOptions.Enabled Then btnAgeVerificationOptions_Click(sender, e) Else btnGeneralOptions_Click(sender, e)
                Case 4
                    If btnInstantCustomerOptions.Enabled Then btnInstantCustomerOptions_Click(sender, e) Else If btnAgeVerificationOptions.Enabled Then btnAgeVerificationOptions_Click(sender, e) Else btnGeneralOptions_Click(sender, e)
                Case 5
                    ' From Licensing with Membership, Instant Customer and Age Verification all
                    ' disabled, every test fails and Back lands on General Options.
                    If btnMembershipOptions.Enabled Then btnMembershipOptions_Click(sender, e) Else If btnInstantCustomerOptions.Enabled Then btnInstantCustomerOptions_Click(sender, e) Else If btnAgeVerificationOptions.Enabled Then btnAgeVerificationOptions_Click(sender, e) Else btnGeneralOptions_Click(sender, e)
                Case 6
                    ' Index 6 is Purchasing Limits, so Back goes to Licensing; index 7 is
                    ' Complete, so Back goes to Purchasing Limits, or Licensing when it is disabled.
                    btnLicensing_Click(sender, e)
                Case 7
                    If btnPurchasingLimits.Enabled Then btnPurchasingLimits_Click(sender, e) Else btnLicensing_Click(sender, e)
            End Select
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnBack_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

	Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
		Try
			' Next walks forward with the same skipping. Licensing is never skipped, so each chain
			' ends there when the remaining optional pages are disabled. Example: on General
			' Options (1) with Age Verification and Instant Customer disabled but Membership
			' enabled, Next goes to Membership (4). No Case 7 is needed because the Complete
			' handler disables Next.
			Select Case subIndex
				Case 0
					btnGeneralOptions_Click(sender, e)
				Case 1
                    If btnAgeVerificationOptions.Enabled Then btnAgeVerificationOptions_Click(sender, e) Else If btnInstantCustomerOptions.Enabled Then btnInstantCustomerOptions_Click(sender, e) Else If btnMembershipOptions.Enabled Then btnMembershipOptions_Click(sender, e) Else btnLicensing_Click(sender, e)
                Case 2
                    If btnInstantCustomerOptions.Enabled Then btnInstantCustomerOptions_Click(sender, e) Else If btnMembershipOptions.Enabled Then btnMembershipOptions_Click(sender, e) Else btnLicensing_Click(sender, e)
                Case 3
                    If btnMembershipOptions.Enabled Then btnMembershipOptions_Click(sender, e) Else btnLicensing_Click(sender, e)
                Case 4
					btnLicensing_Click(sender, e)
                Case 5
                    ' Index 5 is Licensing; Next goes to Purchasing Limits, or Complete when it is
                    ' disabled.
                    If btnPurchasingLimits.Enabled Then btnPurchasingLimits_Click(sender, e) Else btnComplete_Click(sender, e)
                Case 6
                    btnComplete_Click(sender, e)
            End Select
		Catch ex As Exception
			APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnNext_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
		End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' If the datafile path has changed, offer to move the existing datafile to the new location
            If Not cfgGet(configFileFullPath, "TCDatafile").Equals(GeneralOptions.txtDatafile.Text) AndAlso cfgGet(configFileFullPath, "TCDatafile").Length > 0 AndAlso My.Computer.FileSystem.FileExists(cfgGet(configFileFullPath, "TCDatafile")) Then
                ' On No, nothing is copied or deleted. The new path is still saved below by the
                ' General Options page.
                If MsgBox("You have selected to change the location of your datafile." & vbCrLf & vbCrLf & "Select 'Yes' to move the existing datafile to the new location or select 'No' to create a new datafile.", MsgBoxStyle.YesNo, "Change Datafile Location") = MsgBoxResult.Yes Then
                    ' Copy runs before delete, so an exception from the copy leaves the old file
                    ' in place. CopyFile without the overwrite flag throws if the target already
                    ' exists. The exception lands in the Catch, so no settings are saved, the
                    ' user is told and the form stays open.
                    My.Computer.FileSystem.CopyFile(cfgGet(configFileFullPath, "TCDatafile"), GeneralOptions.txtDatafile.Text)
                    My.Computer.FileSystem.DeleteFile(cfgGet(configFileFullPath, "TCDatafile"))
                End If
            End If

            ' Only these five pages are asked to save; Welcome, Licensing and Complete are not.
            ' The datafile move above finishes before any of them runs. If one of them throws, the
            ' calls before it have already run and the form stays open.
            GeneralOptions.SaveSettings()
            AgeVerificationOptions.SaveSettings()
            InstantCustomerOptions.SaveSettings()
            MembershipOptions.SaveSettings()
            PurchasingLimits.SaveSettings()

            ' Dispose closes the form once every save has returned without an exception.
            Me.Dispose()
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnSave_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            MsgBox("The settings were not saved. " & ex.Message, MsgBoxStyle.Exclamation, "Save Settings")
        End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' UnsavedChanges reflects only the last SaveState call, so changes made after that call
		' are not seen here.
		If UnsavedChanges Then
			If MsgBox("Are you sure you want to exit without saving your changes?", MsgBoxStyle.OkCancel, "Confirm Cancellation of Changes") = MsgBoxResult.Ok Then
				Me.Dispose()
			End If
		Else
			Me.Dispose()
		End If
    End Sub

    ''' <summary>
    ''' Welcome writes no visited flag because InitButtons always gives its button the visited icon.
    ''' Back is disabled because Welcome is the first page.
    ''' </summary>
    Private Sub btnWelcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWelcome.Click
        Try
            lblHeader.Text = "Contoso Total Customer©::  Welcome to Contoso Total Customer©"
            subFocus = APP_Globals.Welcome
            subIndex = 0
            APP_Globals.Welcome.BringToFront()

            InitButtons()
            btnWelcome.Checked = True
            btnBack.Enabled = False
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnWelcome_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnGeneralOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneralOptions.Click
        Try
            ' Every page handler below follows these steps. The flag is written before InitButtons
            ' so that this page's own icon switches to the visited one on the same click. The
            ' write goes to the config file at once, so it stays even if the wizard is later
            ' cancelled.
            cfgSet(configFileFullPath, "dispGeneralOptions", True)

            lblHeader.Text = "Contoso Total Customer©::  General Options"
            subFocus = APP_Globals.GeneralOptions
            subIndex = 1
            ' All pages fill pParent at the same location and size, so bringing one to the front
            ' covers the rest.
            APP_Globals.GeneralOptions.BringToFront()

            ' InitButtons clears every button's check first; the handler then checks only its own
            ' button and sets Back and Next for its position.
            InitButtons()
            btnGeneralOptions.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnGeneralOptions_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnAgeVerificationOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgeVerificationOptions.Click
        Try
            cfgSet(configFileFullPath, "dispAgeVerificationOptions", True)

            lblHeader.Text = "Contoso Total Customer©::  Age Verification Options"
            subFocus = APP_Globals.AgeVerificationOptions
            subIndex = 2
            APP_Globals.AgeVerificationOptions.BringToFront()

            InitButtons()
            btnAgeVerificationOptions.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnAgeVerificationOptions_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnInstantCustomerOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstantCustomerOptions.Click
        Try
            cfgSet(configFileFullPath, "dispInstantCustomerOptions", True)

            lblHeader.Text = "Contoso Total Customer©::  Instant Customer Options"
            subFocus = APP_Globals.InstantCustomerOptions
            subIndex = 3
            APP_Globals.InstantCustomerOptions.BringToFront()

            InitButtons()
            btnInstantCustomerOptions.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnInstantCustomerOptions_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnMembershipOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMembershipOptions.Click
        Try
            cfgSet(configFileFullPath, "dispMembershipOptions", True)

            lblHeader.Text = "Contoso Total Customer©::  Membership Options"
            subFocus = APP_Globals.MembershipOptions
            subIndex = 4
            APP_Globals.MembershipOptions.BringToFront()

            InitButtons()
            btnMembershipOptions.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnMembershipOptions_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnLicensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicensing.Click
        Try
            cfgSet(configFileFullPath, "dispLicensing", True)

            lblHeader.Text = "Contoso Total Customer©::  Licensing"
            subFocus = APP_Globals.Licensing
            subIndex = 5
            APP_Globals.Licensing.BringToFront()

            InitButtons()
            btnLicensing.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnLicensing_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnPurchasingLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchasingLimits.Click
        Try
            cfgSet(configFileFullPath, "dispPurchasingLimits", True)

            lblHeader.Text = "Contoso Total Customer©::  Purchasing Limits"
            subFocus = APP_Globals.PurchasingLimits
            subIndex = 6
            APP_Globals.PurchasingLimits.BringToFront()

            InitButtons()
            btnPurchasingLimits.Checked = True
            btnBack.Enabled = True
            btnNext.Enabled = True
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnPurchasingLimits_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub btnComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComplete.Click
        Try
            cfgSet(configFileFullPath, "dispComplete", True)

            lblHeader.Text = "Contoso Total Customer©::  Setup Interview is complete!"
            subFocus = APP_Globals.Complete
            subIndex = 7
            APP_Globals.Complete.BringToFront()

            InitButtons()
            btnComplete.Checked = True
            btnBack.Enabled = True
            ' Next is disabled because Complete is the last page; Back stays enabled so the user
            ' can return.
            btnNext.Enabled = False
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.btnComplete_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

#End Region
#Region "Support Box Subs"

    ''' <summary>
    ''' Shows a hand cursor and underlines the label while the mouse is over it. MouseLeave restores
    ''' the default cursor and the regular style.
    ''' </summary>
    Private Sub lblUrl_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUrl.MouseEnter
        Cursor = Cursors.Hand
        lblUrl.Font = New Drawing.Font(lblUrl.Font, Drawing.FontStyle.Underline)
    End Sub

    Private Sub lblUrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUrl.Click
        ' Opens the support page through the shell, which hands it to the default browser.
        System.Diagnostics.Process.Start("http://www.vendor.example/t-support.aspx")
    End Sub

    Private Sub lblUrl_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUrl.MouseLeave
        Cursor = Cursors.Default
        lblUrl.Font = New Drawing.Font(lblUrl.Font, Drawing.FontStyle.Regular)
    End Sub

    Private Sub lblEmail_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmail.MouseEnter
        Cursor = Cursors.Hand
        lblEmail.Font = New Drawing.Font(lblEmail.Font, Drawing.FontStyle.Underline)
    End Sub

    Private Sub lblEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmail.Click
        ' Opens the default mail client through the shell's mailto handling, addressed to support.
        System.Diagnostics.Process.Start("mailto://support@vendor.example")
    End Sub

    Private Sub lblEmail_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmail.MouseLeave
        Cursor = Cursors.Default
        lblEmail.Font = New Drawing.Font(lblEmail.Font, Drawing.FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Displays the support box when the user mouses over the Support heading
    ''' </summary>
    Private Sub ShowSupportBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseEnter
        Try
            ' DoEvents processes pending window messages before the panel's location is read.
            System.Windows.Forms.Application.DoEvents()
            ' The support panel has two fixed positions. It moves up to Y 460 only from Y 590, and
            ' a panel at any other Y is left where it is.
            If pSupport.Location.Y = 590 Then
                pSupport.Location = New Point(0, 460)
            End If
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.ShowSupportBox() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the support box when the user moves out of the form
    ''' </summary>
    Friend Sub HideSupportBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, ToolStrip1.MouseEnter, pParent.MouseEnter, lblHeader.MouseEnter
        Try
            System.Windows.Forms.Application.DoEvents()
            ' This runs when the mouse enters the form, the toolbar, the page panel or the header.
            ' The panel drops back to Y 590 only when it is at 460 and the MousePosition point is
            ' not inside its client rectangle.
            If pSupport.Location.Y = 460 Then
                If Not (pSupport.ClientRectangle.Contains(MousePosition)) Then
                    pSupport.Location = New Point(0, 590)
                End If
            End If
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.HideSupportBox() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

#End Region
#Region "Instance Control Functions"
    ''' <summary>
    ''' Pages are created from last to first. Welcome is created last and brought to the front
    ''' explicitly, so it is the page visible at start. Each form is stored in APP_Globals, where
    ''' the page handlers, Save and SaveState reach it.
    ''' </summary>
    Private Sub InitSubForms()
        Try
            ' Add the SubForms
            APP_Globals.Complete = New frmComplete
            PrepareInteriorForm(APP_Globals.Complete)
            ' Show is needed for a non-top-level child form to become visible inside the panel.
            APP_Globals.Complete.Show()

            APP_Globals.PurchasingLimits = New frmPurchasingLimits
            PrepareInteriorForm(APP_Globals.PurchasingLimits)
            APP_Globals.PurchasingLimits.Show()

            APP_Globals.Licensing = New frmLicensing
            PrepareInteriorForm(APP_Globals.Licensing)
            APP_Globals.Licensing.Show()

            APP_Globals.MembershipOptions = New frmMembershipOptions
            PrepareInteriorForm(APP_Globals.MembershipOptions)
            APP_Globals.MembershipOptions.Show()

            APP_Globals.InstantCustomerOptions = New frmInstantCustomerOptions
            PrepareInteriorForm(APP_Globals.InstantCustomerOptions)
            APP_Globals.InstantCustomerOptions.Show()

            APP_Globals.AgeVerificationOptions = New frmAgeVerificationOptions
            PrepareInteriorForm(APP_Globals.AgeVerificationOptions)
            APP_Globals.AgeVerificationOptions.Show()

            APP_Globals.GeneralOptions = New frmGeneralOptions
            PrepareInteriorForm(APP_Globals.GeneralOptions)
            APP_Globals.GeneralOptions.Show()

            APP_Globals.Welcome = New frmWelcome
            PrepareInteriorForm(APP_Globals.Welcome)
            APP_Globals.Welcome.Show()
            APP_Globals.Welcome.BringToFront()
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.InitSubForms() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub PrepareInteriorForm(ByRef frm As Form)
        Try
            ' A form must stop being top-level before it can be added to another control's
            ' Controls collection, or Windows Forms throws. The form is then sized to fill pParent
            ' from its top-left corner. Any exception is only logged, and the form is then left
            ' out of the panel.
            frm.TopLevel = False
            frm.Location = New Point(0, 0)
            frm.Height = pParent.Height
            frm.Width = pParent.Width
            pParent.Controls.Add(frm)
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.PrepareInteriorForm() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Gives every page button except Welcome the starting icon; InitButtons later swaps in the
    ''' visited icon one page at a time.
    ''' </summary>
    Private Sub PreInitButtons()
        Try
            btnGeneralOptions.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnAgeVerificationOptions.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnInstantCustomerOptions.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnMembershipOptions.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnLicensing.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnPurchasingLimits.Image = Ability.Resources.Extract.png("QB_Check_O")
            btnComplete.Image = Ability.Resources.Extract.png("QB_Check_O")
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.PreInitButtons() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub InitButtons()
        Try
            ' Welcome's visited icon is set without a flag check. Each other button switches to
            ' the visited icon once its config flag is true, and otherwise keeps the icon it
            ' already had. Every Checked state is cleared so that only the caller's button ends up
            ' checked.
            btnWelcome.Image = Ability.Resources.Extract.png("QB_Check_X")
            btnWelcome.Checked = False
            If cfgGet(configFileFullPath, "dispGeneralOptions") Then
                btnGeneralOptions.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnGeneralOptions.Checked = False
            If cfgGet(configFileFullPath, "dispAgeVerificationOptions") Then
                btnAgeVerificationOptions.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnAgeVerificationOptions.Checked = False
            If cfgGet(configFileFullPath, "dispInstantCustomerOptions") Then
                btnInstantCustomerOptions.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnInstantCustomerOptions.Checked = False
            If cfgGet(configFileFullPath, "dispMembershipOptions") Then
                btnMembershipOptions.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnMembershipOptions.Checked = False
            If cfgGet(configFileFullPath, "dispLicensing") Then
                btnLicensing.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnLicensing.Checked = False
            If cfgGet(configFileFullPath, "dispPurchasingLimits") Then
                btnPurchasingLimits.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnPurchasingLimits.Checked = False
            If cfgGet(configFileFullPath, "dispComplete") Then
                btnComplete.Image = Ability.Resources.Extract.png("QB_Check_X")
            End If
            btnComplete.Checked = False
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.InitButtons() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Back and Next read these Enabled values to skip pages. General Options, Licensing and
    ''' Complete are not touched by this method, so they stay reachable.
    ''' </summary>
    Friend Sub SetModuleEnabledStates(ByVal inAgeVerificationEnabled As Boolean, ByVal inInstantCustomerEnabled As Boolean, ByVal inMembershipEnabled As Boolean, ByVal inPurchasingLimitsEnabled As Boolean)
        btnAgeVerificationOptions.Enabled = inAgeVerificationEnabled
        btnInstantCustomerOptions.Enabled = inInstantCustomerEnabled
        btnMembershipOptions.Enabled = inMembershipEnabled
        btnPurchasingLimits.Enabled = inPurchasingLimitsEnabled
    End Sub

    Friend Sub SaveState()
        Try
            ' This starts False and becomes True at the first differing value, then Exit Sub skips
            ' the remaining checks; if nothing differs it stays False. A page whose global form is
            ' Nothing is not checked. An exception is logged and leaves whatever value was already
            ' set.
            UnsavedChanges = False
            If APP_Globals.GeneralOptions IsNot Nothing Then
                ' CBool turns the stored config value into a Boolean so it can be compared with
                ' the check box state. A stored value that CBool cannot convert throws and ends in
                ' the Catch.
                If Not CBool(cfgGet(configFileFullPath, "EnableAgeVerification")).Equals(GeneralOptions.ckEnableAgeVerification.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not CBool(cfgGet(configFileFullPath, "EnableInstantCustomer")).Equals(GeneralOptions.ckEnableInstantCustomer.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                ' Example: stored EnableMembership is "True" and the box is unchecked. CBool gives
                ' True, which does not equal False, so UnsavedChanges becomes True and the checks
                ' after this one are skipped.
                If Not CBool(cfgGet(configFileFullPath, "EnableMembership")).Equals(GeneralOptions.ckEnableMembership.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not CBool(cfgGet(configFileFullPath, "EnablePurchasingLimits")).Equals(GeneralOptions.ckEnablePurchasingLimits.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not CBool(cfgGet(configFileFullPath, "EnableAutoZip")).Equals(APP_Globals.GeneralOptions.ckEnableAutoZip.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                ' Concatenating with String.Empty turns a Nothing text into "" before it is
                ' compared with the stored path.
                If Not cfgGet(configFileFullPath, "TCDatafile").Equals(String.Concat(String.Empty, GeneralOptions.txtDatafile.Text)) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not cfgGet(configFileFullPath, "ExpiredCard").Equals(String.Empty & GeneralOptions.cbExpiredCard.SelectedItem) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
            End If
            ' txtString holds a different config key depending on the selected radio button:
            ' AgeItemString for By Item, AgeDeptString for By Dept, and GlobalAge for All Items.
            ' A list with no selection compares as "".
            If APP_Globals.AgeVerificationOptions IsNot Nothing Then
                ' Only the fields that belong to the selected option are compared, and the stored
                ' designation must match that option's text exactly, such as "By Item".
                If AgeVerificationOptions.rbByItem.Checked Then
                    If Not cfgGet(configFileFullPath, "AgeRestrictionDesignation").Equals("By Item") OrElse Not String.Concat(String.Empty, AgeVerificationOptions.cbField.SelectedItem).Equals(cfgGet(configFileFullPath, "AgeItemField")) OrElse Not String.Concat(String.Empty, AgeVerificationOptions.cbComparator.SelectedItem).Equals(cfgGet(configFileFullPath, "AgeItemComparator")) OrElse Not AgeVerificationOptions.txtString.Text.Equals(cfgGet(configFileFullPath, "AgeItemString")) Then
                        UnsavedChanges = True
                        Exit Sub
                    End If
                ElseIf AgeVerificationOptions.rbByDept.Checked Then
                    ' By Dept compares the comparator and the text but has no field list to check.
                    If Not cfgGet(configFileFullPath, "AgeRestrictionDesignation").Equals("By Dept") OrElse Not String.Concat(String.Empty, AgeVerificationOptions.cbComparator.SelectedItem).Equals(cfgGet(configFileFullPath, "AgeDeptComparator")) OrElse Not AgeVerificationOptions.txtString.Text.Equals(cfgGet(configFileFullPath, "AgeDeptString")) Then
                        UnsavedChanges = True
                        Exit Sub
                    End If
                Else
                    If Not cfgGet(configFileFullPath, "AgeRestrictionDesignation").Equals("All Items") OrElse Not AgeVerificationOptions.txtString.Text.Equals(cfgGet(configFileFullPath, "GlobalAge")) Then
                        UnsavedChanges = True
                        Exit Sub
                    End If
                End If
                ' The two manual-entry check boxes are compared whichever option is selected.
                If Not CBool(cfgGet(configFileFullPath, "ManualAgeRequiresExpiration")).Equals(AgeVerificationOptions.cbManualRequiresExpiration.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not CBool(cfgGet(configFileFullPath, "ManualAgeRequiresIDNo")).Equals(AgeVerificationOptions.cbManualRequiresIDNumber.Checked) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
            End If
            If APP_Globals.InstantCustomerOptions IsNot Nothing Then
                If Not cfgGet(configFileFullPath, "DefaultSearchList").Equals(CStr(InstantCustomerOptions.cbSearchList.SelectedItem)) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                ' Convert.ToInt32 rounds the control's Decimal value to a whole number, with
                ' halves going to the even number, so 2.5 becomes 2 and 3.5 becomes 4. The result
                ' is compared with the stored value after CInt, and a non-numeric stored value
                ' throws into the Catch.
                If Not CInt(cfgGet(configFileFullPath, "SearchDepth")).Equals(Convert.ToInt32(InstantCustomerOptions.nSearchDepth.Value)) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                If Not cfgGet(configFileFullPath, "PersonalData").Equals(CStr(InstantCustomerOptions.cbPersonalData.SelectedItem)) Then
                    UnsavedChanges = True
                    Exit Sub
                End If
            End If
            If APP_Globals.MembershipOptions IsNot Nothing Then
                ' VB's <> on strings treats Nothing and "" as equal, so an empty box matches an
                ' empty stored value.
                If MembershipOptions.txtMembershipExpDateFieldName.Text <> cfgGet(configFileFullPath, "MembershipExpDateFieldName") Then
                    UnsavedChanges = True
                    Exit Sub
                End If
                ' The last check needs no Exit Sub because nothing follows it.
                If Not MembershipOptions.optWarnOnly.Checked = cfgGet(configFileFullPath, "MembershipWarnOnly") Then
                    UnsavedChanges = True
                End If
            End If
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmSetupInterview.SaveState() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

#End Region
End Class

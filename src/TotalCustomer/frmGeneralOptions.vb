''' <summary>
''' Settings page for the Total Customer options: five feature check boxes, the data file path and
''' the expired-card choice. On load, each feature check box is switched on only when its matching
''' APP_Globals flag allows it. The saved values are then read from the config file, and the state
''' of four modules is passed to APP_Globals.SetupInterview. Any later check box or combo change
''' forces unavailable features off, passes the states on again and calls SetupInterview.SaveState.
''' SaveSettings writes the same keys back that LoadSettings reads, so the two must stay in step key
''' by key.
''' </summary>
Friend Class frmGeneralOptions

    Private Sub frmGeneralOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Every info icon on the page uses the same embedded image.
            pbAgeVerificationGeneralInfo.Image = Ability.Resources.Extract.png("QB_Check_I")
            pbInstantCustomerGeneralInfo.Image = Ability.Resources.Extract.png("QB_Check_I")
            pbMembershipGeneralInfo.Image = Ability.Resources.Extract.png("QB_Check_I")
            pbAutoZipGeneralInfo.Image = Ability.Resources.Extract.png("QB_Check_I")
            pbDatafileInfo.Image = Ability.Resources.Extract.png("QB_Check_I")
            pbPurchasingLimitsGeneralInfo.Image = Ability.Resources.Extract.png("QB_Check_I")

            ' Both button icons are scaled to 20 by 20 pixels so they fit the buttons.
            btnDatafileBrowse.Image = Display.AddResizedImageToButton(Ability.Resources.Extract.png("iBrowse"), 20, 20)
            btnDataBackupSettings.Image = Display.AddResizedImageToButton(Ability.Resources.Extract.png("iDataSettings"), 20, 20)

            ' Each of the five feature blocks follows one pattern: when the global flag is off,
            ' the label gets a suffix, the box is disabled and its info icon is hidden.
            ' DataChanged also keeps the box unchecked in that case.
            If APP_Globals.useAgeVerification = True Then
                ckEnableAgeVerification.Text = "Age Verification"
                ckEnableAgeVerification.Enabled = True
                pbAgeVerificationGeneralInfo.Visible = True
            Else
                ckEnableAgeVerification.Text = "Age Verification (not yet available)"
                ckEnableAgeVerification.Enabled = False
                pbAgeVerificationGeneralInfo.Visible = False
            End If

            If APP_Globals.useInstantCustomer = True Then
                ckEnableInstantCustomer.Text = "Instant Customer"
                ckEnableInstantCustomer.Enabled = True
                pbInstantCustomerGeneralInfo.Visible = True
            Else
                ckEnableInstantCustomer.Text = "Instant Customer (not yet available)"
                ckEnableInstantCustomer.Enabled = False
                pbInstantCustomerGeneralInfo.Visible = False
            End If

            If APP_Globals.useMembership = True Then
                ckEnableMembership.Text = "Membership"
                ckEnableMembership.Enabled = True
                pbMembershipGeneralInfo.Visible = True
            Else
                ckEnableMembership.Text = "Membership (not yet available)"
                ckEnableMembership.Enabled = False
                pbMembershipGeneralInfo.Visible = False
            End If

            If APP_Globals.usePurchasingLimits = True Then
                ckEnablePurchasingLimits.Text = "Purchasing Limits"
                ckEnablePurchasingLimits.Enabled = True
                pbPurchasingLimitsGeneralInfo.Visible = True
            Else
                ckEnablePurchasingLimits.Text = "Purchasing Limits (not yet available)"
                ckEnablePurchasingLimits.Enabled = False
                pbPurchasingLimitsGeneralInfo.Visible = False
            End If

            If APP_Globals.useAutoZip = True Then
                ckEnableAutoZip.Text = "Auto-Zip"
                ckEnableAutoZip.Enabled = True
                pbAutoZipGeneralInfo.Visible = True
            Else
                ckEnableAutoZip.Text = "Auto-Zip (not yet available)"
                ckEnableAutoZip.Enabled = False
                pbAutoZipGeneralInfo.Visible = False
            End If

            ' This runs after the feature gating. Setting Checked here raises CheckedChanged, so
            ' DataChanged can run during load. For example, a saved "True" for Membership while
            ' useMembership is False is cleared at once, and SaveState is called.
            LoadSettings()

            ' Only four flags are passed; Auto-Zip is stored in the config file but never passed
            ' to SetModuleEnabledStates. Calling this after LoadSettings makes SetupInterview
            ' reflect the loaded values.
            APP_Globals.SetupInterview.SetModuleEnabledStates(ckEnableAgeVerification.Checked, ckEnableInstantCustomer.Checked, ckEnableMembership.Checked, ckEnablePurchasingLimits.Checked)
        Catch ex As System.Exception
            APP_Common.WriteLog("TotalCustomer.frmGeneralOptions.Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Moving the pointer onto the form hides the SetupInterview support box. Errors here are
    ''' ignored.
    ''' </summary>
    Private Sub Me_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Try
            APP_Globals.SetupInterview.HideSupportBox(sender, e)
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every option control. Clearing an unavailable box inside it raises
    ''' CheckedChanged once more for that box. The nested call finds the box already False, changes
    ''' nothing, and so the recursion stops after one level.
    ''' </summary>
    Private Sub DataChanged(sender As Object, e As EventArgs) Handles ckEnableAgeVerification.CheckedChanged, ckEnableInstantCustomer.CheckedChanged, ckEnableMembership.CheckedChanged, ckEnablePurchasingLimits.CheckedChanged, ckEnableAutoZip.CheckedChanged, cbExpiredCard.SelectedIndexChanged
        Try
            If APP_Globals.useAgeVerification = False Then ckEnableAgeVerification.Checked = False
            If APP_Globals.useInstantCustomer = False Then ckEnableInstantCustomer.Checked = False
            If APP_Globals.useMembership = False Then ckEnableMembership.Checked = False
            If APP_Globals.usePurchasingLimits = False Then ckEnablePurchasingLimits.Checked = False
            If APP_Globals.useAutoZip = False Then ckEnableAutoZip.Checked = False

            APP_Globals.SetupInterview.SetModuleEnabledStates(ckEnableAgeVerification.Checked, ckEnableInstantCustomer.Checked, ckEnableMembership.Checked, ckEnablePurchasingLimits.Checked)
            APP_Globals.SetupInterview.SaveState()
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub btnDatafileBrowse_Click(sender As Object, e As EventArgs) Handles btnDatafileBrowse.Click
        ' This is declared outside the Try so the Catch block can still remove the blackout.
        Dim BlackoutHwnd As IntPtr
        Try
            ' The POS window is dimmed while the folder dialog is open and restored on both exit
            ' paths below.
            BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")

            ' txtDatafile holds the full file path, so the dialog opens in its parent folder when
            ' there is one and that folder exists.
            If txtDatafile.Text <> String.Empty AndAlso My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtDatafile.Text)) Then
                fbd.SelectedPath = My.Computer.FileSystem.GetParentPath(txtDatafile.Text)
            Else
                ' This fallback is used when the field is empty or the stored folder no longer
                ' exists.
                fbd.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)
            End If

            ' The dialog returns a folder, so the data file name is appended. For example, "D:\"
            ' becomes "D:\" plus the name, and "D:\Data" becomes "D:\Data\" plus the name.
            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtDatafile.Text = fbd.SelectedPath
                If txtDatafile.Text.EndsWith("\") Then
                    txtDatafile.Text &= APP_Globals.DataFileName
                Else
                    txtDatafile.Text &= "\" & APP_Globals.DataFileName
                End If

                ' State is saved only on OK. Cancelling leaves both the text box and the saved
                ' state as they were.
                APP_Globals.SetupInterview.SaveState()
            End If

            ' The blackout is removed before focus goes back to SetupInterview. The Catch block
            ' repeats both steps so an error does not leave the POS window dimmed.
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            APP_Globals.SetupInterview.Select()
        Catch ex As System.Exception
            APP_Common.WriteLog("TotalCustomer.frmGeneralOptions.btnDatafileBrowse_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            APP_Globals.SetupInterview.Select()
        End Try
    End Sub

    Private Sub btnDataBackupSettings_Click(sender As Object, e As EventArgs) Handles btnDataBackupSettings.Click
        Dim BlackoutHwnd As IntPtr
        Try
            ' The same blackout, message and restore sequence as the browse button is used, though
            ' this button only shows a notice.
            BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")
            MsgBox("Not yet available", vbOKOnly + vbApplicationModal, "Total Customer")
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            APP_Globals.SetupInterview.Select()
        Catch ex As System.Exception
            APP_Common.WriteLog("TotalCustomer.frmGeneralOptions.btnDataBackupSettings_Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            APP_Globals.SetupInterview.Select()
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' Each flag is compared with the "True" that SaveSettings writes, so a blank or unknown
            ' value reads as unchecked and the settings after it still load.
            ckEnableAgeVerification.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAgeVerification") = "True")
            ckEnableInstantCustomer.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") = "True")
            ckEnableMembership.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True")
            ckEnablePurchasingLimits.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnablePurchasingLimits") = "True")
            ckEnableAutoZip.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAutoZip") = "True")
            ' The path is loaded as raw text, with none of the folder checks the browse button
            ' applies.
            txtDatafile.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile")
            ' The stored text is matched against the combo's items; this value is saved again by
            ' SaveSettings.
            cbExpiredCard.SelectedItem = APP_Config.cfgGet(APP_Globals.configFileFullPath, "ExpiredCard")

        Catch ex As System.Exception
            APP_Common.WriteLog("TotalCustomer.frmGeneralOptions.LoadSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' This is Friend so code outside the form can persist the page. Each Checked value goes to
    ''' cfgSet as a Boolean, and LoadSettings relies on it reading back as the text "True".
    ''' </summary>
    Friend Sub SaveSettings()
        Try
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableAgeVerification", ckEnableAgeVerification.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableInstantCustomer", ckEnableInstantCustomer.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableMembership", ckEnableMembership.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnablePurchasingLimits", ckEnablePurchasingLimits.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableAutoZip", ckEnableAutoZip.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "TCDatafile", txtDatafile.Text)
            ' SelectedItem is Nothing when no expired-card option is chosen, and it is passed to
            ' cfgSet as it stands.
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "ExpiredCard", cbExpiredCard.SelectedItem)
        Catch ex As System.Exception
            APP_Common.WriteLog("TotalCustomer.frmGeneralOptions.SaveSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A scanner debug form is opened modally and disposed once it closes. Any error is ignored.
    ''' </summary>
    Private Sub btnNow_Click(sender As Object, e As EventArgs) Handles btnNow.Click
        Try
            Dim frm As New frmScannerDebug
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As System.Exception

        End Try
    End Sub
End Class

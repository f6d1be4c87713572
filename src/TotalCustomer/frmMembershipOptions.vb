''' <summary>
''' Presents membership and customer-ID options as form controls and keeps them in step with keys in
''' the file at APP_Globals.configFileFullPath. On load, every key is read into its control.
''' SaveSettings writes the same keys back from the controls, and other code must call it. Editing
''' the expiry-date field name or switching between the enforce and warn options calls
''' APP_Globals.SetupInterview.SaveState. Three radio options map onto two stored flags, and the
''' dialog timeout is shown in seconds but stored in milliseconds. Errors during load or save are
''' logged with the method name and never reach the caller.
''' </summary>
Class frmMembershipOptions

    ''' <summary>
    ''' LoadSettings logs its own errors, so this handler only logs a failure raised outside that
    ''' method.
    ''' </summary>
    Private Sub frmMembershipOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadSettings()
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmMembershipOptions.Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from hiding the support box is swallowed, so pointer movement over the form
    ''' never raises an error.
    ''' </summary>
    Private Sub Me_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Try
            APP_Globals.SetupInterview.HideSupportBox(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only these three controls are wired here, so changes to other controls do not call SaveState
    ''' until another of these three fires.
    ''' </summary>
    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMembershipExpDateFieldName.TextChanged, optEnforceDate.CheckedChanged, optWarnOnly.CheckedChanged
        Try
            APP_Globals.SetupInterview.SaveState()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadSettings()
        ' One Try covers every key, so no read here may throw: flags are compared with the "True"
        ' that SaveSettings writes, and a blank or unknown flag reads as False.
        Try
            txtMembershipExpDateFieldName.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName")
            ' MembershipBlockItemAdds is consulted only when MembershipWarnOnly is "True",
            ' matching the pairs SaveSettings writes. For example, "True" and "True" selects block
            ' item adds, "True" and "False" selects warn only, and any other MembershipWarnOnly
            ' value selects enforce date.
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipWarnOnly") = "True" Then
                If APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds") = "True" Then
                    optBlockItemAdds.Checked = True
                Else
                    optWarnOnly.Checked = True
                End If
            Else
                optEnforceDate.Checked = True
            End If
            chkValidateCustomerID.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "PromptReplaceInvalidCustomerID") = "True")
            txtValidCustomerIDMinLength.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "ValidCustomerIDMinLength")
            txtValidCustomerIDMaxLength.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "ValidCustomerIDMaxLength")
            chkOnlyAllowMembersRewards.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "OnlyAllowMembersRewards") = "True")
            chkPromptForRenewal.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "PromptForRenewal") = "True")
            txtNewMemberItemName.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "NewMemberItemName")
            txtRenewalItemName.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "RenewalItemName")
            chkEnableCustomerFacingDisplayFeatures.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableCustomerDisplayIntegration") = "True")
            txtNewMemberPrompt.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "NewMemberPrompt")
            txtRenewalMemberPrompt.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "RenewalMemberPrompt")
            ' DialogTimeout is stored in milliseconds and shown in seconds, so 15000 becomes 15. A
            ' value outside the control's range is shown at the nearest end of it.
            nudDialogTimeout.Value = Math.Min(Math.Max(Val(APP_Config.cfgGet(APP_Globals.configFileFullPath, "DialogTimeout")) / 1000, nudDialogTimeout.Minimum), nudDialogTimeout.Maximum)
            chkEnableMembersPriceLevel.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembersPriceLevel") = "True")
            txtMembershipPriceLevelName.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipPriceLevelName")
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmMembershipOptions.LoadSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each key is written in turn inside one Try. If a write throws, the keys after it are not
    ''' written, while the earlier ones are already saved.
    ''' </summary>
    Friend Sub SaveSettings()
        Try
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName", txtMembershipExpDateFieldName.Text)
            ' Each of the three radio options is stored as a pair of flags, the inverse of the
            ' mapping in LoadSettings. When no option is checked, the Else branch stores the same
            ' pair as enforce date.
            If optWarnOnly.Checked Then
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipWarnOnly", CStr(True))
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds", CStr(False))
            ElseIf optBlockItemAdds.Checked Then
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipWarnOnly", CStr(True))
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds", CStr(True))
            Else
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipWarnOnly", CStr(False))
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds", CStr(False))
            End If
            ' CStr of a Boolean gives "True" or "False", so these values compare correctly with
            ' the "True" checks in LoadSettings.
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PromptReplaceInvalidCustomerID", CStr(chkValidateCustomerID.Checked))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "ValidCustomerIDMinLength", txtValidCustomerIDMinLength.Text)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "ValidCustomerIDMaxLength", txtValidCustomerIDMaxLength.Text)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "OnlyAllowMembersRewards", CStr(chkOnlyAllowMembersRewards.Checked))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PromptForRenewal", CStr(chkPromptForRenewal.Checked))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "NewMemberItemName", txtNewMemberItemName.Text)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "RenewalItemName", txtRenewalItemName.Text)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableCustomerDisplayIntegration", CStr(chkEnableCustomerFacingDisplayFeatures.Checked))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "NewMemberPrompt", txtNewMemberPrompt.Text)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "RenewalMemberPrompt", txtRenewalMemberPrompt.Text)
            ' Convert.ToInt32 rounds the decimal seconds value to a whole number before it is
            ' scaled to milliseconds, so only whole seconds are stored. For example, 15 is stored
            ' as "15000".
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "DialogTimeout", CStr(Convert.ToInt32(nudDialogTimeout.Value) * 1000))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableMembersPriceLevel", CStr(chkEnableMembersPriceLevel.Checked))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "MembershipPriceLevelName", txtMembershipPriceLevelName.Text)
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmMembershipOptions.SaveSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try

    End Sub

End Class

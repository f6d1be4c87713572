''' <summary>
''' Options form that copies the Instant Customer settings from the config file into its controls
''' when it loads, and writes them back through SaveSettings, which the caller must invoke to
''' persist edits. Changing the search depth or either list reports to SetupInterview through
''' SaveState. The restore button rewrites the two hide-message flags at once, without waiting for
''' SaveSettings. Load and save errors are logged, while the other handlers discard theirs.
''' </summary>
Friend Class frmInstantCustomerOptions

    Private Sub frmInstantCustomerOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The icons share one Try with LoadSettings, so an image failure is logged and the
            ' settings are not loaded.
            btnRestoreMessages.Image = Display.AddResizedImageToButton(Ability.Resources.Extract.png("iMessages"), 20, 20)
            pbSearchDepthInfo.Image = Ability.Resources.Extract.png("QB_Check_I")

            LoadSettings()

        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmInstantCustomerOptions.Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub
    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Try
            ' Any exception from hiding the support box is discarded, so moving the mouse over the
            ' form never raises an error.
            APP_Globals.SetupInterview.HideSupportBox(sender, e)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DataChanged(sender As Object, e As EventArgs) _
        Handles nSearchDepth.ValueChanged, cbSearchList.SelectedIndexChanged, cbPersonalData.SelectedIndexChanged
        Try
            ' Only the three controls listed in Handles reach SaveState; toggling the checkboxes
            ' does not call it.
            APP_Globals.SetupInterview.SaveState()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnRestoreMessages_Click(sender As Object, e As EventArgs) _
        Handles btnRestoreMessages.Click
        Try
            ' The button is disabled before the writes, so it cannot be clicked again while this
            ' form stays open.
            btnRestoreMessages.Enabled = False
            ' CStr(False) writes "False", which LoadSettings reads back as not "True".
            cfgSet(configFileFullPath, "HideCustomerEditMessage", CStr(False))
            cfgSet(configFileFullPath, "HideVendorEditMessage", CStr(False))
            MsgBox("All Instant Customer messages have been restored and will begin to display again.", _
                   MsgBoxStyle.OkOnly, "Messages Restored")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            cbSearchList.SelectedItem = cfgGet(configFileFullPath, "DefaultSearchList")

            ' Range is 0 to 10, so an out-of-range or non-numeric stored value is shown at the
            ' nearest end of it, and the settings below still load.
            nSearchDepth.Value = Math.Min(Math.Max(Val(cfgGet(configFileFullPath, "SearchDepth")), nSearchDepth.Minimum), nSearchDepth.Maximum)


            cbPersonalData.SelectedItem = cfgGet(configFileFullPath, "PersonalData")

            ' Only the exact text "True" checks the box, so a stored "true" or a blank value
            ' leaves it unchecked.
            chkAppendMiddleNameToFirst.Checked = (cfgGet(configFileFullPath, "AppendMiddleNameToFirst") = "True")
            chkSearchForDriversLicNumber.Checked = (cfgGet(configFileFullPath, "SearchForDriversLicNumber") = "True")

            ' The restore group is enabled only while at least one message is hidden, because
            ' otherwise there is nothing to restore.
            If cfgGet(configFileFullPath, "HideCustomerEditMessage") = "True" OrElse _
                cfgGet(configFileFullPath, "HideVendorEditMessage") = "True" Then
                GroupBox4.Enabled = True
            Else
                GroupBox4.Enabled = False
            End If

        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmInstantCustomerOptions.LoadSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try

    End Sub

    Friend Sub SaveSettings()
        Try
            cfgSet(configFileFullPath, "DefaultSearchList", CStr(cbSearchList.SelectedItem))

            cfgSet(configFileFullPath, "SearchDepth", CStr(nSearchDepth.Value))


            cfgSet(configFileFullPath, "PersonalData", CStr(cbPersonalData.SelectedItem))

            ' CStr of a Boolean gives "True" or "False", which matches the exact comparison in
            ' LoadSettings.
            cfgSet(configFileFullPath, "AppendMiddleNameToFirst", CStr(chkAppendMiddleNameToFirst.Checked))
            cfgSet(configFileFullPath, "SearchForDriversLicNumber", CStr(chkSearchForDriversLicNumber.Checked))

        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmInstantCustomerOptions.SaveSettings() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

End Class

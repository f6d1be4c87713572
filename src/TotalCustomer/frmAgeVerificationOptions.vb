' Lets the user choose how age-restricted sales are recognized and sets the rules for manual ID
' entry. A sale can be matched by marker text in an item field, by a marker in the department
' name, or by one age that applies to all items. On load, LoadSettings checks one of the three
' radio buttons, which raises DesignatorChanged; that handler rebuilds the field and comparator
' lists and fills txtString from the config keys for that mode. Any edit goes through DataChanged,
' which calls SetupInterview.SaveState once the active mode's inputs are complete. SaveSettings
' writes the controls back under the same keys that are read here. Two buttons run date-ranged
' reports and show each one in a modal viewer window.
Partial Friend Class frmAgeVerificationOptions
    ''' <summary>
    ''' Position of txtString in the by-item and by-dept modes; DesignatorChanged moves the box
    ''' between this point and GlobalAgeTextLocation each time the mode changes.
    ''' </summary>
    Private MarkerTextLocation As New Point(288, 171)
    ''' <summary>
    ''' Position of txtString in the all-items mode, where the box holds the single GlobalAge value
    ''' shown beside lblGlobalAge.
    ''' </summary>
    Private GlobalAgeTextLocation As New Point(198, 186)


    Private Sub frmAgeVerificationOptions_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Sets the info icon first, then loads settings, so the icon already has its image when
    ''' DesignatorChanged decides whether to show it.
    ''' </summary>
    Private Sub frmAgeVerificationOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' picture boxes
            pbAgeDesignatorInfo.Image = Ability.Resources.Extract.PNG("QB_Check_I")

            ' settings
            LoadSettings()

        Catch ex As Exception
            ' A failure in the image extract or in LoadSettings is only logged, so the form still
            ' opens, with whatever control state was reached.
            WriteLog("TotalCustomer.frmAgeVerificationOptions.Load() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub Me_MouseEnter(sender As Object, e As System.EventArgs) Handles Me.MouseEnter
        ' Entering the form's own surface passes the event to SetupInterview so it can hide its
        ' support box.
        SetupInterview.HideSupportBox(sender, e)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the radio losing its check as well as on the one gaining it, so one
    ''' switch runs this twice. Both runs branch on whichever radio is checked now, so they do the
    ''' same work.
    ''' </summary>
    Private Sub DesignatorChanged(sender As System.Object, e As System.EventArgs) Handles rbByItem.CheckedChanged, rbByDept.CheckedChanged, rbAllItems.CheckedChanged
        Try
            If rbByItem.Checked Then
                cbField.Visible = True
                cbComparator.Visible = True

                ' SetItemFields must come before SetComparator, because SetComparator reads
                ' cbField.SelectedItem to decide whether "Equals" is offered. Selecting a field
                ' also raises FieldChanged, which rebuilds the comparator list on its own.
                SetItemFields()

                SetComparator()
                ' An empty saved comparator falls back to index 0, which is always "Starts With"
                ' in the list SetComparator builds.
                If cfgGet(configFileFullPath, "AgeItemComparator").Equals(String.Empty) Then
                    cbComparator.SelectedIndex = 0
                Else
                    cbComparator.SelectedItem = cfgGet(configFileFullPath, "AgeItemComparator")
                End If

                ' This is the marker text. Per the tooltip example, a marker of 'IDReq' with an
                ' item needing age 18 means the chosen field must hold 'IDReq18', placed as the
                ' comparator says.
                txtString.Text = cfgGet(configFileFullPath, "AgeItemString")
                txtString.Location = MarkerTextLocation
                lblHow.Text = "Age Restricted Items are designated how:"
                lblGlobalAge.Visible = False
                txtString.TextAlign = HorizontalAlignment.Right
                lblNN.Visible = True
                lblNNDef.Visible = True

                ToolTip1.SetToolTip(pbAgeDesignatorInfo, "For example, if you leave the text set to the default value of 'IDReq'," & vbCrLf &
                                    "and set the field to 'Item Description'," & vbCrLf &
                                    "then you would need to include (at the start, end, whatever is selected)" & vbCrLf &
                                    "the text 'IDReq18' in the description of all items" & vbCrLf &
                                    "that require the buyer to be at least 18 years of age," & vbCrLf &
                                    "you would need to include the text 'IDReq21' in the description" & vbCrLf &
                                    "of all items that require the buyer to be at least 21 years of age," & vbCrLf &
                                    "and so on.")
                pbAgeDesignatorInfo.Visible = True
            ElseIf rbByDept.Checked Then
                cbField.Visible = True
                cbComparator.Visible = True

                ' Departments have only the one field, "Dept Name", so no saved field is read
                ' here, and SaveSettings stores no field key for this mode.
                SetDeptFields()

                SetComparator()
                If cfgGet(configFileFullPath, "AgeDeptComparator").Equals(String.Empty) Then
                    cbComparator.SelectedIndex = 0
                Else
                    cbComparator.SelectedItem = cfgGet(configFileFullPath, "AgeDeptComparator")
                End If
                txtString.Text = cfgGet(configFileFullPath, "AgeDeptString")
                txtString.Location = MarkerTextLocation
                lblHow.Text = "Age Restricted Depts are designated how:"
                lblGlobalAge.Visible = False
                txtString.TextAlign = HorizontalAlignment.Right
                lblNN.Visible = True
                lblNNDef.Visible = True

                ToolTip1.SetToolTip(pbAgeDesignatorInfo, "For example, if you leave the text set to the default value of 'IDReq'," & vbCrLf &
                                    "then you would need to include" & vbCrLf &
                                    "(at the start, end, whatever is selected)" & vbCrLf &
                                    "the text 'IDReq18' in the name of all departments" & vbCrLf &
                                    "that require the buyer to be at least 18 years of age," & vbCrLf &
                                    "you would need to include the text 'IDReq21'" & vbCrLf &
                                    "in the name of all departments that require the buyer" & vbCrLf &
                                    "to be at least 21 years of age," & vbCrLf &
                                    "and so on.")
                pbAgeDesignatorInfo.Visible = True
            Else
                ' All-items mode needs no field or comparator, so both lists are emptied and
                ' hidden. DataChanged's final branch then checks only txtString.
                cbField.Items.Clear()
                cbField.Visible = False
                cbComparator.Items.Clear()
                cbComparator.Visible = False
                ' In this mode txtString holds the single global age, not a marker, and it is
                ' left-aligned at the other location.
                txtString.Text = cfgGet(configFileFullPath, "GlobalAge")
                txtString.Location = GlobalAgeTextLocation
                lblHow.Text = String.Empty
                lblGlobalAge.Visible = True
                txtString.TextAlign = HorizontalAlignment.Left
                lblNN.Visible = False
                lblNNDef.Visible = False
                pbAgeDesignatorInfo.Visible = False
            End If
        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.DesignatorChanged() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by every input on the form except the password controls. It forces the DOB box on,
    ''' then saves state only when the active mode is complete. Setting Checked to True when it is
    ''' already True raises no event, so this does not loop. Exceptions here are swallowed silently.
    ''' </summary>
    Private Sub DataChanged(sender As System.Object, e As System.EventArgs) Handles txtString.TextChanged, cbComparator.SelectedIndexChanged, cbField.SelectedIndexChanged, cbManualRequiresExpiration.CheckedChanged, cbManualRequiresIDNumber.CheckedChanged, cbManualRequiresDOB.CheckedChanged
        Try
            ' this field MUST be checked all the time
            cbManualRequiresDOB.Checked = True

            ' By-item and by-dept modes need non-empty text plus a field and a comparator. For
            ' example, a by-item edit that clears txtString saves nothing until text is typed
            ' again.
            If rbByItem.Checked = True Then
                If txtString.Text IsNot Nothing AndAlso txtString.Text.Length > 0 AndAlso
                                       cbField.SelectedItem IsNot Nothing AndAlso
                                       cbComparator.SelectedItem IsNot Nothing Then
                    SetupInterview.SaveState()
                End If
            ElseIf rbByDept.Checked = True Then
                If txtString.Text IsNot Nothing AndAlso txtString.Text.Length > 0 AndAlso
                                       cbField.SelectedItem IsNot Nothing AndAlso
                                       cbComparator.SelectedItem IsNot Nothing Then
                    SetupInterview.SaveState()
                End If
            Else
                ' All-items mode saves as soon as the global age text is non-empty.
                If txtString.Text IsNot Nothing AndAlso txtString.Text.Length > 0 Then
                    SetupInterview.SaveState()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' cbField also raises DataChanged; this second handler rebuilds the comparator list because
    ''' "Equals" depends on the field. It then reapplies the saved comparator for the mode.
    ''' </summary>
    Private Sub FieldChanged(sender As System.Object, e As System.EventArgs) Handles cbField.SelectedIndexChanged
        Try

            SetComparator()
            If rbByItem.Checked Then
                cbComparator.SelectedItem = cfgGet(configFileFullPath, "AgeItemComparator")
            Else
                cbComparator.SelectedItem = cfgGet(configFileFullPath, "AgeDeptComparator")
            End If
            ' Items.Clear in SetComparator drops the selection. A saved value missing from the new
            ' list, such as "Equals" after switching to "Item Name", leaves nothing selected, so
            ' the first entry is picked.
            If cbComparator.SelectedItem Is Nothing Then
                cbComparator.SelectedIndex = 0
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps the stored designation text to a radio button. Any value other than "By Item" or "By
    ''' Dept", including empty or "All Items", selects all items. Checking the radio is what fills
    ''' the rest of the mode-specific controls, through DesignatorChanged.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Select Case cfgGet(configFileFullPath, "AgeRestrictionDesignation")
                Case "By Item"
                    rbByItem.Checked = True
                Case "By Dept"
                    rbByDept.Checked = True
                Case Else
                    rbAllItems.Checked = True
            End Select

            ' Compared with the "True" written by SaveSettings, so an empty value reads as
            ' unchecked and the remaining options still load.
            cbManualRequiresExpiration.Checked = (cfgGet(configFileFullPath, "ManualAgeRequiresExpiration") = "True")
            cbManualRequiresIDNumber.Checked = (cfgGet(configFileFullPath, "ManualAgeRequiresIDNo") = "True")
            chkPasswordProtectManual.Checked = (cfgGet(configFileFullPath, "PasswordProtectManual") = "True")

            ' Setting Checked in code does not raise Click, so loading never opens the password
            ' dialog. Only the Change Password button's enabled state has to follow the stored
            ' flag.
            If chkPasswordProtectManual.Checked = True Then
                cmdChangePassword.Enabled = True
            Else
                cmdChangePassword.Enabled = False
            End If

        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.LoadSettings() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The four field names are stored verbatim as AgeItemField by SaveSettings, and SetComparator
    ''' compares against them. Renaming one needs matching changes in both places.
    ''' </summary>
    Private Sub SetItemFields()
        Try
            cbField.Items.Clear()
            cbField.Items.Add("Item Name")
            cbField.Items.Add("Item Description")
            cbField.Items.Add("Item Attribute")
            cbField.Items.Add("Item Size")
            ' An empty saved field selects "Item Name". Either assignment raises FieldChanged,
            ' which rebuilds the comparator list for the chosen field.
            If cfgGet(configFileFullPath, "AgeItemField").Equals(String.Empty) Then
                cbField.SelectedIndex = 0
            Else
                cbField.SelectedItem = cfgGet(configFileFullPath, "AgeItemField")
            End If

        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.SetItemFields() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub SetDeptFields()
        Try
            cbField.Items.Clear()
            cbField.Items.Add("Dept Name")
            ' Selecting the only entry raises FieldChanged, so the comparator list is built for
            ' "Dept Name".
            cbField.SelectedIndex = 0
        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.SetDeptFields() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the list in the order Starts With, Contains, Equals, Ends With. "Equals" appears only
    ''' for "Item Attribute" or "Item Size". For example, "Item Size" gives four entries with Equals
    ''' at index 2, while "Dept Name" gives three.
    ''' </summary>
    Private Sub SetComparator()
        Try
            cbComparator.Items.Clear()
            cbComparator.Items.Add("Starts With")
            cbComparator.Items.Add("Contains")
            If Not cbField.SelectedItem.Equals("Item Name") AndAlso Not cbField.SelectedItem.Equals("Item Description") AndAlso Not cbField.SelectedItem.Equals("Dept Name") Then
                cbComparator.Items.Add("Equals")
            End If
            cbComparator.Items.Add("Ends With")
        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.SetComparator() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the keys of the active mode, so the keys of the other modes keep their earlier
    ''' values. Those values come back when DesignatorChanged switches to that mode again. The three
    ''' manual-entry flags are written in every mode.
    ''' </summary>
    Friend Sub SaveSettings()
        Try
            If rbByItem.Checked Then
                cfgSet(configFileFullPath, "AgeRestrictionDesignation", "By Item")
                cfgSet(configFileFullPath, "AgeItemField", CStr(cbField.SelectedItem))
                cfgSet(configFileFullPath, "AgeItemComparator", CStr(cbComparator.SelectedItem))
                cfgSet(configFileFullPath, "AgeItemString", txtString.Text)
            ElseIf rbByDept.Checked Then
                cfgSet(configFileFullPath, "AgeRestrictionDesignation", "By Dept")
                cfgSet(configFileFullPath, "AgeDeptComparator", CStr(cbComparator.SelectedItem))
                cfgSet(configFileFullPath, "AgeDeptString", txtString.Text)
            Else
                cfgSet(configFileFullPath, "AgeRestrictionDesignation", "All Items")
                cfgSet(configFileFullPath, "GlobalAge", txtString.Text)
            End If
            ' CStr of a Boolean gives "True"/"False", which LoadSettings compares with "True".
            cfgSet(configFileFullPath, "ManualAgeRequiresExpiration", CStr(cbManualRequiresExpiration.Checked))
            cfgSet(configFileFullPath, "ManualAgeRequiresIDNo", CStr(cbManualRequiresIDNumber.Checked))
            cfgSet(configFileFullPath, "PasswordProtectManual", CStr(chkPasswordProtectManual.Checked))

        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.SaveSettings() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub cmdAgeVerificationShow_Click(sender As System.Object, e As System.EventArgs) Handles cmdAgeVerificationShow.Click
        Try
            ' Builds the report for the chosen date range and runs it before hosting its document.
            ' The viewer is docked to fill a plain 900 by 700 form shown modally, and the form and
            ' the report are disposed once it closes.
            Dim viewer As New DataDynamics.ActiveReports.Viewer.Viewer
            Dim rpt As New rptAgeVerifications(dtpStartDate.Value, dtpEndDate.Value)
            rpt.Run()

            Dim vform As New System.Windows.Forms.Form
            viewer.Document = rpt.Document
            viewer.Dock = System.Windows.Forms.DockStyle.Fill
            vform.Controls.Add(viewer)
            vform.Text = "Age Verification Report"
            vform.Size = New Size(900, 700)
            vform.ShowDialog()
            vform.Dispose()
            rpt.Dispose()
        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.cmdAgeVerificationShow_Click() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the password dialog in "change" mode. Its result is not read here, and any error is
    ''' ignored.
    ''' </summary>
    Private Sub cmdChangePassword_Click(sender As Object, e As EventArgs) Handles cmdChangePassword.Click
        Dim frmPass As frmEditPassword
        Try
            frmPass = New frmEditPassword("change")
            frmPass.ShowDialog()
            frmPass.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkPasswordProtectManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkPasswordProtectManual.CheckedChanged

    End Sub

    ''' <summary>
    ''' Click runs after the box has already toggled, so Checked holds the new state. Checking asks
    ''' for a new password; if the dialog is not valid, the box reverts to unchecked. Unchecking
    ''' asks to remove the password; failure re-checks the box. A revert in code raises no Click, so
    ''' it does not reopen the dialog.
    ''' </summary>
    Private Sub chkPasswordProtectManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPasswordProtectManual.Click
        Dim frmPass As frmEditPassword
        Try
            If chkPasswordProtectManual.Checked = True Then
                frmPass = New frmEditPassword("create")
                frmPass.ShowDialog()
                If frmPass.Valid = True Then
                    cmdChangePassword.Enabled = True
                Else
                    chkPasswordProtectManual.Checked = False
                End If
            Else
                frmPass = New frmEditPassword("remove")
                frmPass.ShowDialog()
                If frmPass.Valid = True Then
                    cmdChangePassword.Enabled = False
                Else
                    chkPasswordProtectManual.Checked = True
                End If
            End If
            ' The dialog is disposed only after Valid has been read from it.
            frmPass.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdRejectionsReport_Click(sender As Object, e As EventArgs) Handles cmdRejectionsReport.Click
        Try
            ' Same flow as the age verification report, using the rejected sales report for the
            ' same date range.
            Dim viewer As New DataDynamics.ActiveReports.Viewer.Viewer
            Dim rpt As New rptRejectedSales(dtpStartDate.Value, dtpEndDate.Value)
            rpt.Run()

            Dim vform As New System.Windows.Forms.Form
            viewer.Document = rpt.Document
            viewer.Dock = System.Windows.Forms.DockStyle.Fill
            vform.Controls.Add(viewer)
            vform.Text = "Rejected Sales Report"
            vform.Size = New Size(900, 700)
            vform.ShowDialog()
            vform.Dispose()
            rpt.Dispose()
        Catch ex As Exception
            WriteLog("TotalCustomer.frmAgeVerificationOptions.cmdRejectionsReport_Click() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub
End Class

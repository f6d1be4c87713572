''' <summary>
''' A settings form for purchase limits that reads its values from the application config file into
''' controls and writes them back to the same keys. On load, LoadSettings sets the designation
''' option, fills the combo lists through SetItemFields and then picks saved selections, so the
''' lists exist before any item is chosen. optCheckedChanged enables the item-match controls only
''' when limits are set by item. SaveSettings is called from outside the form and writes every key
''' that LoadSettings reads, so a save followed by a load restores the form.
''' </summary>
Public Class frmPurchasingLimits

    ''' <summary>
    ''' LoadSettings catches and logs its own errors, so this handler only guards against anything
    ''' that escapes it.
    ''' </summary>
    Private Sub frmPurchasingLimits_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            LoadSettings()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clearing first lets this run again without doubling entries, and it must run before
    ''' LoadSettings selects items, because a selection can only land on an entry already in the
    ''' list.
    ''' </summary>
    Private Sub SetItemFields()
        Try
            ' Setup the item variable choices
            cbField.Items.Clear()
            cbField.Items.Add("Item Name")
            cbField.Items.Add("Item Description")
            cbField.Items.Add("Item Attribute")
            cbField.Items.Add("Item Size")

            ' Setup the limit time options
            cbLimitTimeFrame.Items.Clear()

            cbLimitTimeFrame.Items.Add("Transaction")
            cbLimitTimeFrame.Items.Add("Day")
            cbLimitTimeFrame.Items.Add("Week")
            cbLimitTimeFrame.Items.Add("Month")
            cbLimitTimeFrame.Items.Add("6 Months")
            cbLimitTimeFrame.Items.Add("Year")
            cbLimitTimeFrame.Items.Add("Calendar Year")

        Catch ex As Exception
            WriteLog("TotalCustomer.frmPurchasingLimits.SetItemFields() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this on check and uncheck, and each branch reads the current state,
    ''' so either event gives the same result; with neither checked, the controls keep their state.
    ''' </summary>
    Private Sub optCheckedChanged(sender As System.Object, e As System.EventArgs) Handles optMarkLimitedItems.CheckedChanged, optAllAgeRestrictedAreLimited.CheckedChanged
        Try
            If optMarkLimitedItems.Checked Then
                cbField.Enabled = True
                cbComparator.Enabled = True
                txtString.Enabled = True
            ElseIf optAllAgeRestrictedAreLimited.Checked Then
                cbField.Enabled = False
                cbComparator.Enabled = False
                txtString.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' ToLower makes the saved "By Item" match "by item"; anything else, including an empty
            ' value, selects the age-restricted option, whose CheckedChanged disables the
            ' item-match controls.
            Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsDesignation").ToLower
                Case "by item"
                    optMarkLimitedItems.Checked = True
                Case Else
                    optAllAgeRestrictedAreLimited.Checked = True
            End Select
            SetItemFields()
            ' An empty stored field falls back to index 0, "Item Name".
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemField").Equals(String.Empty) Then
                cbField.SelectedIndex = 0
            Else
                ' The stored text must equal a list entry exactly, such as "Item Size", to be
                ' selected.
                cbField.SelectedItem = APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemField")
            End If
            ' Unlike the field and time frame, the comparator has no fallback for an empty value.
            cbComparator.SelectedItem = APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemComparator")
            txtString.Text = APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString")

            ' Flags are compared with the "True" that SaveSettings writes, so a blank or unknown
            ' value reads as unchecked and the rest of the load goes on.
            chkEnableLimitNumber.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableLimitNumber") = "True")
            ' The control keeps its default range of 0 to 100, so a stored number outside it is
            ' shown at the nearest end of it.
            nudLimitNumber.Value = Math.Min(Math.Max(Val(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")), nudLimitNumber.Minimum), nudLimitNumber.Maximum)
            ' An empty time frame falls back to index 0, "Transaction".
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsTimeLength").Equals(String.Empty) Then
                cbLimitTimeFrame.SelectedIndex = 0
            Else
                cbLimitTimeFrame.SelectedItem = APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsTimeLength")
            End If

            chkLimitToOnlyMembers.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "LimitToOnlyMembers") = "True")
            chkAllowOverrideLimitedPurchasing.Checked = (APP_Config.cfgGet(APP_Globals.configFileFullPath, "AllowOverrideLimitedPurchasing") = "True")
        Catch ex As Exception
            WriteLog("TotalCustomer.frmPurchasingLimits.LoadSettings() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys are written one after another, so on a failure the keys already written keep their new
    ''' values.
    ''' </summary>
    Friend Sub SaveSettings()
        Try
            If optMarkLimitedItems.Checked Then
                ' "By Item" is the only value LoadSettings reads back as by-item; "Age Limited
                ' Items" and any other text restore the age-restricted option.
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsDesignation", "By Item")
            Else
                APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsDesignation", "Age Limited Items")
            End If
            ' With no selection, SelectedItem is Nothing and the key is saved empty.
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsItemField", CStr(cbField.SelectedItem))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsItemComparator", CStr(cbComparator.SelectedItem))
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString", txtString.Text)

            APP_Config.cfgSet(APP_Globals.configFileFullPath, "EnableLimitNumber", chkEnableLimitNumber.Checked)
            ' The decimal is stored as text and read back with Val, so a value of 5 saves as "5"
            ' and loads as 5.
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber", nudLimitNumber.Value.ToString)
            ' The saved text is the list entry itself, so LoadSettings can select it again by
            ' value.
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "PurchasingLimitsTimeLength", CStr(cbLimitTimeFrame.SelectedItem))

            APP_Config.cfgSet(APP_Globals.configFileFullPath, "LimitToOnlyMembers", chkLimitToOnlyMembers.Checked)
            APP_Config.cfgSet(APP_Globals.configFileFullPath, "AllowOverrideLimitedPurchasing", chkAllowOverrideLimitedPurchasing.Checked)

        Catch ex As Exception
            WriteLog("TotalCustomer.frmPurchasingLimits.SaveSettings() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

End Class

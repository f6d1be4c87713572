Imports System.Xml
Imports Intuit.RSG.AddonContracts
Imports Xunit

Public Class StartUpTests

    <Fact>
    Public Sub SideButtonWritesSettingsAndDataFileAndLicenceStaysRefused()
        ' Without a settings file, the host starts as on a first run and writes one.
        If IO.File.Exists(configFileFullPath) Then IO.File.Delete(configFileFullPath)
        ' LicenceIsValid is set True beforehand so the final assertion shows that startup turned
        ' it off.
        LicenceIsValid = True

        Dim host As ExampleHost.AddonHost = NewHost(New QuietService)
        host.LoadAccessPoints()
        ' Loading the access points writes defaults such as FirstRun and ScanPromptTimeout and
        ' creates the data file named by TCDatafile.
        Dim button As IAccessPoint = host.AccessPoints(0)

        Assert.Equal("Ability Total Customer", button.Caption)
        Assert.Equal("True", cfgGet(configFileFullPath, "FirstRun"))
        Assert.Equal("400", cfgGet(configFileFullPath, "ScanPromptTimeout"))
        Dim data As String = cfgGet(configFileFullPath, "TCDatafile")
        Assert.True(IO.File.Exists(data))
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & data & ";")
            conn.Open()
            ' sqlite_master lists the file's tables, so a count of 1 means AgeVerifications was
            ' created.
            Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE name='AgeVerifications'", conn)
                Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
            End Using
        End Using
        Assert.False(LicenceIsValid)
    End Sub

    <Fact>
    Public Sub OlderSettingsFileIsUpgradedKeepingItsValues()
        ResetSettings()
        Dim doc As New XmlDocument
        doc.Load(configFileFullPath)
        ' An older settings file is imitated by removing one element and setting GlobalAge to 25.
        doc.DocumentElement.RemoveChild(doc.GetElementsByTagName("RenewalMemberPrompt")(0))
        doc.GetElementsByTagName("GlobalAge")(0).InnerText = "25"
        doc.Save(configFileFullPath)

        ' The upgrade keeps a copy named TotalCustomerOld.config, carries over the 25 and adds
        ' RenewalMemberPrompt back with its default text.
        Assert.True(APP_Config.ValidateAppConfig(ConfigFilePath, configFileName))

        Assert.True(IO.File.Exists(ConfigFilePath & "TotalCustomerOld.config"))
        Assert.Equal("25", cfgGet(configFileFullPath, "GlobalAge"))
        Assert.StartsWith("Your membership expired", cfgGet(configFileFullPath, "RenewalMemberPrompt"))
    End Sub

    <Fact>
    Public Sub SetupInterviewSaveMovesTheDataFileAndSavesThePages()
        ResetSettings()
        Dim oldFile As String = NewDataFile()
        Dim newFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".acdf")
        Dim wizard As New frmSetupInterview
        ' The shared SetupInterview is pointed at this wizard before Show, since the pages below
        ' are reached through shared names.
        SetupInterview = wizard
        wizard.Show()
        GeneralOptions.txtDatafile.Text = newFile
        GeneralOptions.ckEnableMembership.Checked = True

        ' A file already at the new place stops the move, and the user is told.
        IO.File.WriteAllText(newFile, String.Empty)
        ' Yes answers the location-change question, and the Save Settings box is found by its
        ' caption, noted and closed with OK.
        AnswerMessageBoxOnAnyThread("Change Datafile Location", System.Windows.Forms.DialogResult.Yes)
        Dim told As Boolean = False
        Answer(Of Form)(Sub(box)
                            told = True
                            box.DialogResult = System.Windows.Forms.DialogResult.OK
                        End Sub, Function(f) f.Text = "Save Settings")
        ' With a file already at the new place, the save stops and the wizard stays open, so the
        ' file is deleted before trying again.
        wizard.btnSave.PerformClick()
        Assert.True(told)
        Assert.False(wizard.IsDisposed)
        IO.File.Delete(newFile)

        AnswerMessageBoxOnAnyThread("Change Datafile Location", System.Windows.Forms.DialogResult.Yes)
        ' This time the data file moves, the wizard closes, and the new path and the membership
        ' setting are written.
        wizard.btnSave.PerformClick()

        Assert.True(wizard.IsDisposed)
        Assert.True(IO.File.Exists(newFile))
        Assert.False(IO.File.Exists(oldFile))
        Assert.Equal(newFile, cfgGet(configFileFullPath, "TCDatafile"))
        Assert.Equal("True", cfgGet(configFileFullPath, "EnableMembership"))
    End Sub

    <Fact>
    Public Sub PagesWithAnUnreadableSettingStillLoadAndSaveTheOthers()
        ' Several settings are empty strings, yet the pages must still load and save the readable
        ' ones and fill DialogTimeout.
        ResetSettings("MembershipWarnOnly", "", "MembershipPriceLevelName", "Gold", "EnableLimitNumber", "", "PurchasingLimitsTimeLength", "Week",
                      "PurchasingLimitsDesignation", "Age Limited Items", "PurchasingLimitsItemComparator", "")
        SetupInterview = New frmSetupInterview
        SetupInterview.Show()
        ' Only the limit number is changed here, and 5 must be what is saved.
        PurchasingLimits.nudLimitNumber.Value = 5
        SetupInterview.btnSave.PerformClick()

        Assert.True(SetupInterview.IsDisposed)
        Assert.Equal("Gold", cfgGet(configFileFullPath, "MembershipPriceLevelName"))
        Assert.Equal("30000", cfgGet(configFileFullPath, "DialogTimeout"))
        Assert.Equal("5", cfgGet(configFileFullPath, "PurchasingLimitsNumber"))
        Assert.Equal("Week", cfgGet(configFileFullPath, "PurchasingLimitsTimeLength"))
    End Sub

    <Fact>
    Public Sub SetupInterviewPassesADisabledPageBrowsesWithoutADataFileAndAsksBeforeDroppingChanges()
        ' Purchasing Limits is left off, the data file path is empty, and the age comparator holds
        ' Equals.
        ResetSettings("EnableMembership", "True", "TCDatafile", "", "AgeItemComparator", "Equals")
        Dim wizard As New frmSetupInterview
        SetupInterview = wizard
        wizard.Show()

        ' Purchasing Limits is off, so Next from Licensing and Back from Complete pass it by.
        wizard.btnLicensing.PerformClick()
        wizard.btnNext.PerformClick()
        Assert.True(wizard.btnComplete.Checked)
        wizard.btnBack.PerformClick()
        Assert.True(wizard.btnLicensing.Checked)

        Dim browsed As Boolean = False
        ' The folder browser is recognised as any form from the Windows Forms assembly and is
        ' cancelled; browsing must open it even with no data file set.
        Answer(Of Form)(Sub(folders)
                            browsed = True
                            folders.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End Sub, Function(f) f.GetType().Assembly Is GetType(Form).Assembly)
        GeneralOptions.btnDatafileBrowse.PerformClick()
        Assert.True(browsed)

        ' The age page's saved comparator is not offered for its field, and a change is still seen.
        MembershipOptions.txtMembershipExpDateFieldName.Text = "MemberUntil"
        Dim asked As Boolean = False
        ' Cancelling the confirmation keeps the wizard open, so it is disposed by hand afterwards.
        Answer(Of Form)(Sub(box)
                            asked = True
                            box.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End Sub, Function(f) f.Text = "Confirm Cancellation of Changes")
        wizard.btnCancel.PerformClick()
        Assert.True(asked)
        Assert.False(wizard.IsDisposed)
        wizard.Dispose()
    End Sub

    <Fact>
    Public Sub ScannerDebugPutsEachKeyOrChordOnItsOwnLine()
        Using debug As New frmScannerDebug
            debug.Show()
            ' raise invokes a protected key handler on txtScanValue through reflection.
            Dim raise = Sub(name As String, key As Keys) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(debug.txtScanValue, {New KeyEventArgs(key)})
            raise("OnKeyUp", Keys.Tab) ' pressed while another box had focus
            raise("OnKeyDown", Keys.ShiftKey)
            raise("OnKeyDown", Keys.ShiftKey) ' held long enough for the keyboard to repeat it
            raise("OnKeyDown", Keys.A)
            raise("OnKeyUp", Keys.A)
            raise("OnKeyUp", Keys.ShiftKey)
            raise("OnKeyDown", Keys.B)
            raise("OnKeyUp", Keys.B)
            ' The repeated ShiftKey press is written once and joined to A as 16/ShiftKey + 65/A, B
            ' gets its own line, and the stray Tab key-up writes nothing.
            Assert.Equal("16/ShiftKey + 65/A" & vbCrLf & "66/B" & vbCrLf, debug.txtScanKeyCodes.Text)
        End Using
    End Sub

End Class

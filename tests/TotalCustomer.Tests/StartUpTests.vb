Imports System.Xml
Imports Intuit.RSG.AddonContracts
Imports Xunit

Public Class StartUpTests

    <Fact>
    Public Sub SideButtonWritesSettingsAndDataFileAndLicenceStaysRefused()
        If IO.File.Exists(configFileFullPath) Then IO.File.Delete(configFileFullPath)
        LicenceIsValid = True

        Dim host As ExampleHost.AddonHost = NewHost(New QuietService)
        host.LoadAccessPoints()
        Dim button As IAccessPoint = host.AccessPoints(0)

        Assert.Equal("Ability Total Customer", button.Caption)
        Assert.Equal("True", cfgGet(configFileFullPath, "FirstRun"))
        Assert.Equal("400", cfgGet(configFileFullPath, "ScanPromptTimeout"))
        Dim data As String = cfgGet(configFileFullPath, "TCDatafile")
        Assert.True(IO.File.Exists(data))
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & data & ";")
            conn.Open()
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
        doc.DocumentElement.RemoveChild(doc.GetElementsByTagName("RenewalMemberPrompt")(0))
        doc.GetElementsByTagName("GlobalAge")(0).InnerText = "25"
        doc.Save(configFileFullPath)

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
        wizard.Show()
        GeneralOptions.txtDatafile.Text = newFile
        GeneralOptions.ckEnableMembership.Checked = True

        AnswerMessageBoxOnAnyThread("Change Datafile Location", System.Windows.Forms.DialogResult.Yes)
        wizard.btnSave.PerformClick()

        Assert.True(wizard.IsDisposed)
        Assert.True(IO.File.Exists(newFile))
        Assert.False(IO.File.Exists(oldFile))
        Assert.Equal(newFile, cfgGet(configFileFullPath, "TCDatafile"))
        Assert.Equal("True", cfgGet(configFileFullPath, "EnableMembership"))
    End Sub

End Class

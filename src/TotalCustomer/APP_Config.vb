Imports System.IO
Imports System.Xml
Imports System.Security.AccessControl

''' <summary>
''' Reads and writes the XML settings file. Every method here swallows its own errors, so callers
''' see a fallback value instead of an exception.
''' </summary>
Module APP_Config

    ''' <summary>
    ''' Given a filepath, section name and config name return it's value
    ''' </summary>
    ''' <param name="inFilePath"></param>
    ''' <param name="inConfigName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function cfgGet(inFilePath As String, inConfigName As String) As String

        Dim result As String = String.Empty

        ' Any failure returns an empty string: a missing file, unparseable XML, or no element with
        ' that tag (Item(0) is Nothing, so InnerText throws). Only the first element with that
        ' tag, anywhere in the document, is read.
        Try
            Dim xXMLdoc As New XmlDocument
            xXMLdoc.Load(inFilePath)
            result = xXMLdoc.GetElementsByTagName(inConfigName).Item(0).InnerText
        Catch ex As Exception

        End Try

        cfgGet = result
    End Function

    ''' <summary>
    ''' Given a filepath, section name, config name and a value save that value to the config file
    ''' </summary>
    ''' <param name="inFilePath"></param>
    ''' <param name="inConfigName"></param>
    ''' <param name="inConfigValue"></param>
    ''' <remarks></remarks>
    Public Sub cfgSet(inFilePath As String, inConfigName As String, inConfigValue As String)

        Try
            Dim xXMLdoc As New XmlDocument()
            ' This must be set before Load to take effect. It keeps the indented layout written by
            ' CreateConfigFile when the file is saved back.
            xXMLdoc.PreserveWhitespace = True

            xXMLdoc.Load(inFilePath)
            ' If the tag is missing, the exception skips Save, so the file stays unchanged and the
            ' caller is not told.
            xXMLdoc.GetElementsByTagName(inConfigName).Item(0).InnerText = inConfigValue
            xXMLdoc.Save(inFilePath)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Given a setting name and a setting name to return if null
    ''' retrieve a configuration from the old config file
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="PassBackIfNull"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getOldAppSetting(name As String, PassBackIfNull As String) As String

        Dim result As String = String.Empty

        Try
            Dim xXMLdoc As New XmlDocument
            ' The file name is fixed here. Values carry over only when the backup made by
            ' ValidateAppConfig has this name in APP_Globals.ConfigFilePath.
            xXMLdoc.Load(APP_Globals.ConfigFilePath & "TotalCustomerOld.config")
            result = xXMLdoc.GetElementsByTagName(name).Item(0).InnerText
        Catch ex As Exception
            ' Any failure, including a missing backup file, yields the caller's default.
            result = PassBackIfNull
        End Try

        getOldAppSetting = result
    End Function

    ''' <summary>
    ''' Given a setting name find out if it already exists
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getAppSettingExists(name As String, configFilepath As String) As Boolean

        Dim result As String = String.Empty

        Try
            Dim xXMLdoc As New XmlDocument
            xXMLdoc.Load(configFilepath)
            ' An element that is present but empty still counts as existing. A missing or
            ' unreadable file counts as not existing.
            result = xXMLdoc.GetElementsByTagName(name).Item(0).InnerText
            getAppSettingExists = True
        Catch ex As Exception
            getAppSettingExists = False
        End Try

    End Function

    ''' <summary>
    ''' Determine whether Total Customer's config validates
    ''' </summary>
    ''' <param name="configDirPath"></param>
    ''' <param name="configFileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateAppConfig(ByVal configDirPath As String, ByVal configFileName As String) As Boolean

        Try
            '==========================================================================================
            'Create the Settings directory if it isn't already there
            If My.Computer.FileSystem.DirectoryExists(configDirPath) = False Then
                My.Computer.FileSystem.CreateDirectory(configDirPath)
            End If

            'Validate
            If My.Computer.FileSystem.FileExists(configDirPath & configFileName) Then
                'If we've added a new settings since the config file was created then back up what they
                'have and create a new config file.
                Dim DoUpgrade As Boolean = False
                ' The first default setting missing from the file triggers an upgrade. Comment
                ' entries are skipped because they are written as XML comments, not elements.
                For Each oldConfigSetting As ConfigDefault In GetConfigDefaults()
                    If Not oldConfigSetting.IsComment Then
                        If getAppSettingExists(oldConfigSetting.ConfigName, configDirPath & configFileName) = False Then
                            DoUpgrade = True
                            Exit For
                        End If
                    End If
                Next

                If DoUpgrade Then
                    ' Any earlier backup is deleted first, because RenameFile fails when the
                    ' target name already exists.
                    If My.Computer.FileSystem.FileExists(configDirPath & configFileName.Replace(".config", "Old.config")) Then
                        My.Computer.FileSystem.DeleteFile(configDirPath & configFileName.Replace(".config", "Old.config"))
                    End If

                    ' RenameFile takes only the new name, so the backup stays in configDirPath.
                    ' Replace changes every ".config" in the name, e.g. "TotalCustomer.config"
                    ' becomes "TotalCustomerOld.config".
                    My.Computer.FileSystem.RenameFile(configDirPath & configFileName, configFileName.Replace(".config", "Old.config"))

                    'Create a new config file
                    CreateConfigFile(configDirPath & configFileName)
                End If
            Else

                'Create a new config file
                CreateConfigFile(configDirPath & configFileName)
            End If
            '==========================================================================================

            'Return True if config file exists or was created successfully
            Return True
        Catch ex As Exception
            ' Logged at Info severity, and the caller gets False.
            WriteLocalLog(" --- App_Config.ValidateAppConfig() --- " & ex.Message, POSLoggerSeverity.Info)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enable modification of the Total Customer directory that may be located in ProgramData
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetBaseDirPermissions()
        '===============================================================================================
        'Set up the permissions to the ProgramData directory for the Everyone user so
        'If other users use Ability Bus without Administrator privileges they can save their config data
        Dim sDirectoryPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Ability Business\"
        ' The directory must already exist, or GetAccessControl throws.
        Dim dInfo As DirectoryInfo = New DirectoryInfo(sDirectoryPath)
        Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()

        ' Two rules are needed: ContainerInherit reaches subfolders and ObjectInherit reaches
        ' files.
        dSecurity.AddAccessRule(New FileSystemAccessRule("Everyone",
                                FileSystemRights.Modify,
                                InheritanceFlags.ContainerInherit,
                                PropagationFlags.None,
                                AccessControlType.Allow))
        dSecurity.AddAccessRule(New FileSystemAccessRule("Everyone",
                        FileSystemRights.Modify,
                        InheritanceFlags.ObjectInherit,
                        PropagationFlags.None,
                        AccessControlType.Allow))
        ' If changing the permissions throws, CreateConfigFile still writes the config file.
        dInfo.SetAccessControl(dSecurity)
        '===============================================================================================
    End Sub

    ''' <summary>
    ''' Given the config filepath loop through the config defaults and create the config file settings
    ''' </summary>
    ''' <param name="configFilepath"></param>
    ''' <remarks></remarks>
    Private Sub CreateConfigFile(configFilepath As String)

        Try
            '==========================================================================================
            'Set the Everyone rules so that anyone can create config files in ProgramData
            ' A user without the right to change them, or a platform without access-control
            ' lists, leaves the rules as they are, and the file is still written.
            Try
                SetBaseDirPermissions()
            Catch ex As Exception
            End Try

            '==========================================================================================
            'Create the Total Customer config file
            Dim xTextWriter As New XmlTextWriter(configFilepath, Nothing)
            ' Indented output. cfgSet keeps this layout through PreserveWhitespace.
            xTextWriter.Formatting = Formatting.Indented
            xTextWriter.WriteStartDocument()
            xTextWriter.WriteStartElement("ApplicationConfiguration")
            xTextWriter.WriteAttributeString("ApplicationName", "Ability Total Customer")

            ' The file order follows GetConfigDefaults. Comment entries become XML comments that
            ' head each section.
            For Each cfg As ConfigDefault In GetConfigDefaults()
                If cfg.IsComment Then
                    xTextWriter.WriteComment(cfg.ConfigName)
                Else
                    ' A value from the backup file wins over the default. After an upgrade the
                    ' existing values survive, and only new keys take defaults.
                    xTextWriter.WriteElementString(cfg.ConfigName, getOldAppSetting(cfg.ConfigName, cfg.DefaultValue))
                End If
            Next

            xTextWriter.WriteEndElement()

            xTextWriter.WriteEndDocument()
            ' Close flushes the writer and releases the file.
            xTextWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Get a list of all available config query data for Total Customer
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetConfigDefaults() As ConfigDefaultList
        '==========================================================================================
        'Create a list of config defaults which will be used to write the intial config file as well as find the 
        '  most appropriate application user settings if the settings file becomes corrupt
        Dim result As New ConfigDefaultList

        ' The third argument marks a section heading. Adding a non-comment entry makes every
        ' existing file upgrade on the next ValidateAppConfig run. A renamed key loses its old
        ' value, because values are carried over by name.
        result.Add(New ConfigDefault("Application Settings", String.Empty, True))
        result.Add(New ConfigDefault("FirstRun", True, False))
        result.Add(New ConfigDefault("IsActive", False, False))

        result.Add(New ConfigDefault("Settings Menu", String.Empty, True))
        result.Add(New ConfigDefault("dispDataSettings", False, False))
        result.Add(New ConfigDefault("dispGeneralOptions", False, False))
        result.Add(New ConfigDefault("dispAgeVerificationOptions", False, False))
        result.Add(New ConfigDefault("dispInstantCustomerOptions", False, False))
        result.Add(New ConfigDefault("dispMembershipOptions", False, False))
        result.Add(New ConfigDefault("dispLicensing", False, False))
        result.Add(New ConfigDefault("dispPurchasingLimits", False, False))
        result.Add(New ConfigDefault("dispComplete", False, False))

        result.Add(New ConfigDefault("General Options", String.Empty, True))
        result.Add(New ConfigDefault("EnableAgeVerification", False, False))
        result.Add(New ConfigDefault("EnableInstantCustomer", False, False))
        result.Add(New ConfigDefault("EnableMembership", False, False))
        result.Add(New ConfigDefault("EnablePurchasingLimits", False, False))
        result.Add(New ConfigDefault("EnableAutoZip", False, False))
        ' These paths are built at call time under CommonApplicationData, inside the same Ability
        ' Business folder whose permissions SetBaseDirPermissions opens.
        result.Add(New ConfigDefault("TCSettingsFolder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Ability Business\Total Customer\", False))
        result.Add(New ConfigDefault("TCImagesFolder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Ability Business\Total Customer\Images\", False))
        result.Add(New ConfigDefault("TCDatafile", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Ability Business\Total Customer\TotalCustomer.acdf", False))
        result.Add(New ConfigDefault("ExpiredCard", "Accept with Warning", False))
        result.Add(New ConfigDefault("UseTimersToForceFocus", False, False)) 'Defaulting to False at customer request
        result.Add(New ConfigDefault("ScanPromptTimeout", 400, False))
        result.Add(New ConfigDefault("SignalRHubAddress", "http://localhost:22454/", False))
        result.Add(New ConfigDefault("LogIDCardScans", False, False))

        ' This heading has no entries and produces only a comment.
        result.Add(New ConfigDefault("Data Backup Options", String.Empty, True))

        result.Add(New ConfigDefault("Age Verification Options", String.Empty, True))
        result.Add(New ConfigDefault("AgeRestrictionDesignation", "By Item", False))
        result.Add(New ConfigDefault("AgeItemField", "Item Description", False))
        result.Add(New ConfigDefault("AgeItemComparator", "Starts With", False))
        result.Add(New ConfigDefault("AgeItemString", "IDReq", False))
        result.Add(New ConfigDefault("AgeDeptComparator", "Starts With", False))
        result.Add(New ConfigDefault("AgeDeptString", "IDReq", False))
        result.Add(New ConfigDefault("GlobalAge", "18", False))
        result.Add(New ConfigDefault("ManualAgeRequiresExpiration", False, False))
        result.Add(New ConfigDefault("ManualAgeRequiresIDNo", False, False))
        result.Add(New ConfigDefault("ManualAgeRequiresReason", False, False))
        result.Add(New ConfigDefault("PasswordProtectManual", False, False))
        result.Add(New ConfigDefault("PasswordProtectManualValue", String.Empty, False))
        result.Add(New ConfigDefault("AllowOverride", False, False))

        result.Add(New ConfigDefault("Instant Customer Options", String.Empty, True))
        result.Add(New ConfigDefault("DefaultSearchList", "Customers", False))
        result.Add(New ConfigDefault("SearchDepth", "4", False))
        result.Add(New ConfigDefault("PersonalData", "Prompt to Save", False))
        result.Add(New ConfigDefault("AppendMiddleNameToFirst", False, False))
        result.Add(New ConfigDefault("SearchForDriversLicNumber", False, False))
        result.Add(New ConfigDefault("HideCustomerEditMessage", False, False))
        result.Add(New ConfigDefault("HideVendorEditMessage", False, False))

        result.Add(New ConfigDefault("Default Custom Field Names", String.Empty, True))
        result.Add(New ConfigDefault("ExpirationDateFieldName", "ExpirationDate", False))
        result.Add(New ConfigDefault("CardNumberFieldName", "CardNumber", False))
        result.Add(New ConfigDefault("CalculatedAgeFieldName", "CalculatedAge", False))
        result.Add(New ConfigDefault("BirthDateFieldName", "BirthDate", False))
        result.Add(New ConfigDefault("EyesFieldName", "Eyes", False))
        result.Add(New ConfigDefault("GenderFieldName", "Gender", False))
        result.Add(New ConfigDefault("HairFieldName", "Hair", False))
        result.Add(New ConfigDefault("HeightFieldName", "Height", False))
        result.Add(New ConfigDefault("WeightFieldName", "Weight", False))

        result.Add(New ConfigDefault("Membership Options", String.Empty, True))
        result.Add(New ConfigDefault("MembershipExpDateFieldName", "MembershipExp", False))
        result.Add(New ConfigDefault("MembershipWarnOnly", True, False))
        result.Add(New ConfigDefault("MembershipBlockItemAdds", False, False))
        result.Add(New ConfigDefault("PromptReplaceInvalidCustomerID", False, False))
        result.Add(New ConfigDefault("ValidCustomerIDMinLength", "8", False))
        result.Add(New ConfigDefault("ValidCustomerIDMaxLength", "12", False))
        result.Add(New ConfigDefault("NewMemberItemName", "New Membership", False))
        result.Add(New ConfigDefault("RenewalItemName", "Membership Renewal", False))
        result.Add(New ConfigDefault("PromptForRenewal", True, False))
        result.Add(New ConfigDefault("OnlyAllowMembersRewards", False, False))
        result.Add(New ConfigDefault("EnableMembersPriceLevel", True, False))
        result.Add(New ConfigDefault("MembershipPriceLevelName", "Custom price", False))

        result.Add(New ConfigDefault("Purchasing Limits", String.Empty, True))
        result.Add(New ConfigDefault("PurchasingLimitsDesignation", "By Item", False))
        result.Add(New ConfigDefault("PurchasingLimitsItemField", "Item Description", False))
        result.Add(New ConfigDefault("PurchasingLimitsItemComparator", "Starts With", False))
        result.Add(New ConfigDefault("PurchasingLimitsItemString", "Limited", False))
        result.Add(New ConfigDefault("EnableLimitNumber", False, False))
        result.Add(New ConfigDefault("PurchasingLimitsNumber", "1", False))
        result.Add(New ConfigDefault("PurchasingLimitsTimeLength", "Year", False))
        result.Add(New ConfigDefault("LimitToOnlyMembers", False, False))
        result.Add(New ConfigDefault("AllowOverrideLimitedPurchasing", True, False))

        ' These entries have no heading of their own, so they sit under the Purchasing Limits
        ' comment in the file.
        result.Add(New ConfigDefault("EnableCustomerDisplayIntegration", False, False))
        result.Add(New ConfigDefault("DialogTimeout", "30000", False))
        result.Add(New ConfigDefault("NewMemberPrompt", "We noticed you have not joined our membership program. Would you like to join today?", False))
        ' The {expirationDate} text is stored as is.
        result.Add(New ConfigDefault("RenewalMemberPrompt", "Your membership expired on {expirationDate}. Would you like to renew your membership today?", False))

        Return result
        '==========================================================================================
    End Function
End Module

' Shared helpers for a point-of-sale add-on: logging, cached assembly identity, date checks and
' formatting, XML reads, and a customer lookup dialog. WriteLog sends each message to the host
' logger held in posLogger when one is set, then always appends it through WriteLocalLog to a
' daily text file. WriteLocalLog creates its folder on first use through
' CheckIfSettingsDirectoryExists. ValidDate relies on GetDays for month lengths. PromptForCustomer
' runs a modal match dialog and then reads the user's chosen action and record from shared state.
Imports System.Threading

Module APP_Common

    Public Sub WriteLog(ByVal LogMessage As String, Optional ByVal LogSeverity As POSLoggerSeverity = POSLoggerSeverity.Info)
        ' Null or empty messages are dropped before either log is touched.
        If String.IsNullOrEmpty(LogMessage) Then Exit Sub

        ' The managed thread ID prefix lets interleaved entries from concurrent threads be told
        ' apart.
        LogMessage = String.Format("THREAD({0}) {1}", GetThreadID, LogMessage)

        Try
            If Not IsNothing(posLogger) Then
                Select Case LogSeverity
                    Case POSLoggerSeverity.Info
                        posLogger.Inform(LogMessage)
                    Case POSLoggerSeverity.Verbose
                        posLogger.Verbose(LogMessage)
                    Case POSLoggerSeverity.Debug
                        posLogger.Debug(LogMessage)
                    Case POSLoggerSeverity.Error
                        posLogger.Error(LogMessage)
                    Case POSLoggerSeverity.Fatal
                        posLogger.Fatal(LogMessage)
                    Case POSLoggerSeverity.Warning
                        posLogger.Warn(LogMessage)
                    ' Unknown skips the host logger, but the message still reaches the local file
                    ' below.
                    Case POSLoggerSeverity.Unknown
                        'do nothing
                    Case Else
                        posLogger.Inform("NO LOGGING CLASS SPECIFIED: " & LogMessage)
                End Select
            End If
        Catch ex As Exception
            ' WriteLocalLog swallows its own errors, so a failing host logger never throws out of
            ' WriteLog.
            WriteLocalLog("POS Log Call Failed: " & ex.ToString, POSLoggerSeverity.Error)
        End Try

        WriteLocalLog(LogMessage, LogSeverity)
    End Sub

    Enum POSLoggerSeverity
        Info = 1
        Verbose = 2
        Warning = 3
        [Error] = 4
        Debug = 5
        Fatal = 6
        Unknown = 7
    End Enum

    ''' <summary>
    ''' When this is Nothing, messages go only to the local file.
    ''' </summary>
    Public posLogger As Intuit.RSG.AddonContracts.Host.IPOSLogger
    ''' <summary>
    ''' Filled lazily by GetAssemblyVersion or GetAssemblyVersionString and then reused by both.
    ''' </summary>
    Public myAsmVersion As Version
    Public myAsmName As String

    Public Function GetAssemblyVersion() As Version
        If myAsmVersion Is Nothing Then
            myAsmVersion = Reflection.Assembly.GetExecutingAssembly.GetName.Version
        End If
        Return myAsmVersion
    End Function

    Public Function GetAssemblyVersionString() As String
        If myAsmVersion Is Nothing Then
            myAsmVersion = Reflection.Assembly.GetExecutingAssembly.GetName.Version
        End If
        Return String.Format("{0}.{1}.{2}.{3}", myAsmVersion.Major.ToString, myAsmVersion.Minor.ToString, myAsmVersion.Build, myAsmVersion.Revision.ToString)
    End Function

    Public Function GetAssemblyName() As String
        If String.IsNullOrEmpty(myAsmName) Then
            myAsmName = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        End If
        Return myAsmName
    End Function

    Function GetThreadID() As String
        Return Thread.CurrentThread.ManagedThreadId.ToString
    End Function

    Public Sub WriteLocalLog(ByVal LogMessage As String, Optional ByVal LogSeverity As POSLoggerSeverity = POSLoggerSeverity.Info)
        Try
            Dim tmpSev As String = LogSeverity.ToString
            Dim tmpFilename As String = String.Format("TotalCust.{0}.{1:0000}-{2:00}-{3:00}.txt", GetAssemblyVersion, Now.Year, Now.Month, Now.Day)
            Dim tmpPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Ability Business\Total Customer\"
            Dim tmpFullPath As String = tmpPath & tmpFilename

            CheckIfSettingsDirectoryExists(tmpPath)
            ' True appends, so each call adds one CRLF-terminated line.
            My.Computer.FileSystem.WriteAllText(tmpFullPath, String.Format("{0} --- {1} --- {2}{3}", Now.ToString, tmpSev.ToUpper, LogMessage, vbCrLf), True)

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Public Sub CheckIfSettingsDirectoryExists(ByVal FolderPath As String)
        Try
            ' The access rule is applied only when the folder is first created; existing folders
            ' keep their permissions.
            If Not My.Computer.FileSystem.DirectoryExists(FolderPath) Then
                My.Computer.FileSystem.CreateDirectory(FolderPath)

                Dim myAll As String = "Everyone"
                Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(FolderPath)
                Dim ds As New System.Security.AccessControl.DirectorySecurity

                ' Container and object inheritance carry the Everyone full-control rule to
                ' subfolders and files created later.
                ds.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(myAll, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit, System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow))

                di.SetAccessControl(ds)

            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Function ValidDate(ByVal mnth As String, ByVal dy As String, ByVal yr As String, ByVal IsFutureDate As Boolean) As Boolean
        Try
            If Not IsNumeric(mnth) Then Return False
            If Not IsNumeric(dy) Then Return False
            If Not IsNumeric(yr) Then Return False

            ' Month is range-checked before GetDays, so GetDays only sees months 1 to 12.
            If CType(mnth, Integer) > 12 Then Return False
            If CType(mnth, Integer) < 1 Then Return False

            If CType(dy, Integer) > GetDays(mnth, yr) Then Return False
            If CType(dy, Integer) < 1 Then Return False

            If CType(yr, Integer) < 1900 Then Return False


            Dim myTestDate As New Date(CType(yr, Integer), CType(mnth, Integer), CType(dy, Integer))

            If IsFutureDate Then
                ' Now includes the time, so a date equal to today counts as past: with
                ' IsFutureDate True, today's midnight is earlier than Now and the result is False.
                If myTestDate < Now() Then
                    Return False
                End If
            Else
                If myTestDate > Now() Then
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Failures are rethrown wrapped, with the method name as the message.
            Throw New System.Exception("Internal.APP_Common.ValidDate()", ex)
        End Try
        Return True
    End Function

    Private Function GetDays(ByVal mnth As String, ByVal yr As String) As Integer
        Try
            If CDbl(mnth) = 9 OrElse CDbl(mnth) = 4 OrElse CDbl(mnth) = 6 OrElse CDbl(mnth) = 11 Then Return 30
            If CDbl(mnth) = 2 Then
                ' Gregorian leap rule: 2000 gives 29, while 1900 is divisible by 100 but not 400
                ' and gives 28.
                If CDbl(yr) Mod 4 = 0 AndAlso (CDbl(yr) Mod 100 <> 0 OrElse CDbl(yr) Mod 400 = 0) Then
                    Return 29
                Else
                    Return 28
                End If
            End If

            Return 31

        Catch ex As Exception
            Throw New System.Exception("Internal.APP_Common.GetDays()", ex)
        End Try
    End Function

    Public Function IsNullXML(ByVal incoming As Xml.XmlNode, ByVal NullReturnValue As Object) As Object
        ' On Error Resume Next keeps any InnerText read failure from raising to the caller.
        On Error Resume Next
        If incoming Is Nothing Then Return NullReturnValue

        Return incoming.InnerText
    End Function

    Public Function FormatTextDate(ByVal incoming As Date, ByVal includeTime As Boolean) As String
        ' A time-only literal is day 1/1/0001, the default Date, so an unset date becomes a fixed
        ' 2000-01-01 placeholder.
        If incoming <> (#12:00:00 AM#) Then

            If includeTime Then
                ' Month 7 and minute 5 are padded to 07 and 05; this branch separates date and
                ' time with a space, while the placeholder below uses "T".
                Return String.Format("{0}-{1}-{2} {3}:{4}:{5}", incoming.Year, DoubleDigit(incoming.Month), DoubleDigit(incoming.Day), DoubleDigit(incoming.Hour), DoubleDigit(incoming.Minute), DoubleDigit(incoming.Second))
            Else
                Return String.Format("{0}-{1}-{2}", incoming.Year, DoubleDigit(incoming.Month), DoubleDigit(incoming.Day))
            End If

        Else
            If includeTime Then
                Return "2000-01-01T00:00:00"
            Else
                Return "2000-01-01"
            End If
        End If
    End Function

    Public Function DoubleDigit(ByVal incoming As String) As String
        ' Strings of two or more characters are returned untouched; "7" becomes "07" and ""
        ' becomes "00".
        If incoming.Length > 1 Then
            Return incoming
        Else
            Return incoming.PadLeft(2, "0")
        End If
    End Function

    Public Function DoubleDigit(ByVal incoming As Integer) As String
        If incoming > 9 Then
            Return incoming.ToString
        Else
            Return incoming.ToString.PadLeft(2, "0")
        End If
    End Function

    ''' <summary>
    ''' Returns the chosen CustomerID and sets CustomerListID through ByRef; vendor choices and
    ''' unrecognised actions return an empty string and set CustomerListID to 0.
    ''' </summary>
    Public Function PromptForCustomer(ByRef _POSservice As Intuit.RSG.AddonContracts.Host.IPOSService, ByRef CustomerListID As Long, idcard As IdentificationCard, ByVal origin As frmCustomerVendorMatch.FormType) As String

        Dim myReturn As String
        Dim myXMLReturn As Xml.XmlDocument = Nothing

        If CBool(APP_Config.cfgGet(configFileFullPath, "SearchForDriversLicNumber")) Then
            myXMLReturn = Nothing
        End If

        If myXMLReturn Is Nothing Then
            ' SearchDepth from the config file is passed with the scanned card to narrow the
            ' customer list shown in the dialog.
            myXMLReturn = APP_CommonQBPOSCalls.FilteredCustomerList(_POSservice, idcard, APP_Config.cfgGet(configFileFullPath, "SearchDepth"))
        End If

        CustomerVendorMatch = New frmCustomerVendorMatch
        CustomerVendorMatch.PreLoadMatchingCustomerList(myXMLReturn, idcard, origin)
        Display.CenterByHWND(POS_hWnd, CustomerVendorMatch, False, 0)
        ' The dialog is modal, so g_UserChosenAction and g_ChosenRecord are read only after it
        ' closes.
        CustomerVendorMatch.ShowDialog()

        ' LCase makes the action match case-insensitive.
        Select Case LCase(g_UserChosenAction)
            Case "usecustomer"
                myReturn = g_ChosenRecord.CustomerID
                CustomerListID = g_ChosenRecord.ListID


            Case "usevendor"
                MsgBox("Unable to apply this person to the receipt as they are a vendor")
                myReturn = String.Empty
                ' Assigning Nothing to a Long stores 0.
                CustomerListID = Nothing

            Case "updatecustomer"
                ' A ListID of "0" is handled as a new customer and added with the PersonalData
                ' setting; any other value updates the existing record.
                If g_ChosenRecord.ListID = "0" Then
                    APP_CommonQBPOSCalls.AddCutomerRecordFromCardScan(_POSservice, g_ChosenRecord, APP_Config.cfgGet(configFileFullPath, "PersonalData"))
                Else
                    APP_CommonQBPOSCalls.UpdateCutomerRecordFromCardScan(_POSservice, g_ChosenRecord)
                End If

                myReturn = g_ChosenRecord.CustomerID
                CustomerListID = g_ChosenRecord.ListID

            Case "updatevendor"
                MsgBox("Unable to apply this person to the receipt as they are a vendor, Record was still updated")
                myReturn = String.Empty
                CustomerListID = Nothing

            Case Else
                myReturn = String.Empty
                CustomerListID = Nothing

        End Select

        Return myReturn
    End Function

End Module

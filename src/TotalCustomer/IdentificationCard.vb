Public Class IdentificationCard

    ''' <summary>
    ''' Raw scan text kept by the magnetic-stripe and barcode parsers. Extract reads every barcode
    ''' field from here, not from a parameter, and BuildErrorStringForMagStripe inspects it after
    ''' ProcessAuto stores an unrecognised scan.
    ''' </summary>
    Private _scannedcarddata As String
    Private _firstname As String
    Private _middlename As String
    Private _lastname As String
    ''' <summary>
    ''' Display name. Parsers assemble it in different ways, but SetCase rebuilds it from the first,
    ''' middle and last names and replaces whatever a parser put here.
    ''' </summary>
    Private _fullname As String
    Private _addr1 As String
    Private _city As String
    Private _state As String
    ''' <summary>
    ''' Issuer code: the first six characters of track 2, or the six characters after the ANSI/AAMVA
    ''' header marker in a barcode. Several barcode fallbacks branch on its exact value.
    ''' </summary>
    Private _stateiso As String
    Private _zip As String
    Private _cardnumber As String
    ''' <summary>
    ''' Set only by ProcessManual, from the fourth pipe-separated piece. ResetSelf does not clear
    ''' it.
    ''' </summary>
    Private _Reason As String
    Private _gender As String
    Private _hair As String
    Private _eyes As String
    Private _height As String
    Private _weight As String
    ''' <summary>
    ''' Date fields hold Nothing, which for a Date is its minimum value, when no date could be read.
    ''' The code compares against Nothing to detect that case.
    ''' </summary>
    Private _birthdate As Date
    ''' <summary>
    ''' Filled from DBD by some barcode parsers. No property exposes it, and ResetSelf does not
    ''' clear it.
    ''' </summary>
    Private _issuedate As Date
    Private _expirationdate As Date
    ''' <summary>
    ''' True once a handler reaches its success path. ParseData never sets it back to False, so a
    ''' reused instance can keep True from an earlier scan.
    ''' </summary>
    Private _isprocessed As Boolean
    ''' <summary>
    ''' Whole years between the birth date and today, one less when this year's birthday is still
    ''' ahead. It is 0 when no birth date was read and 120 after an override.
    ''' </summary>
    Private _calculatedage As Integer
    ''' <summary>
    ''' Records how the data was obtained. The scan parsers leave it at AutoProcess; only the
    ''' manual, override and cancel handlers change it.
    ''' </summary>
    Private _AuthType As AuthType
    ''' <summary>
    ''' Name pieces split on "$", a space or a comma depending on the parser. The number of pieces
    ''' decides which piece becomes the first, middle or last name.
    ''' </summary>
    Private _namearray As String()
    Public Property VerificationRecordNumber As Long
    Private _complexion As String


#Region "Public Enumerations"
    ''' <summary>
    ''' Entry kinds reported through EntryType; ResetSelf and the constructor start every instance
    ''' at AutoProcess.
    ''' </summary>
    Public Enum AuthType
        AutoProcess
        ''' <summary>
        ''' MagStripe is an alias with the same underlying value as AutoProcess, so the two cannot
        ''' be told apart once stored.
        ''' </summary>
        MagStripe = AutoProcess
        ManualEntry
        Override
        Cancel
    End Enum
#End Region


#Region "Constructor"
    ''' <summary>
    ''' Starts from the same blank values that ResetSelf sets, so the string properties return empty
    ''' strings, not Nothing, before any parse.
    ''' </summary>
    Public Sub New()
        ResetSelf()
    End Sub
#End Region


#Region "Private Methods"
    ''' <summary>
    ''' Blanks the string fields, sets birth and expiration dates to Nothing, the age to 0 and the
    ''' entry type to AutoProcess. The issue date, manual reason, name array and
    ''' VerificationRecordNumber keep their values. The barcode parsers call it when the state or
    ''' issuer code contains track delimiter characters, and that also empties _scannedcarddata.
    ''' </summary>
    Private Sub ResetSelf()
        _scannedcarddata = String.Empty
        _firstname = String.Empty
        _middlename = String.Empty
        _lastname = String.Empty
        _fullname = String.Empty
        _addr1 = String.Empty
        _city = String.Empty
        _state = String.Empty
        _stateiso = String.Empty
        _zip = String.Empty
        _cardnumber = String.Empty
        _gender = String.Empty
        _hair = String.Empty
        _eyes = String.Empty
        _height = String.Empty
        _weight = String.Empty
        ' Nothing for a Date field is its minimum value, which is what the parsers and BuildDate
        ' test for as the unread case.
        _birthdate = Nothing
        _expirationdate = Nothing
        _AuthType = AuthType.AutoProcess
        _isprocessed = False
        _calculatedage = 0
        _complexion = String.Empty
    End Sub

    ''' <summary>
    ''' Public entry point. Command prefixes are tested before any scan logic, so command strings
    ''' never reach the blacklist check or the card parsers. Returns True when the chosen handler
    ''' succeeded, and False on any exception, including one from the configuration read. Fields are
    ''' not reset first, so values from a previous call remain on a reused instance unless the new
    ''' parse overwrites them.
    ''' </summary>
    Public Function ParseData(ByVal CardData As String, ByVal ManualRequiresExpiration As Boolean, ByVal ManualRequiresIDNo As Boolean, ByVal IsFromScanHandler As Boolean) As Boolean
        Try
            ' CBool raises when the LogIDCardScans setting cannot be converted to a Boolean; the
            ' outer Catch then returns False before any parsing is attempted.
            If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "LogIDCardScans")) Then WriteLastScan(CardData)
            'Strip Carriage Return from end of card data if necessary (Ascii value 13)
            If Asc(Right(CardData, 1)) = 13 Then CardData = Left(CardData, CardData.Length - 1)
            ' Returns False for empty input. The Asc call on the line above also raises on an
            ' empty string, and the outer Catch gives the same False result.
            If String.IsNullOrEmpty(CardData) Then Return False
            ' Replace removes every occurrence of the prefix, not only the leading one, before
            ' ProcessManual splits the rest on "|". The two Boolean flags pass through and decide
            ' whether an expiration date or ID number is required.
            If CardData.StartsWith("MANUAL::") Then Return ProcessManual(CardData.Replace("MANUAL::", String.Empty), ManualRequiresExpiration, ManualRequiresIDNo)
            If CardData.StartsWith("OVERRIDE::") Then Return ProcessOverride()
            If CardData.StartsWith("CANCEL::") Then Return ProcessCancel()

            ' The test file replaces the scanned data only when a debugger is attached and the
            ' file exists with non-empty content. A file error is ignored, and the real scan is
            ' used.
            Try 'Debugging only: the test file stands in for the scan while a debugger is attached.
                Dim TestFile = "c:\testid.txt"
                If Debugger.IsAttached AndAlso My.Computer.FileSystem.FileExists(TestFile) Then
                    Dim FileData As String = My.Computer.FileSystem.ReadAllText(TestFile)
                    If FileData <> String.Empty Then CardData = FileData
                End If
            Catch
            End Try
            ' Every input that is not a command goes through blacklist screening and format
            ' detection.
            Return ProcessAuto(CardData, IsFromScanHandler)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ParseData() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a message explaining a failed magnetic read from the stored raw scan. It reflects a
    ''' real scan only after ProcessAuto stored unrecognised text. The constructor and ResetSelf
    ''' leave _scannedcarddata empty, which produces the generic message.
    ''' </summary>
    Public Function BuildErrorStringForMagStripe() As String
        'THis function will return a string based on what is wrong with the scan that is suppose to be a magnetic stripe
        Dim ErrorInData As New System.Text.StringBuilder

        Try


            'Hmm, need to start looking into the scan to find out what is wrong.
            If _scannedcarddata.Contains("%E?;E?+E?") Then
                ' A track that failed to read appears as "E" between its start sentinel and "?",
                ' so "%E?;E?+E?" means all three tracks failed. The tests run from the longest
                ' pattern down because each shorter pattern is contained in the longer ones.
                ErrorInData.Append("Swipper failed to read all 3 tracks of the ID. ")
            ElseIf _scannedcarddata.Contains("%E?;E?") Then
                ErrorInData.Append("Swipper failed to read all 2 tracks of the ID. ")
            ElseIf _scannedcarddata.Contains("%E?") Then
                ErrorInData.Append("Swipper failed to read the first track of the ID. This program requires the first two tracks are read sucessfully. ")
            ElseIf _scannedcarddata.Contains(";E?") Then
                ErrorInData.Append("Swipper failed to read the second track of the ID. This program requires the first two tracks are read sucessfully. ")
            Else
                ' Any stored scan without an "E" track marker, including an empty one, gets this
                ' general message.
                ErrorInData.Append("Either there was a read error from the scanner, or the license format is not supported. ")
            End If

        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ParseData() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try

        Return ErrorInData.ToString

    End Function
    ''' <summary>
    ''' Writes the raw scan to a new file named after the current time to the second, so two scans
    ''' within the same second write to one file. The folder comes from the TCSettingsFolder setting
    ''' and is joined by plain concatenation, so the setting must already end with a path separator.
    ''' Every error is swallowed, so logging cannot stop a scan.
    ''' </summary>
    Private Sub WriteLastScan(ByVal LogMessage As String)
        Try
            ' Zero padding keeps the name fixed-width. For example, 9:05:07 in the morning
            ' produces "09.05.07" at the end, so the names sort by time.
            Dim LogFileName As String = String.Format("TotalCust Prev Scan {0:0000}-{1:00}-{2:00} {3:00}.{4:00}.{5:00}.txt", Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)
            Dim SettingsFolder As String = APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCSettingsFolder")
            Dim LogFileFullPath As String = SettingsFolder & LogFileName
            CheckIfSettingsDirectoryExists(SettingsFolder)
            ' The False argument overwrites any file of the same name instead of appending to it.
            My.Computer.FileSystem.WriteAllText(LogFileFullPath, LogMessage, False)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Chooses a parser from the shape of the scan, and the order of tests matters. 2D barcode
    ''' prefixes come first, then "^"/"$" track data, "^?;", the fixed 17/18- and 28-character
    ''' layouts, ";" plus "=", the Spanish consular labels, "bof!!", the ";$;" layout, and finally
    ''' any sentinel-wrapped track data. Because of this order, a 28-character scan that contains
    ''' ";" and "=" is read as the 28-character layout. An unmatched scan is stored raw and returns
    ''' False.
    ''' </summary>
    Private Function ProcessAuto(ByVal CardData As String, ByVal ISFromScanHandler As Boolean) As Boolean
        Try
            Dim ResultsItems As String = String.Empty
            ' CheckCardAgainstBlackList returns True when no blacklisted phrase was found, so
            ' parsing continues only on True.
            If CheckCardAgainstBlackList(CardData, ResultsItems, APP_Globals.BlackListFullPath) Then
                ' Both branches below return, so barcode-prefixed data never falls through to the
                ' magnetic tests.
                If CardData.StartsWith("@") OrElse CardData.StartsWith("ANSI") Then
                    ' Barcode data arriving through the scan handler is refused. After a
                    ' three-second pause the user is told to use the Scan ID button, g_cardstring
                    ' is set to "cancel", and True is returned, meaning the scan was handled, not
                    ' parsed.
                    If ISFromScanHandler Then
                        Threading.Thread.Sleep(3000)
                        MsgBox("The 2D barcode from an ID can not be scanned into the search bars. Please use the Scan ID button on the left.", MsgBoxStyle.OkOnly, "Ability Total Customer")
                        g_cardstring = "cancel"
                        Return True
                    Else
                        ' Data starting with "ANSI" but not "@" also comes here; every version
                        ' parser except AAMVA_2d_v03_2005 returns False for it.
                        Return Process2dBarcode(CardData)
                    End If
                End If

                ' Data with both "^" field separators and "$" name separators is treated as track
                ' 1 with or without later tracks. "^?;" marks the end of track 1 followed
                ' immediately by track 2.
                If CardData.Contains("^") AndAlso CardData.Contains("$") Then
                    'track 1 or 3's.  Has ^ and $ fields to parse out.
                    Return ProcessMagneticSwipe(CardData)
                ElseIf CardData.Contains("^?;") Then
                    'track 2 without track 3
                    Return ProcessMagneticSwipe(CardData)
                ElseIf CardData.Length = 17 Or CardData.Length = 18 Then
                    'track 2 business card
                    Dim DateString As String = Right(CardData, 8)
                    ' The last eight characters hold the birth date. A leading "19" or "20" is
                    ' read as CCYYMMDD and reordered to MM/DD/CCYY; anything else is read as
                    ' MMDDCCYY and only has slashes inserted.
                    If Left(DateString, 2) = "20" Or Left(DateString, 2) = "19" Then
                        ' For a CCYYMMDD tail, characters 5-6 are the month, 7-8 the day and 1-4
                        ' the year.
                        DateString = Mid(DateString, 5, 2) & "/" & Mid(DateString, 7, 2) & "/" & Left(DateString, 4)
                    Else
                        DateString = Left(DateString, 2) & "/" & Mid(DateString, 3, 2) & "/" & Mid(DateString, 5, 4)
                    End If

                    ' IsDate and CDate read the slashed string by the current culture's date
                    ' order, so a day-first culture would swap or reject the month and day.
                    If IsDate(DateString) Then
                        ' This layout stores the raw scan in g_cardstring; the 28-character layout
                        ' below does not.
                        g_cardstring = CardData
                        _birthdate = CDate(DateString)

                        ' Example: if the birth year is 24 years before this year and the birth
                        ' month and day are still ahead, the first line gives 24. AddYears(24)
                        ' then lands after today, so the age drops to 23.
                        _calculatedage = Date.Today.Year - _birthdate.Year
                        If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1


                        ' The card number is everything before the eight date characters: 9
                        ' characters for a 17-character scan and 10 for an 18-character one.
                        If CardData.Length = 17 Then
                            _cardnumber = Left(CardData, 9)
                        ElseIf CardData.Length = 18 Then
                            _cardnumber = Left(CardData, 10)
                        End If
                        Return True
                    Else
                        Return False
                    End If

                ElseIf CardData.Length = 28 Then
                    '3 track card.
                    'I have no idea how to read the data myself, but found a website with instructions on parsing
                    'https://www.drivershistory.com/card-data/

                    Dim DateString As String = Mid(CardData, 17, 2) & "/" & Mid(CardData, 19, 2) & "/" & Mid(CardData, 13, 4)
                    ' Characters 13-20 are read as CCYYMMDD for the birth date, and 21-28 the same
                    ' way for the expiration date. The first nine characters are the card number.
                    ' An invalid birth date rejects the scan, while an invalid expiration date is
                    ' only skipped.
                    If IsDate(DateString) Then
                        _birthdate = CDate(DateString)

                        DateString = Mid(CardData, 25, 2) & "/" & Mid(CardData, 27, 2) & "/" & Mid(CardData, 21, 4)
                        If IsDate(DateString) Then
                            _expirationdate = CDate(DateString)
                        End If


                        ' Unlike the 17/18 layout, _isprocessed is not set on this path or the one
                        ' above, although both return True.
                        _cardnumber = Left(CardData, 9)
                        _calculatedage = Date.Today.Year - _birthdate.Year
                        If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

                        Return True
                    Else
                        Return False
                    End If

                ElseIf CardData.Contains(";") And CardData.Contains("=") Then
                    'track 2 only has ; and = fields to parse.
                    Return ProcessMagneticSwipe(CardData)
                ElseIf CardData.IndexOf("estatura", 0, StringComparison.CurrentCultureIgnoreCase) > -1 AndAlso CardData.IndexOf("fec nac.", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    ' Both Spanish labels must be present, compared without regard to case, before
                    ' the consular layout is tried.
                    Return ProcessMexicanConsularCard(CardData)
                ElseIf CardData.IndexOf("bof!!", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    Return ProcessMexicanConsularCardV2(CardData)
                ElseIf CardData.Contains(";$;") Then
                    ' Only data containing ";$;" reaches the California layout, and only after
                    ' every earlier test failed.
                    Return ProcessCaliforniaCardData(CardData)
                ElseIf (CardData.StartsWith("%") Or CardData.StartsWith(";") Or CardData.StartsWith("+")) And CardData.EndsWith("?") Then
                    'User scanned in a card that was unable to parse, possibly one of the new cards that was their credit card.
                    Return ProcessMagneticSwipe(CardData)
                Else
                    ' Keeping the raw text lets BuildErrorStringForMagStripe explain the failure
                    ' after False is returned.
                    _scannedcarddata = CardData
                End If

                Return False
            Else
                ' The message lists each matched phrase followed by a space, in the order of the
                ' blacklist file.
                MsgBox("Black Listed Words / Phrases were Found in the scan of the card:" & ResultsItems)
                Return False
            End If
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessAuto() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the scan contains none of the phrases in the blacklist file, and False
    ''' when at least one matches, with the matches collected in ResultsString. A missing file is
    ''' created empty, which matches nothing. Matching is a case-insensitive substring test, so a
    ''' short phrase can match inside a longer word of the scan.
    ''' </summary>
    Private Function CheckCardAgainstBlackList(ByVal CardData As String, ByRef ResultsString As String, ByVal BlackListFileFullPath As String) As Boolean
        ResultsString = String.Empty

        If IO.File.Exists(BlackListFileFullPath) Then
            Dim objReader As New IO.StreamReader(BlackListFileFullPath)
            Dim allText As String = objReader.ReadToEnd()
            objReader.Close()
            objReader.Dispose()
            ' Splitting on CR alone leaves the LF of each CRLF pair at the start of the next line.
            ' Trim removes it below, and blank lines are skipped so an empty phrase cannot match
            ' every scan.
            Dim Lines() = allText.Split(vbCr)
            For linecounter = 0 To (Lines.Length - 1)
                If Lines(linecounter).Trim <> String.Empty Then
                    If CardData.ToLower.Contains(Lines(linecounter).Trim.ToLower) Then
                        ResultsString &= Lines(linecounter).Trim & " "
                    End If
                End If
            Next
        Else
            ' Dispose closes the handle returned by File.Create at once, so the new empty file is
            ' not held open.
            IO.File.Create(BlackListFileFullPath).Dispose()
        End If


        If ResultsString = String.Empty Then
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Marks the instance as processed with entry type Cancel; no parsed field is changed.
    ''' </summary>
    Private Function ProcessCancel() As Boolean
        Try
            _AuthType = AuthType.Cancel
            _isprocessed = True

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessOverride() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Marks the instance as processed as an override with an age of 120. No birth date or other
    ''' card data is read.
    ''' </summary>
    Private Function ProcessOverride() As Boolean
        Try
            _AuthType = AuthType.Override
            _isprocessed = True
            _calculatedage = 120

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessOverride() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Expects "birth|expiration|cardnumber|reason" after the MANUAL:: prefix is removed. The birth
    ''' date must convert or the call fails, and the expiration date is kept only when it is a valid
    ''' date. Fewer than four pieces raise an index error and give False. The required-field test
    ''' runs after the values are stored, so a False result still leaves the birth date, expiration
    ''' date, card number and reason on the instance.
    ''' </summary>
    Private Function ProcessManual(ByVal CardData As String, ByVal ManualRequiresExpiration As Boolean, ByVal ManualRequiresIDNo As Boolean) As Boolean
        Try
            ' Each Split call re-splits the whole string. Piece 0 goes through CDate, which raises
            ' on text that is not a date, so the call takes the Catch path and returns False.
            _birthdate = CDate(CardData.Split("|"c)(0))
            If IsDate(CardData.Split("|"c)(1)) Then _expirationdate = CDate(CardData.Split("|"c)(1))
            _cardnumber = CardData.Split("|"c)(2)
            _Reason = CardData.Split("|"c)(3)
            ' _expirationdate is still Nothing when piece 1 was blank or invalid, unless an
            ' earlier parse left a value there, and _cardnumber is empty when piece 2 was blank.
            ' The matching requirement flag turns either case into False.
            If (ManualRequiresExpiration AndAlso _expirationdate = Nothing) OrElse (ManualRequiresIDNo AndAlso _cardnumber = String.Empty) Then Return False
            _AuthType = AuthType.ManualEntry
            _isprocessed = True

            ' Same whole-year rule as the other parsers: subtract the years, then remove one if
            ' the birthday has not come yet this year.
            _calculatedage = Date.Today.Year - _birthdate.Year
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessManual() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads a text layout with Spanish labels. The text is lower-cased and cut at "dim" into a
    ''' personal section, and each value is the text between one label and the next in a fixed
    ''' order: "fec nac.", "estatura", "peso", "ojos", "cabello", "tez", "complexion". A second
    ''' section starting at "ofna" gives the city up to "id doc" and the card number after it. Any
    ''' exception returns False without being logged.
    ''' </summary>
    Private Function ProcessMexicanConsularCard(ByVal CardData As String) As Boolean
        Try
            Dim NewCardData As String = CardData.ToLower
            ' InStr is 1-based, so subtracting 1 gives the number of characters before "dim". If
            ' "dim" is absent, InStr returns 0, Substring gets a length of -1 and raises, and the
            ' method returns False before the Contains test below.
            Dim SubData As String = Trim(NewCardData.Substring(0, (InStr(NewCardData, "dim") - 1)))
            Dim ValueField As String = String.Empty
            Dim StartField As String = String.Empty
            Dim EndField As String = String.Empty
            Dim StartIndex As Integer = 0
            Dim EndIndex As Integer = 0

            If NewCardData.Contains("dim") Then
                SubData = Trim(NewCardData.Substring(0, (InStr(NewCardData, "dim") - 1)))
                ValueField = String.Empty
                StartField = "fec nac."
                StartIndex = InStr(SubData, StartField)
                If StartIndex > 0 Then
                    ' The text before "fec nac." is the name. Up to 30 characters all go to the
                    ' last name. For longer text the first 30 characters become the last name and
                    ' the rest, capped at 30, the first name.
                    If Trim(SubData.Substring(0, (StartIndex - 1))).Length > 30 Then
                        _lastname = Trim(SubData.Substring(0, (StartIndex - 1))).Substring(0, 30)
                        _firstname = Trim(SubData.Substring(0, (StartIndex - 1))).Substring(30)
                        If _firstname.Length > 30 Then _firstname = _firstname.Substring(0, 30)
                    Else
                        _lastname = Trim(SubData.Substring(0, (StartIndex - 1)))
                    End If
                End If

                EndField = "estatura"
                ' InStr returns a 1-based position, so adding the label length gives the 0-based
                ' index just past the label. InStr of the next label minus 1 is that label's
                ' 0-based start. Example: in "fec nac. x estatura", StartIndex is 1 + 8 = 9 and
                ' EndIndex is 12 - 1 = 11, so Substring(9, 2) is "x ", trimmed to "x".
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    ' The birth date is kept only when the text between the labels is a date in
                    ' the current culture's format; otherwise the previous value stays.
                    ValueField = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                    If IsDate(ValueField) Then _birthdate = CDate(ValueField)
                End If


                ' Each later field uses the previous end label as its start label, so the labels
                ' must appear in this order for the slices to line up.
                StartField = EndField
                EndField = "peso"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    ValueField = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                    ' Height and weight are kept only when numeric. Eyes, hair and complexion
                    ' below are kept as any text.
                    If IsNumeric(ValueField) Then _height = ValueField
                End If

                StartField = EndField
                EndField = "ojos"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    ValueField = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                    If IsNumeric(ValueField) Then _weight = ValueField
                End If

                StartField = EndField
                EndField = "cabello"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    _eyes = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                End If

                StartField = EndField
                EndField = "tez"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    _hair = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                End If

                StartField = EndField
                EndField = "complexion"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    _complexion = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                End If

                StartField = EndField
                EndField = ""
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    ValueField = Trim(SubData.Substring(StartIndex))
                End If
            End If


            If NewCardData.Contains("ofna") Then
                ' The office section starts at "ofna", and the slices below use the same
                ' label-to-label indexing on this new substring.
                SubData = Trim(NewCardData.Substring(InStr(NewCardData, "ofna") - 1))

                StartField = "ofna"
                EndField = "id doc"
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                EndIndex = (InStr(SubData, EndField) - 1)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    _city = Trim(SubData.Substring(StartIndex, EndIndex - StartIndex))
                End If

                StartField = EndField
                EndField = ""
                StartIndex = (InStr(SubData, StartField) + StartField.Length)
                If StartIndex > 0 AndAlso EndIndex > 0 Then
                    ' The card number is everything after "id doc", trimmed.
                    _cardnumber = Trim(SubData.Substring(StartIndex))
                End If
            End If


            ' Reached even when only some labels were found. Values that were not found keep
            ' whatever they held before.
            _isprocessed = True

            ' With no birth date the age is 0. The next line then compares Nothing plus zero years
            ' with today, which is never later, so the age stays 0.
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            ' Title-casing here also rebuilds the full name from the parsed parts.
            SetCase()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function ProcessMexicanConsularCardV2(ByVal CardData As String) As Boolean
        Try


            Return False
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessMexicanConsularCardV2() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Splits on ";" and expects the data from index 2 onward: card number, first, middle and last
    ''' name, birth date as MMDDCCYY, two address lines, city, state and a nine-character zip. A
    ''' missing field, a birth date shorter than eight characters or a zip shorter than nine raises
    ''' and gives False.
    ''' </summary>
    Private Function ProcessCaliforniaCardData(ByVal CardData As String) As Boolean
        Try
            'Expecting semicolon delimited data: card number, first, middle and last name, birth date, address, city, state and zip.
            Dim Fields() As String = CardData.Split(";"c)
            _cardnumber = Fields(2)
            _firstname = Fields(3)
            _middlename = Fields(4)
            _lastname = Fields(5)
            _fullname = _firstname & " " & _middlename & " " & _lastname
            ' The eight birth characters are cut into MM/DD/CCYY for CDate, which reads them by
            ' the current culture's date order.
            _birthdate = CDate(Fields(6).Substring(0, 2) & "/" & Fields(6).Substring(2, 2) & "/" & Fields(6).Substring(4, 4))
            _addr1 = Fields(7)

            ' A non-empty second address line is appended to the first with a single space.
            Dim Addr2 As String = Fields(8)
            If Addr2 <> String.Empty Then
                _addr1 = _addr1 & " " & Addr2
            End If


            _city = Fields(9)
            _state = Fields(10)
            ' A nine-character zip is kept whole unless its last four characters are "0000", in
            ' which case only the first five are kept. For example, "123450000" gives "12345".
            If Fields(11).Substring(5, 4) <> "0000" Then
                _zip = Fields(11)
            Else
                _zip = Fields(11).Substring(0, 5)
            End If


            _isprocessed = True

            _calculatedage = Date.Today.Year - _birthdate.Year
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            SetCase()

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessCaliforniaCardData() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the text between the first StartCharacter and the first EndCharacter after it. Both
    ''' delimiters are excluded, or only the start one is included when IncludeCharacters is True.
    ''' Returns Nothing when either character is absent. Example: Between("%AB?;12?", "%", "?",
    ''' False) gives "AB", and with ";" it gives "12". If the end character occurs only before the
    ''' start character, the length is negative; the resulting exception is logged and Nothing is
    ''' returned.
    ''' </summary>
    Private Function Between(ByVal str As String, ByVal StartCharacter As Char, ByVal EndCharacter As Char, ByVal IncludeCharacters As Boolean) As String
        Try
            Dim Results As String = Nothing
            If str.Contains(StartCharacter) And str.Contains(EndCharacter) Then
                If IncludeCharacters Then
                    Results = str.Substring(str.IndexOf(StartCharacter), str.IndexOf(EndCharacter, str.IndexOf(StartCharacter)) - str.IndexOf(StartCharacter))
                Else
                    Results = str.Substring(str.IndexOf(StartCharacter) + 1, str.IndexOf(EndCharacter, str.IndexOf(StartCharacter)) - str.IndexOf(StartCharacter) - 1)
                End If
            End If
            Return Results
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.Between() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Splits sentinel-delimited magnetic data into tracks and reads each by fixed positions. Track
    ''' 1 gives the state, city, name and address; track 2 the issuer code, card number and dates;
    ''' track 3 the zip, gender, height, weight, hair and eyes. A missing or failed track blanks
    ''' that track's fields without failing the call, so the method returns True whenever no
    ''' exception is raised, even if all three tracks are missing.
    ''' </summary>
    Private Function ProcessMagneticSwipe(ByVal CardData As String) As Boolean
        Dim Track1Data As String 'Full Name and Address
        Dim Track2Data As String 'DOB and License Number
        Dim Track3Data As String 'Sex, Height, Weight and Zip code.
        Try


            'The following code will break up the information into the 3 groups we expect.
            Track1Data = Between(CardData, "%", "?", False)
            ' Track 2 runs from ";" to the next "?". Track 3 runs from "#" or, when that gives
            ' nothing, from "+" to the next "?".
            Track2Data = Between(CardData, ";", "?", False)
            Track3Data = Between(CardData, "#", "?", False)
            If Track3Data = Nothing Then Track3Data = Between(CardData, "+", "?", False)

            ' Track 1 fields are separated by "^". Field 0 holds a two-letter state followed by
            ' the city, field 1 the name, and field 2 the address.
            Dim FieldArray() As String = If(Track1Data Is Nothing, New String() {}, Track1Data.Split("^"c))

            ' An empty track, or "E", which marks a track the reader failed on, blanks the name
            ' and address fields.
            If Track1Data Is Nothing OrElse Track1Data.Length = 0 Or Track1Data = "E" Then
                _state = String.Empty
                _city = String.Empty
                _addr1 = String.Empty
                _firstname = String.Empty
                _middlename = String.Empty
                _lastname = String.Empty
                _fullname = String.Empty
            ElseIf FieldArray.Length > 1 Then
                ' Example: field 0 "MNANYTOWN" gives the state "MN" and the city "ANYTOWN".
                _state = Mid(FieldArray(0), 1, 2)
                _city = Mid(FieldArray(0), 3)
                _addr1 = If(FieldArray.Length > 2, FieldArray(2), String.Empty)

                ' A name with "$" separators is split on "$" after one trailing "$" is dropped,
                ' which would otherwise add an empty last piece. A name without "$" is split on
                ' spaces.
                If FieldArray(1).Contains("$") Then
                    If Mid(FieldArray(1), Len(FieldArray(1))) = "$" Then
                        _namearray = Mid(FieldArray(1), 1, Len(FieldArray(1)) - 1).Split("$"c)
                    Else
                        _namearray = FieldArray(1).Split("$"c)
                    End If
                Else
                    _namearray = FieldArray(1).Split(" "c)
                End If


                ' With four pieces, the first two form the last name and the last two are the
                ' first and middle names. With three pieces, state "MN" reads first, middle, last
                ' in order, and every other state reads last, first, middle. Example:
                ' "LAST$FIRST$MIDDLE" outside MN gives first FIRST, middle MIDDLE, last LAST.
                If UBound(_namearray) = 3 Then
                    _firstname = _namearray(2)
                    _middlename = _namearray(3)
                    _lastname = _namearray(0) & " " & _namearray(1)
                    _fullname = String.Format("{0} {1} {2}", _firstname, _middlename, _lastname)
                ElseIf UBound(_namearray) = 2 Then
                    If _state.Equals("MN") Then
                        _firstname = _namearray(0)
                        _middlename = _namearray(1)
                        _lastname = _namearray(2)
                    Else
                        _firstname = _namearray(1)
                        _middlename = _namearray(2)
                        _lastname = _namearray(0)
                    End If

                    _fullname = String.Format("{0} {1} {2}", _firstname, _middlename, _lastname)
                ElseIf UBound(_namearray) = 1 Then
                    If _state.Equals("MN") Then
                        _firstname = _namearray(0)
                        _lastname = _namearray(1)
                    Else
                        _firstname = _namearray(1)
                        _lastname = _namearray(0)
                    End If
                    _fullname = String.Format("{0} {1}", _firstname, _lastname)
                Else
                    ' A single piece, or five or more, is kept whole as the last name with "$"
                    ' turned into spaces.
                    _lastname = FieldArray(1).Replace("$", " ")
                    _fullname = _lastname
                End If
            Else
                _state = String.Empty
                _city = String.Empty
                _addr1 = String.Empty
                _firstname = String.Empty
                _middlename = String.Empty
                _lastname = String.Empty
                _fullname = String.Empty
            End If

            ' Track 2 follows the same rule: empty or "E" clears the issuer code, card number and
            ' both dates.
            If Track2Data Is Nothing OrElse Track2Data.Length = 0 Or Track2Data = "E" Then
                _stateiso = String.Empty
                _cardnumber = String.Empty
                _expirationdate = Nothing
                _birthdate = Nothing
            Else
                ' The first six characters are the issuer code. The card number starts at
                ' character 7, and for most states it runs up to the "=" separator.
                _stateiso = Mid(Track2Data, 1, 6)

                ' For OH, two 2-digit groups become letters, followed by six digits: "0102" then
                ' "123456" gives "AB123456". For CA, one 2-digit group becomes a letter, followed
                ' by seven digits. Both tests use _state from track 1, so a swipe without track 1
                ' always uses the "=" rule.
                If _state.Equals("OH") Then
                    _cardnumber = NumberToLetter(Mid(Track2Data, 7, 2)) & NumberToLetter(Mid(Track2Data, 9, 2)) & Mid(Track2Data, 11, 6)
                ElseIf _state.Equals("CA") Then
                    _cardnumber = NumberToLetter(Mid(Track2Data, 7, 2)) & Mid(Track2Data, 9, 7)
                Else
                    ' With no "=", InStr returns 0 and the length becomes -7, which makes Mid
                    ' raise and the whole swipe return False.
                    _cardnumber = Mid(Track2Data, 7, InStr(Track2Data, "=") - 7)
                End If

                ' After "=" come the two-digit expiration year (prefixed with "20"), the two-digit
                ' expiration month, the four-digit birth year, the two-digit birth month and the
                ' two-digit birth day.
                Dim ExpYear As String = "20" & Mid(Track2Data, InStr(Track2Data, "=") + 1, 2)
                Dim ExpMonth As String = Mid(Track2Data, InStr(Track2Data, "=") + 3, 2)
                Dim BirthYear As String = Mid(Track2Data, InStr(Track2Data, "=") + 5, 4)
                Dim BirthMonth As String
                BirthMonth = Mid(Track2Data, InStr(Track2Data, "=") + 9, 2)
                Dim BirthDay As String = Mid(Track2Data, InStr(Track2Data, "=") + 11, 2)
                ' A birth month of "99" is replaced by the expiration month.
                If BirthMonth.Equals("99") Then BirthMonth = ExpMonth


                ' The expiration day is taken from the birth day. A combination that is not a
                ' valid date leaves the previous value of either date in place.
                If IsDate(ExpMonth & "/" & BirthDay & "/" & ExpYear) Then _expirationdate = CDate(ExpMonth & "/" & BirthDay & "/" & ExpYear)
                If IsDate(BirthMonth & "/" & BirthDay & "/" & BirthYear) Then _birthdate = CDate(BirthMonth & "/" & BirthDay & "/" & BirthYear)
            End If

            ' A missing or failed track 3 sets the descriptive fields to "n/a" and the zip to
            ' empty.
            If Track3Data Is Nothing OrElse Track3Data.Length = 0 Or Track3Data = "E" Then
                _gender = "n/a"
                _hair = "n/a"
                _eyes = "n/a"
                _height = "n/a"
                _weight = "n/a"
                _zip = String.Empty
            Else
                ' The zip is the five characters from position 3. If that position holds "!", the
                ' zip is read one character later.
                _zip = Mid(Track3Data, 3, 5)
                If Mid(_zip, 1, 1) = "!" Then
                    _zip = Mid(Track3Data, 4, 5)
                End If

                ' Substring(29, 1) is the 30th character and raises when track 3 is shorter, which
                ' sends the whole swipe to the Catch. An "m" in either case or a "1" gives "Male",
                ' and any other character gives "Female"; the barcode parsers use "M" and "F"
                ' instead.
                Dim GenderCode As String = Track3Data.Substring(29, 1)
                If GenderCode.ToLower.StartsWith("m") OrElse GenderCode.StartsWith("1") Then
                    _gender = "Male"
                Else
                    _gender = "Female"
                End If

                ' Example: characters 31-33 "511" give 5' 11" with Chr(34) as the inch mark.
                ' Characters 34-36 "180" give "180lbs", and hair and eyes are the three-character
                ' codes at 37 and 40.
                _height = Mid(Track3Data, 31, 1) & "' " & Mid(Track3Data, 32, 2) & Chr(34)
                _weight = Mid(Track3Data, 34, 3) & "lbs"
                _hair = Mid(Track3Data, 37, 3)
                _eyes = Mid(Track3Data, 40, 3)
            End If

            _isprocessed = True

            ' A swipe whose track 2 was missing or unreadable leaves the birth date at Nothing,
            ' and the age is then 0.
            If _birthdate <> Nothing Then
                _calculatedage = Date.Today.Year - _birthdate.Year
                If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1
            Else
                _calculatedage = 0
            End If

            SetCase()

            Return True


        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.ProcessMagneticSwipe() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            ' The raw card data is also logged at debug severity so a failed swipe can be
            ' reproduced from the log.
            WriteLog("QBPOSAddon.IdentificationCard.ProcessMagneticSwipe(Failed to Parse) --- " & CardData, APP_Common.POSLoggerSeverity.Debug)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Dispatches on the two-character version read from the barcode header. "06", any unlisted
    ''' version, and an empty version from data without a recognised header all go to
    ''' AAMVA_2d_v05_2011.
    ''' </summary>
    Private Function Process2dBarcode(ByVal CardData As String) As Boolean
        Try
            Select Case get2dVersion(CardData)
                Case "01" : Return AAMVA_2d_v01_2000(CardData)
                Case "02" : Return AAMVA_2d_v02_2003(CardData)
                Case "03" : Return AAMVA_2d_v03_2005(CardData)
                Case "04" : Return AAMVA_2d_v04_2009(CardData)
                Case "05" : Return AAMVA_2d_v05_2010(CardData)
                Case "06" : Return AAMVA_2d_v05_2011(CardData)
                Case "09" : Return AAMVA_2d_v09_2016(CardData)
                Case Else : Return AAMVA_2d_v05_2011(CardData)
            End Select
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.Process2dBarcode() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads the two-character version number at a fixed offset from the first header marker found.
    ''' "ANSI " is tested before "ANSI" so the spaced form wins, and the lower-case "ansi " is
    ''' tested last. Returns an empty string when no marker matches.
    ''' </summary>
    Private Function get2dVersion(ByVal CardData As String) As String
        'AAMVA 2D Card Data format versions
        '01: 2000
        '02: 2003	
        '03: 2005
        '04: 2009
        '05: 2010
        '06: 2011
        '09: 2016

        Dim VersionNumber As String = String.Empty
        Try


            If CardData.Contains("ANSI ") Then
                ' Offset 11 from "ANSI " skips the five marker characters and the six characters
                ' the parsers read as the issuer code (InStr + 5, length 6), landing on the two
                ' version digits.
                VersionNumber = Mid(CardData, InStr(CardData, "ANSI ") + 11, 2)
            ElseIf CardData.Contains("ANSI") Then
                VersionNumber = Mid(CardData, InStr(CardData, "ANSI") + 12, 2)
            ElseIf CardData.Contains("AAMVA") Then
                VersionNumber = Mid(CardData, InStr(CardData, "AAMVA") + 11, 2)
            ElseIf CardData.Contains("ansi ") Then
                VersionNumber = Mid(CardData, InStr(CardData, "ansi ") + 11, 2)
            End If



            Return VersionNumber

        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.get2dVersion() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Oldest layout. Takes the issuer code from the header, adds line breaks for one issuer's
    ''' unbroken data, then reads the name, address, dates and description through Extract by field
    ''' code, using alternate codes for particular issuer codes. The name comes from a single DAA
    ''' field split on commas or spaces. On success it marks the instance processed, computes the
    ''' age and applies SetCase.
    ''' </summary>
    Private Function AAMVA_2d_v01_2000(ByVal CardData As String) As Boolean
        '**********************************************************************************************
        'AAMVA 2D Card Data format version 01: 2000
        '**********************************************************************************************
        Dim TempString As String

        Try

            ' Must be set before any Extract call, because Extract reads this field, not the
            ' parameter.
            _scannedcarddata = CardData

            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                ' ProcessAuto also sends data that starts with "ANSI" here; it fails this test and
                ' returns False.
                Return False
            End If

            TempString = String.Empty


            ' The issuer code is the six characters right after whichever header marker is found
            ' first.
            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("ANSI") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI") + 4, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If


            ' Data with issuer code 360040 gets line breaks inserted before its field codes, so
            ' Extract can find each code at the start of a line.
            If _stateiso = "360040" Then
                _scannedcarddata = CorrectNCLiceScan(_scannedcarddata)
            End If

            'Get State
            Extract("DAJ", _state)
            ' When DAJ is absent, DAO is tried for three issuer codes, and two other codes get a
            ' fixed state.
            If (_state = String.Empty) And _stateiso = "360290" Then Extract("DAO", _state)
            If (_state = String.Empty) And _stateiso = "360180" Then Extract("DAO", _state)
            If (_state = String.Empty) And _stateiso = "360040" Then Extract("DAO", _state)

            If (_state = String.Empty) And _stateiso = "636035" Then _state = "IL"
            If (_state = String.Empty) And _stateiso = "636038" Then _state = "MN"


            Extract("DAA", _fullname)

            ' The number of commas in DAA picks the layout: UBound 3 means four pieces, 2 three, 1
            ' two, and 0 means no comma, in which case the name is split on spaces.
            _namearray = _fullname.Split(","c)


            If UBound(_namearray) = 3 Then

                ' Four pieces use a state-specific order. "mo" joins pieces 0 and 3 as the last
                ' name, "ne" and "ms" use piece 0 alone, and every other state joins pieces 0 and
                ' 1.
                If _state.ToLower = "mo" Then
                    _firstname = _namearray(1)
                    _middlename = _namearray(2)
                    _lastname = _namearray(0) & " " & _namearray(3)
                    _fullname = _firstname & " " & _middlename & " " & _lastname
                ElseIf (_state.ToLower = "ne") Or (_state.ToLower = "ms") Then
                    _firstname = _namearray(1)
                    _middlename = _namearray(2)
                    _lastname = _namearray(0)
                    _fullname = _firstname & " " & _middlename & " " & _lastname
                Else
                    _firstname = _namearray(2)
                    _middlename = _namearray(3)
                    _lastname = _namearray(0) & " " & _namearray(1)
                    _fullname = _firstname & " " & _middlename & " " & _lastname
                End If
            ElseIf UBound(_namearray) = 2 Then
                ' Three comma pieces are last, first, middle, and two are last, first. Example:
                ' "LAST,FIRST,MIDDLE" gives the full name "FIRST MIDDLE LAST".
                _firstname = _namearray(1)
                _middlename = _namearray(2)
                _lastname = _namearray(0)
                _fullname = _firstname & " " & _middlename & " " & _lastname
            ElseIf UBound(_namearray) = 1 Then
                _firstname = _namearray(1)
                _lastname = _namearray(0)
                _fullname = _firstname & " " & _lastname
            ElseIf UBound(_namearray) = 0 Then
                ' Without commas the name is read in natural order. Three space-separated words
                ' are first, middle, last; two are first, last; anything else becomes the last
                ' name.
                _namearray = _fullname.Split(" "c)


                If UBound(_namearray) = 2 Then
                    _firstname = _namearray(0)
                    _middlename = _namearray(1)
                    _lastname = _namearray(2)
                    _fullname = _firstname & " " & _middlename & " " & _lastname
                ElseIf UBound(_namearray) = 1 Then
                    _firstname = _namearray(0)
                    _middlename = String.Empty
                    _lastname = _namearray(1)
                    _fullname = _firstname & " " & _lastname
                Else
                    _lastname = _fullname
                End If
            Else
                ' Five or more comma pieces are kept whole, with the commas replaced by spaces.
                _lastname = _fullname.Replace(",", " ")
                _fullname = _lastname
            End If

            ' And binds tighter than Or, so this reads as an empty name with issuer code 360180,
            ' or an empty name with 360040. Only then are the separate DAB, DAC and DAD parts
            ' used.
            If (_fullname.Trim = String.Empty) And _stateiso = "360180" Or (_fullname.Trim = String.Empty) And _stateiso = "360040" Then
                Extract("DAB", _firstname)
                Extract("DAC", _middlename)
                Extract("DAD", _lastname)
                Dim tempsb As New System.Text.StringBuilder

                ' Parts are joined with one space each and empty parts are skipped, so a missing
                ' middle name leaves no double space.
                If _firstname <> String.Empty Then tempsb.Append(_firstname)
                If _firstname.Length > 0 Then tempsb.Append(" ")
                If _middlename <> String.Empty Then tempsb.Append(_middlename)
                If _middlename.Length > 0 Then tempsb.Append(" ")
                If _lastname <> String.Empty Then tempsb.Append(_lastname)

                _fullname = tempsb.ToString

            End If

            ' Address, city and zip each fall back to an alternate code (DAL, DAN, DAP) for
            ' specific issuer codes when the primary code is absent.
            Extract("DAG", _addr1)

            If (_addr1 = String.Empty) And (_stateiso = "636029") Then Extract("DAL", _addr1)
            If (_addr1 = String.Empty) And (_stateiso = "360290") Then Extract("DAL", _addr1)
            If (_addr1 = String.Empty) And (_stateiso = "360180") Then Extract("DAL", _addr1)
            If (_addr1 = String.Empty) And (_stateiso = "360040") Then Extract("DAL", _addr1)

            Extract("DAI", _city)


            If (_city = String.Empty) And (_stateiso = "360290") Then Extract("DAN", _city)
            If (_city = String.Empty) And (_stateiso = "360180") Then Extract("DAN", _city)
            If (_city = String.Empty) And (_stateiso = "360040") Then Extract("DAN", _city)

            Extract("DAK", _zip)

            If (_zip = String.Empty) And (_stateiso = "360290") Then Extract("DAP", _zip)
            If (_zip = String.Empty) And (_stateiso = "360180") Then Extract("DAP", _zip)
            If (_zip = String.Empty) And (_stateiso = "360040") Then Extract("DAP", _zip)

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            ' BuildDate returns Nothing for a missing or unreadable expiration date. On the
            ' birth-date read below, the True flag also rejects a date in the future.
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            _birthdate = BuildDate(TempString, True)


            If _birthdate = Nothing Then
                If TempString.Contains("99") Then
                    If _expirationdate.Equals(Nothing) Then
                        TempString = CStr(Date.MinValue)
                    Else
                        TempString.Replace("99", _expirationdate.Month.ToString)
                        _birthdate = BuildDate(TempString, True)
                        If _birthdate = Nothing Then TempString = CStr(Date.MinValue)
                    End If
                End If
            End If
            Extract("DBD", TempString)
            ' The issue date is stored but is not exposed by any property.
            _issuedate = BuildDate(TempString, False)

            Extract("DBC", _gender)
            ' Gender becomes "M" for "1" or "m", "n/a" when absent, and "F" for any other value,
            ' including an unknown code.
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            Extract("DAU", _height)
            ' Three digits are feet followed by two-digit inches: "511" gives 5'11" with a closing
            ' double quote. Four digits are split two and two. Any other length falls back to DAV
            ' in centimetres, or "n/a".
            If _height.Length = 3 Then
                _height = Mid(_height, 1, 1) & "'" & Mid(_height, 2, 2) & Chr(34)
            ElseIf _height.Length = 4 Then
                _height = Mid(_height, 1, 2) & "'" & Mid(_height, 3, 2) & Chr(34)
            Else ' CA and CT apparently uses cm for height.  Not sure where you would break that down correctly.
                Extract("DAV", _height)
                If _height.Length > 0 Then
                    _height &= " cm"
                Else
                    _height = "n/a"
                End If
            End If

            ' Weight is tried in pounds from DAW, then in kilograms from DAX, with the unit
            ' appended; otherwise it is "n/a".
            Extract("DAW", _weight)
            If _weight.Length > 0 Then
                _weight &= " lbs"
            Else
                Extract("DAX", _weight)
                If _weight.Length > 0 Then
                    _weight &= " kg"
                Else
                    _weight = "n/a"
                End If

            End If


            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"

            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"

            ' Track sentinel characters in the state or issuer code mean the text was
            ' magnetic-stripe data, not a barcode. The instance is then cleared and False is
            ' returned.
            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If

            _isprocessed = True
            ' A missing birth date gives an age of 0; otherwise whole years, one less when the
            ' birthday has not yet come this year.
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            SetCase()
            Return True

        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v01_2000() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Takes the last name from DCS, appends DCU as a suffix unless it reads "none", and takes the
    ''' given names from DCT. For one issuer code it falls back to DAB-DAE parts, and after that to
    ''' the comma-separated DAA name. The zip, weight code and height get extra normalisation; the
    ''' rest follows AAMVA_2d_v01_2000.
    ''' </summary>
    Private Function AAMVA_2d_v02_2003(ByVal CardData As String) As Boolean
        Try

            '- State initials field is at a different location
            '- State Name was added field DAJ
            '- Truncated Last Name Added to Standard ID Format field DCT and DCU no more concatenation of last name
            '- compression status replaced by endorsements

            Dim TempString As String
            Dim TempReturn As String

            _scannedcarddata = CardData

            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                Return False
            End If


            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If


            '-Parameter code modifications due to specifications 
            '  removed from the middle name for Standard ID Format field
            '  DCT - TRUNCATED LAST NAME this field will now contain the remaining last name if it was greater than 40 characters
            '  DCU - Suffix this field has been totally revised

            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            If TempReturn.Length > 0 AndAlso TempReturn.ToLower <> "none" Then
                _lastname &= " " & TempReturn
            End If

            Extract("DCT", TempReturn)
            ' DCT is split on spaces: the first word becomes the first name and the second the
            ' middle name, and any further words stay out of both fields. _fullname below uses the
            ' whole DCT text until SetCase rebuilds it from the parts.
            If TempReturn.Contains(" ") Then
                _firstname = TempReturn.Split(" "c)(0)
                _middlename = TempReturn.Split(" "c)(1)
            Else
                _firstname = TempReturn
            End If
            ' The joining space is always present, so the emptiness tests below trim before
            ' comparing.
            _fullname = TempReturn & " " & _lastname

            ' For issuer code 636041 with no DCS or DCT, DAB is the last name, DAE a suffix, DAC
            ' the first name and DAD the middle name, joined as first middle last suffix.
            If (_fullname.Trim = String.Empty) And _stateiso = "636041" Then
                Extract("DAB", _lastname)
                Extract("DAE", TempReturn)
                Extract("DAC", _firstname)
                Extract("DAD", _middlename)
                Dim tempsb As New System.Text.StringBuilder


                If _firstname <> String.Empty Then tempsb.Append(_firstname)
                If _firstname.Length > 0 Then tempsb.Append(" ")
                If _middlename <> String.Empty Then tempsb.Append(_middlename)
                If _middlename.Length > 0 Then tempsb.Append(" ")
                If _lastname <> String.Empty Then tempsb.Append(_lastname)
                If _lastname.Length > 0 Then tempsb.Append(" ")
                If TempReturn <> String.Empty Then tempsb.Append(TempReturn)

                _fullname = tempsb.ToString

            End If

            ' Only when the name is still empty is the single DAA field parsed, with the same
            ' comma and space rules as the version 01 parser.
            If _fullname.Trim() = String.Empty Then
                Extract("DAA", _fullname)

                _namearray = _fullname.Split(","c)


                If UBound(_namearray) = 3 Then

                    If _state.ToLower = "mo" Then
                        _firstname = _namearray(1)
                        _middlename = _namearray(2)
                        _lastname = _namearray(0) & " " & _namearray(3)
                        _fullname = _firstname & " " & _middlename & " " & _lastname
                    ElseIf (_state.ToLower = "ne") Or (_state.ToLower = "ms") Then
                        _firstname = _namearray(1)
                        _middlename = _namearray(2)
                        _lastname = _namearray(0)
                        _fullname = _firstname & " " & _middlename & " " & _lastname
                    Else
                        _firstname = _namearray(2)
                        _middlename = _namearray(3)
                        _lastname = _namearray(0) & " " & _namearray(1)
                        _fullname = _firstname & " " & _middlename & " " & _lastname
                    End If
                ElseIf UBound(_namearray) = 2 Then
                    _firstname = _namearray(1)
                    _middlename = _namearray(2)
                    _lastname = _namearray(0)
                    _fullname = _firstname & " " & _middlename & " " & _lastname
                ElseIf UBound(_namearray) = 1 Then
                    _firstname = _namearray(1)
                    _lastname = _namearray(0)
                    _fullname = _firstname & " " & _lastname
                ElseIf UBound(_namearray) = 0 Then
                    _namearray = _fullname.Split(" "c)


                    If UBound(_namearray) = 2 Then
                        _firstname = _namearray(0)
                        _middlename = _namearray(1)
                        _lastname = _namearray(2)
                        _fullname = _firstname & " " & _middlename & " " & _lastname
                    ElseIf UBound(_namearray) = 1 Then
                        _firstname = _namearray(0)
                        _middlename = String.Empty
                        _lastname = _namearray(1)
                        _fullname = _firstname & " " & _lastname
                    Else
                        _lastname = _fullname
                    End If
                Else
                    _lastname = _fullname.Replace(",", " ")
                    _fullname = _lastname
                End If
            End If

            Extract("DAG", _addr1)
            '-State code modifications moved to DAJ from DAO
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)

            ' A zip longer than five digits whose trailing digits are all zero is cut to five:
            ' "123450000" becomes "12345". "123456789" and any non-numeric zip stay as read.
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            ' The True flag makes BuildDate reject a birth date on or after the current moment.
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            ' A missing DAU becomes "n/a" at once, so only three- and four-character heights are
            ' reformatted below.
            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"

            ' Example: "511" gives 5'11" with a closing double quote. Values of other lengths,
            ' such as one that carries units, are kept as read.
            If _height.Length = 3 Then
                _height = Mid(_height, 1, 1) & "'" & Mid(_height, 2, 2) & Chr(34)
            ElseIf _height.Length = 4 Then
                _height = Mid(_height, 1, 2) & "'" & Mid(_height, 3, 2) & Chr(34)
            ElseIf _height.Length = 0 Then ' CA and CT apparently uses cm for height.  Not sure where you would break that down correctly.
                Extract("DAV", _height)
                If _height.Length > 0 Then
                    _height &= " cm"
                Else
                    _height = "n/a"
                End If
            End If


            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            ' DCE is a single-digit weight-range code. Each digit is replaced by its range text,
            ' and anything else, including an empty field, becomes "n/a".
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select
            ' When no range code was given, two issuer codes fall back to a direct weight. 636041
            ' keeps DAW as read, possibly empty. 636035 tries DAW in pounds, then DAX in
            ' kilograms, then "n/a".
            If _weight = "n/a" Then
                Select Case _stateiso
                    Case "636041"
                        Extract("DAW", _weight)
                    Case "636035"
                        Extract("DAW", _weight)
                        If _weight.Length > 0 Then
                            _weight &= " lbs"
                        Else
                            Extract("DAX", _weight)
                            If _weight.Length > 0 Then
                                _weight &= " kg"
                            Else
                                _weight = "n/a"
                            End If

                        End If
                End Select
            End If

            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"

            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"

            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If

            _isprocessed = True
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            SetCase()

            Return True


        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v02_2003() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Reads the same field codes as the 2003 parser without its name and weight fallbacks, and
    ''' also reads the issue date. It does not require the data to start with "@", and the DAU
    ''' height is kept as read.
    ''' </summary>
    Private Function AAMVA_2d_v03_2005(ByVal CardData As String) As Boolean
        Try

            '- Standard ID format changes
            '- Additional fields added have minimal impact
            '- After last name is the suffix and should be appended to last name if it is less than or equals 5 characters
            '- DCU changed to name suffix

            Dim TempString As String
            Dim TempReturn As String

            ' With no "@" test, this parser also accepts data that only starts with "ANSI", as
            ' long as a header marker is found below.
            _scannedcarddata = CardData
            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If

            '-Parameter code modifications due to specifications 
            '  removed from the middle name for Standard ID Format field
            '  DCT - TRUNCATED LAST NAME this field will now contain the remaining last name if it was greater than 40 characters
            '  DCU - Suffix this field has been totally revised

            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            ' The suffix is appended when it is non-empty and not "none", compared without regard
            ' to case.
            If TempReturn.ToLower <> "none" And TempReturn.Length > 0 Then
                _lastname &= " " & TempReturn
            End If

            Extract("DCT", TempReturn)
            If TempReturn.Contains(" ") Then
                _firstname = TempReturn.Split(" "c)(0)
                _middlename = TempReturn.Split(" "c)(1)
            Else
                _firstname = TempReturn
            End If
            _fullname = TempReturn & " " & _lastname

            Extract("DAG", _addr1)
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If


            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            ' The issue date is read between the expiration and birth dates; each read overwrites
            ' TempString, so the order only decides which date string BuildDate sees.
            Extract("DBD", TempString)
            _issuedate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            ' Unlike the 2003 parser, the raw DAU value is not converted to feet and inches.
            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"


            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select

            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"

            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"


            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If

            _isprocessed = True

            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            SetCase()

            Return True

        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v03_2005() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Given names now come from the separate DAC and DAD fields, and the full name is first,
    ''' middle if present, and last. When DCE gives no range code, issuer code 636037 falls back to
    ''' the raw DAW weight.
    ''' </summary>
    Private Function AAMVA_2d_v04_2009(ByVal CardData As String) As Boolean
        Try

            '-Parameter code modifications due to specifications because of ambiguity
            '  in determining suffix from DCU only, DCU will now always contain the
            '   actual name suffix.

            Dim TempString As String
            Dim TempReturn As String

            _scannedcarddata = CardData
            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                Return False
            End If

            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If

            '-Parameter code modifications due to specifications 
            '  removed from the middle name for Standard ID Format field
            '  DCT - TRUNCATED LAST NAME this field will now contain the remaining last name if it was greater than 40 characters
            '  DCU - Suffix this field has been totally revised                                    


            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            If TempReturn.Length > 0 AndAlso TempReturn.ToLower <> "none" Then
                _lastname &= " " & TempReturn
            End If

            ' DAC and DAD are read directly, with no DCT or DAA fallback, so a barcode without
            ' them leaves the given names empty.
            Extract("DAC", _firstname)
            Extract("DAD", _middlename)

            ' The middle name is left out when empty, so the full name has single spaces.
            If _middlename.Length > 0 Then
                _fullname = _firstname & " " & _middlename & " " & _lastname
            Else
                _fullname = _firstname & " " & _lastname
            End If


            Extract("DAG", _addr1)
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"


            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select


            ' The DAW value is stored exactly as read, with no unit appended.
            If (_weight = "n/a") And _stateiso = "636037" Then
                Extract("DAW", _weight)
            End If
            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"

            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"


            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If


            _isprocessed = True

            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1

            SetCase()

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v04_2009() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Same steps as the 2009 parser, without the issuer-specific weight fallback.
    ''' </summary>
    Private Function AAMVA_2d_v05_2010(ByVal CardData As String) As Boolean
        Try

            '-Parameter code modifications due to specifications 
            '  DCU now contains only the suffix (Sr, Jr, II, III,...etc)

            Dim TempString As String
            Dim TempReturn As String

            _scannedcarddata = CardData
            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                Return False
            End If

            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If

            '-Parameter code modifications due to specifications 
            '  DCU now contains only the suffix (Sr, Jr, II, III,...etc)

            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            If TempReturn.Length > 0 AndAlso TempReturn.ToLower <> "none" Then
                _lastname &= " " & TempReturn
            End If

            Extract("DAC", _firstname)
            Extract("DAD", _middlename)

            If _middlename.Length > 0 Then
                _fullname = _firstname & " " & _middlename & " " & _lastname
            Else
                _fullname = _firstname & " " & _lastname
            End If


            Extract("DAG", _addr1)
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"



            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select

            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"

            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"


            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If


            _isprocessed = True
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1


            SetCase()

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v05_2010() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Same steps as AAMVA_2d_v05_2010. The dispatcher also sends version 06, unlisted versions,
    ''' and data with no readable version here.
    ''' </summary>
    Private Function AAMVA_2d_v05_2011(ByVal CardData As String) As Boolean
        Try

            '-Parameter code modifications due to specifications 
            '  DCU now contains only the suffix (Sr, Jr, II, III,...etc)

            Dim TempString As String
            Dim TempReturn As String

            _scannedcarddata = CardData
            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                Return False
            End If

            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "ANSI ") + 5, 6)
            ElseIf CardData.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata, "AAMVA") + 5, 6)
            Else
                Return False
            End If


            '-Parameter code modifications due to specifications 
            '  DCU now contains only the suffix (Sr, Jr, II, III,...etc)

            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            If TempReturn.Length > 0 AndAlso TempReturn.ToLower <> "none" Then
                _lastname &= " " & TempReturn
            End If
            Extract("DAC", _firstname)
            Extract("DAD", _middlename)

            If _middlename.Length > 0 Then
                _fullname = _firstname & " " & _middlename & " " & _lastname
            Else
                _fullname = _firstname & " " & _lastname
            End If


            Extract("DAG", _addr1)
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"


            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select

            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"


            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"


            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If

            _isprocessed = True
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1


            SetCase()

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v05_2011() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same steps as the 2010/2011 parsers, except that the header marker is found without regard
    ''' to case. The search runs on an upper-cased copy while Mid reads the original text at the
    ''' same positions.
    ''' </summary>
    Private Function AAMVA_2d_v09_2016(ByVal CardData As String) As Boolean

        '-Parameter code modifications due to specifications 
        '  DCU now contains only the suffix (Sr, Jr, II, III,...etc)

        Try

            Dim TempString As String
            Dim TempReturn As String

            _scannedcarddata = CardData
            'MObile iphone of Kentucky's temp Ohio barcode for cars (probably others too) version was reading these all as 2D when 1D is responsible for business cards.
            If Not _scannedcarddata.StartsWith("@") Then
                Return False
            End If

            TempString = String.Empty
            TempReturn = String.Empty


            If CardData.ToUpper.Contains("ANSI ") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata.ToUpper, "ANSI ") + 5, 6)
            ElseIf CardData.ToUpper.Contains("AAMVA") Then
                _stateiso = Mid(_scannedcarddata, InStr(_scannedcarddata.ToUpper, "AAMVA") + 5, 6)
            Else
                Return False
            End If


            Extract("DCS", _lastname)
            Extract("DCU", TempReturn)
            If TempReturn.Length > 0 AndAlso TempReturn.ToLower <> "none" Then
                _lastname &= " " & TempReturn
            End If
            Extract("DAC", _firstname)
            Extract("DAD", _middlename)

            If _middlename.Length > 0 Then
                _fullname = _firstname & " " & _middlename & " " & _lastname
            Else
                _fullname = _firstname & " " & _lastname
            End If

            Extract("DAG", _addr1)
            Extract("DAI", _city)
            Extract("DAJ", _state)
            Extract("DAK", _zip)
            If IsNumeric(_zip) AndAlso _zip.Length > 5 AndAlso CInt(Mid(_zip, 6)) = 0 Then
                _zip = Mid(_zip, 1, 5)
            End If

            Extract("DAQ", _cardnumber)

            Extract("DBA", TempString)
            _expirationdate = BuildDate(TempString, False)

            Extract("DBB", TempString)
            If TempString.Contains("99") Then
                If _expirationdate.Equals(Nothing) Then
                    TempString = CStr(Date.MinValue)
                Else
                    TempString.Replace("99", _expirationdate.Month.ToString)
                End If
            End If
            _birthdate = BuildDate(TempString, True)

            Extract("DBC", _gender)
            If _gender.Length = 0 Then
                _gender = "n/a"
            ElseIf (_gender.Equals("1")) OrElse (_gender.ToLower.Equals("m")) Then
                _gender = "M"
            Else
                _gender = "F"
            End If

            Extract("DAU", _height)
            If _height.Length = 0 Then _height = "n/a"


            '-Body mass index Code

            '0 = 00.0-31 kg (00-70 lbs)
            '1 = 32-45 kg (71-100 lbs)
            '2 = 46-59 kg (101-130 lbs)
            '3 = 60-70 kg (131-160 lbs)
            '4 = 71-86 kg (161-190 lbs)
            '5 = 87-100 kg (191-220 lbs)
            '6 = 101-113 kg (221-250 lbs)
            '7 = 114-127 kg (251-280 lbs)
            '8 = 128-145 kg (281-320 lbs)
            '9 =  146 kg (321 lbs)
            Extract("DCE", _weight)
            Select Case _weight
                Case "0" : _weight = "0-31 kg (0-70 lbs)"
                Case "1" : _weight = "32-45 kg (71-100 lbs)"
                Case "2" : _weight = "46-59 kg (101-130 lbs)"
                Case "3" : _weight = "60-70 kg (131-160 lbs)"
                Case "4" : _weight = "71-86 kg (161-190 lbs)"
                Case "5" : _weight = "87-100 kg (191-220 lbs)"
                Case "6" : _weight = "101-113 kg (221-250 lbs)"
                Case "7" : _weight = "114-127 kg (251-280 lbs)"
                Case "8" : _weight = "128-145 kg (281-320 lbs)"
                Case "9" : _weight = "146+ kg (321+ lbs)"
                Case Else : _weight = "n/a"
            End Select

            Extract("DAY", _eyes)
            If _eyes.Length = 0 Then _eyes = "n/a"


            Extract("DAZ", _hair)
            If _hair.Length = 0 Then _hair = "n/a"


            If _state.Contains("%") OrElse _stateiso.Contains("?") OrElse _stateiso.Contains(";") Then
                ResetSelf()
                Return False
            End If

            _isprocessed = True
            _calculatedage = If(_birthdate = Nothing, 0, Date.Today.Year - _birthdate.Year)
            If _birthdate.AddYears(_calculatedage) > Date.Today Then _calculatedage -= 1


            SetCase()

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.AAMVA_2d_v05_2011() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try

    End Function
    Private Function CorrectCALiceScan(ByVal ScanValue As String) As String
        Try

            ' Field codes, in the order they are expected to appear, passed to
            ' CorrectNoLineBreakScan so a line break is inserted before each.
            Dim KeywordArray() As String = {"DCB", "DCD", "DBA", "DCS", "DAC", "DAD", "BD0", "DBB", "DBC", "DAY", "DAU", "DAG", "DAI", "DAJ", "DAK", "DAQ", "DCF", "DCG", "DDE", "DAW", "DAZ", "DCK", "DDB", "DDD"}

            'Return Post CorrectingScan
            Return CorrectNoLineBreakScan(ScanValue, KeywordArray)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.CorrectPALiceScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    Private Function CorrectPALiceScan(ByVal ScanValue As String) As String
        Try
            ' Field codes for the PA layout, in expected order; each one must follow the previous
            ' one in the data to receive a line break.
            Dim KeywordArray() As String = {"DAA", "DAG", "DAI", "DAJ", "DAK", "DAR", "DAS", "DAT", "DAU", "DAY", "DBA", "DBB", "DBC", "DBD", "DBF", "DBH"}

            'Return Post Corrected Scan
            Return CorrectNoLineBreakScan(ScanValue, KeywordArray)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.CorrectPALiceScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    Private Function CorrectMDLiceScan(ByVal ScanValue As String) As String
        Try
            ' Same idea as the PA list, with DAW included between DAU and DAY.
            Dim KeywordArray() As String = {"DAA", "DAG", "DAI", "DAJ", "DAK", "DAR", "DAS", "DAT", "DAU", "DAW", "DAY", "DBA", "DBB", "DBC", "DBD", "DBF", "DBH"}

            'Return Post Corrected Scan
            Return CorrectNoLineBreakScan(ScanValue, KeywordArray)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.CorrectMDLiceScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    Private Function CorrectNCLiceScan(ByVal ScanValue As String) As String 'north carolina fix
        Try
            ' Used by AAMVA_2d_v01_2000 for issuer code 360040; the codes are listed in the order
            ' they appear in that data.
            Dim KeywordArray() As String = {"DAB", "DAC", "DAD", "DAE", "DAL", "DAM", "DAN", "DAO", "DAP", "DAQ", "DAR", "DAS", "DAT", "DAV", "DAY", "DAZ", "DBA", "DBB", "DBC", "DBD", "DBH"}

            'Return Post Corrected Scan
            Return CorrectNoLineBreakScan(ScanValue, KeywordArray)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.CorrectNCLiceScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Puts a CRLF before each keyword so that Extract can find "line break plus code" in data that
    ''' arrived on one line. Keywords are searched in array order, each only after the previous
    ''' insertion point, and without regard to case. A keyword that is absent, or that occurs only
    ''' before the previous one, is skipped.
    ''' </summary>
    Private Function CorrectNoLineBreakScan(ByVal ScanValue As String, ByVal KeywordArray() As String) As String
        'We use to be able to split on carriage return, but now some License are not using any returns.
        Try
            Dim startpos As Integer = 1
            Dim foundpos As Integer = 1

            For I = 0 To (KeywordArray.Length - 1)

                foundpos = InStr(startpos, ScanValue, KeywordArray(I), CompareMethod.Text)
                ' Because the test is strictly greater, a keyword found exactly at the search
                ' start gets no break, so data that begins with the first keyword is not split
                ' there.
                If foundpos > startpos Then
                    ' Example: "XXDAQ1DBA2" with {"DAQ", "DBA"}. DAQ is found at position 3, so a
                    ' CRLF is inserted at index 2. The next search starts at 3, now the CR, and
                    ' finds DBA at 9, giving "XX", CRLF, "DAQ1", CRLF, "DBA2".
                    ScanValue = ScanValue.Insert(CInt(foundpos - 1), vbCrLf)
                    ' After the insert the keyword sits two characters later, but restarting at
                    ' foundpos keeps the search ahead of it.
                    startpos = foundpos
                End If
            Next

            Return ScanValue
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.CorrectNoLineBreakScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Counts the characters of value that equal str. For example, CountCharacter("a^b^c", "^")
    ''' gives 2.
    ''' </summary>
    Public Function CountCharacter(ByVal value As String, ByVal str As String) As Integer
        Return value.Count(Function(c As Char) (c = str))
    End Function
    ''' <summary>
    ''' Maps a number to the letter at that position in the alphabet: "01" or "1" gives "A" and "26"
    ''' gives "Z". Numbers above 26 give an empty string. "0", negative numbers or non-numeric text
    ''' raise inside Mid or CInt, which is logged and returns an empty string.
    ''' </summary>
    Private Function NumberToLetter(ByVal Num As String) As String
        Try


            ' An empty group, as when Mid reads past the end of a short track, returns an empty
            ' string before CInt is called.
            If Len(Num) = 0 Then
                Return String.Empty
            End If

            Return Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", CInt(Num), 1)
        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.NumberToLetter() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Finds the value of a three-letter barcode field in _scannedcarddata and returns it trimmed
    ''' through st. It prefers the code at the start of a line, after LF and then after CR;
    ''' otherwise it takes the first occurrence anywhere, in upper case and then in lower case. The
    ''' value runs to the next line break or the end of the data, and only the first match is used.
    ''' A missing field or an exception leaves st empty.
    ''' </summary>
    Private Sub Extract(ByVal field As String, ByRef st As String)
        ' These search strings are used by the first two branches below, where the code starts a
        ' line.
        Dim LineFeed As String = vbLf & field
        Dim CarriageReturn As String = vbCr & field
        'Sub Routine Extract
        'To gather the data from the card fields of the AAMVA smart card.  The smart card function calls each field
        'individually every time a field needs to be gathered.

        Try
            Dim tmp As String = String.Empty

            If InStr(_scannedcarddata, LineFeed, CompareMethod.Binary) > 0 Then
                ' InStr gives the position of the LF; adding 4 skips it and the three code
                ' letters. Example: for LF "DAQ12345" CR LF "DBA", the loop starts at "1" and
                ' stops at the next LF, collecting "12345" plus the CR, which Trim then removes.
                For i = (InStr(_scannedcarddata, LineFeed, CompareMethod.Binary) + 4) To _scannedcarddata.Length
                    Dim CurrentChar As String = Mid(_scannedcarddata, i, 1)
                    If CurrentChar.Equals(vbLf) Then
                        Exit For
                    Else
                        tmp &= CurrentChar
                    End If
                Next
            ElseIf InStr(_scannedcarddata, CarriageReturn, CompareMethod.Binary) > 0 Then
                ' After a CR, adding 4 again skips the break and the code, and the value ends at
                ' either CR or LF.
                For i = (InStr(_scannedcarddata, CarriageReturn, CompareMethod.Binary) + 4) To _scannedcarddata.Length
                    Dim CurrentChar As String = Mid(_scannedcarddata, i, 1)
                    If CurrentChar.Equals(vbLf) Or CurrentChar.Equals(vbCr) Then
                        Exit For
                    Else
                        tmp &= CurrentChar
                    End If
                Next
            ElseIf InStr(_scannedcarddata, field, CompareMethod.Binary) > 0 Then
                'This section created so Amazon cards that put all the info on one single ling with no breaks can be read
                For i = (InStr(_scannedcarddata, field, CompareMethod.Binary) + 3) To _scannedcarddata.Length
                    ' With no line break before the code, adding 3 skips only the code itself, and
                    ' the first occurrence in the whole text is used.
                    Dim CurrentChar As String = Mid(_scannedcarddata, i, 1)
                    If CurrentChar.Equals(vbLf) Or CurrentChar.Equals(vbCr) Then
                        Exit For
                    Else
                        tmp &= CurrentChar
                    End If
                Next
            ElseIf InStr(_scannedcarddata, field.ToLower, CompareMethod.Binary) > 0 Then
                'This section created so Amazon cards that put all the info on one single ling with no breaks can be read
                For i = (InStr(_scannedcarddata, field.ToLower, CompareMethod.Binary) + 3) To _scannedcarddata.Length
                    Dim CurrentChar As String = Mid(_scannedcarddata, i, 1)
                    If CurrentChar.Equals(vbLf) Or CurrentChar.Equals(vbCr) Then
                        Exit For
                    Else
                        tmp &= CurrentChar
                    End If
                Next
            End If

            ' Trim also removes the CR left before an LF-terminated value, and any padding spaces.
            st = tmp.Trim
        Catch
            ' Any failure gives an empty value, which is what callers test with Length = 0.
            st = String.Empty
        End Try
    End Sub
    ''' <summary>
    ''' Converts a barcode date string to a DateTime, or returns Nothing, the minimum date, when it
    ''' cannot. It accepts eight digits as MMDDCCYY or CCYYMMDD, eight characters with separators as
    ''' MM?DD?YY placed in the 1900s, and ten characters with separators as CCYY?MM?DD or
    ''' MM?DD?CCYY. With IsBirthdate set, a date on or after now is rejected. Failures are logged,
    ''' and the method does not raise.
    ''' </summary>
    Private Function BuildDate(ByVal s As String, ByVal IsBirthdate As Boolean) As DateTime
        ' Starting at Nothing means any path that does not assign a date falls through to the
        ' unread result.
        Dim dt As DateTime = Nothing
        Try
            Dim cvt As String = String.Empty

            If s Is Nothing Then
                WriteLog("QBPOSAddon.IdentificationCard.BuildDate() --- Null Date Value", APP_Common.POSLoggerSeverity.Error)
            Else
                Select Case s.Length
                    Case 8
                        ' MMDDCCYY is tried first. A CCYYMMDD value fails that try because its
                        ' first two digits are a century such as 19 or 20, which is not a month,
                        ' so it falls through to the second layout.
                        If IsNumeric(s) Then
                            ' IsDate reads the slashed text by the current culture's date order,
                            ' so month-first parsing depends on that culture.
                            cvt = Mid(s, 1, 2) & "/" & Mid(s, 3, 2) & "/" & Mid(s, 5, 4)

                            If IsDate(cvt) Then
                                dt = CDate(cvt)
                            Else
                                cvt = Mid(s, 5, 2) & "/" & Mid(s, 7, 2) & "/" & Mid(s, 1, 4)
                                If IsDate(cvt) Then dt = CDate(cvt)
                            End If
                        ElseIf Char.IsDigit(s, 3) Then
                            ' A non-numeric eight-character value with a digit at index 3 is read
                            ' as MM?DD?YY, and the year always gets the century 19.
                            cvt = Mid(s, 1, 2) & "/" & Mid(s, 4, 2) & "/19" & Mid(s, 7, 2)
                            If IsDate(cvt) Then dt = CDate(cvt)
                        End If
                    Case 10
                        ' For ten characters, a digit at index 5 means year first (CCYY?MM?DD,
                        ' separator at index 4). Otherwise a digit at index 3 means month first
                        ' (MM?DD?CCYY, separator at index 2).
                        If Not IsNumeric(s) Then
                            If Char.IsDigit(s, 5) Then
                                cvt = Mid(s, 6, 2) & "/" & Mid(s, 9, 2) & "/" & Mid(s, 1, 4)
                                If IsDate(cvt) Then dt = CDate(cvt)
                            ElseIf Char.IsDigit(s, 3) Then
                                cvt = Mid(s, 1, 2) & "/" & Mid(s, 4, 2) & "/" & Mid(s, 7, 4)
                                If IsDate(cvt) Then dt = CDate(cvt)
                            End If
                        End If
                    Case Else
                        WriteLog("QBPOSAddon.IdentificationCard.BuildDate() --- Unsupported Date format: " & s & " | " & s.Length, APP_Common.POSLoggerSeverity.Error)
                End Select
            End If

            ' An unread date is the minimum value, so it never fails this test; only a real future
            ' or present birth date is cleared.
            If IsBirthdate AndAlso (dt >= Now) Then
                WriteLog("QBPOSAddon.IdentificationCard.BuildDate() --- Unable to Format Birthday Date: " & s, APP_Common.POSLoggerSeverity.Error)
                dt = Nothing
            End If

            ' An empty or unreadable value is logged here, in addition to the unsupported-length
            ' message above.
            If dt = Nothing Then
                WriteLog("QBPOSAddon.IdentificationCard.BuildDate() --- Unable to Format Date: " & s, APP_Common.POSLoggerSeverity.Error)
            End If
        Catch ex As Exception
            If dt = Nothing Then
                WriteLog("QBPOSAddon.IdentificationCard.BuildDate() --- Exception trying to Format Date: " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            End If
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Capitalises the first letter and lower-cases the rest of each space-separated word in the
    ''' first, middle and last names, the address and the city, then rebuilds _fullname from the
    ''' three name parts. Example: "MC DONALD" becomes "Mc Donald" and "O'NEIL" becomes "O'neil".
    ''' </summary>
    Private Sub SetCase()
        Try
            Dim s As String = String.Empty

            If _firstname.Length > 0 Then
                s = String.Empty

                ' Splitting on a single space keeps empty pieces for repeated spaces, and each one
                ' adds a space back; only leading and trailing spaces are trimmed.
                For Each tmp As String In _firstname.Split(" ")
                    s &= Mid(tmp, 1, 1).ToUpper & Mid(tmp, 2).ToLower & " "
                Next

                _firstname = s.Trim
            End If

            If _middlename.Length > 0 Then
                s = String.Empty

                For Each tmp As String In _middlename.Split(" ")
                    s &= Mid(tmp, 1, 1).ToUpper & Mid(tmp, 2).ToLower & " "
                Next

                _middlename = s.Trim
            End If

            If _lastname.Length > 0 Then
                s = String.Empty

                For Each tmp As String In _lastname.Split(" ")
                    s &= Mid(tmp, 1, 1).ToUpper & Mid(tmp, 2).ToLower & " "
                Next

                _lastname = s.Trim
            End If

            If _addr1.Length > 0 Then
                s = String.Empty

                For Each tmp As String In _addr1.Split(" ")
                    s &= Mid(tmp, 1, 1).ToUpper & Mid(tmp, 2).ToLower & " "
                Next

                _addr1 = s.Trim
            End If

            If _city.Length > 0 Then
                s = String.Empty

                For Each tmp As String In _city.Split(" ")
                    s &= Mid(tmp, 1, 1).ToUpper & Mid(tmp, 2).ToLower & " "
                Next

                _city = s.Trim
            End If

            ' This replaces any full name a parser built, so text that appeared only there, such
            ' as the DAE suffix in AAMVA_2d_v02_2003, is not kept. One Replace pass collapses the
            ' double space left by an empty middle name, so "First  Last" becomes "First Last".
            _fullname = (_firstname & " " & _middlename & " " & _lastname).Replace("  ", " ")

        Catch ex As Exception
            WriteLog("QBPOSAddon.IdentificationCard.SetCase() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Empty until a parser stores the raw text. The command handlers do not touch it.
    ''' </summary>
    Public ReadOnly Property ScannedCardData() As String
        Get
            Return _scannedcarddata
        End Get
    End Property
    Public ReadOnly Property FirstName() As String
        Get
            Return _firstname
        End Get
    End Property
    Public ReadOnly Property MiddleName() As String
        Get
            Return _middlename
        End Get
    End Property
    Public ReadOnly Property LastName() As String
        Get
            Return _lastname
        End Get
    End Property
    ''' <summary>
    ''' Composed by SetCase on the paths that call it; otherwise it is whatever the parser built.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Return _fullname
        End Get
    End Property
    Public ReadOnly Property Addr1() As String
        Get
            Return _addr1
        End Get
    End Property
    Public ReadOnly Property City() As String
        Get
            Return _city
        End Get
    End Property
    Public ReadOnly Property State() As String
        Get
            Return _state
        End Get
    End Property
    ''' <summary>
    ''' Six characters taken from the barcode header or from the start of track 2, empty when
    ''' neither was read.
    ''' </summary>
    Public ReadOnly Property StateISO() As String
        Get
            Return _stateiso
        End Get
    End Property
    Public ReadOnly Property Zip() As String
        Get
            Return _zip
        End Get
    End Property
    Public ReadOnly Property CardNumber() As String
        Get
            Return _cardnumber
        End Get
    End Property
    Public ReadOnly Property Gender() As String
        Get
            Return _gender
        End Get
    End Property
    Public ReadOnly Property Hair() As String
        Get
            Return _hair
        End Get
    End Property
    Public ReadOnly Property Eyes() As String
        Get
            Return _eyes
        End Get
    End Property
    Public ReadOnly Property Height() As String
        Get
            Return _height
        End Get
    End Property
    Public ReadOnly Property Weight() As String
        Get
            Return _weight
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing, the minimum Date value, when no birth date was read.
    ''' </summary>
    Public ReadOnly Property BirthDate() As Date
        Get
            Return _birthdate
        End Get
    End Property
    ''' <summary>
    ''' Also Nothing when unread; ProcessManual checks exactly this when the caller requires an
    ''' expiration date.
    ''' </summary>
    Public ReadOnly Property ExpirationDate() As Date
        Get
            Return _expirationdate
        End Get
    End Property
    ''' <summary>
    ''' Set by the cancel, override and manual handlers, and on success by the magnetic, consular,
    ''' California and barcode parsers. The 17/18- and 28-character layouts in ProcessAuto return
    ''' True without setting it.
    ''' </summary>
    Public ReadOnly Property IsProcessed() As Boolean
        Get
            Return _isprocessed
        End Get
    End Property
    ''' <summary>
    ''' AutoProcess for every scan parser; ManualEntry, Override or Cancel only after the matching
    ''' command.
    ''' </summary>
    Public ReadOnly Property EntryType() As AuthType
        Get
            Return _AuthType
        End Get
    End Property
    ''' <summary>
    ''' Derived when the data is parsed, not when this property is read, so it does not change if
    ''' the object is kept past a birthday.
    ''' </summary>
    Public ReadOnly Property CalculatedAge() As Integer

        Get
            Return _calculatedage

        End Get
    End Property
    ''' <summary>
    ''' Meaningful only after a MANUAL:: entry; the value is not cleared between parses.
    ''' </summary>
    Public ReadOnly Property ManualReason() As String
        Get
            Return _Reason
        End Get
    End Property
#End Region


End Class

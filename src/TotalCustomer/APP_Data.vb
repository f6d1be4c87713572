' Stores and reads ID-scan records in a SQLite file through the Shared methods of clsData.
' dbValidates prepares a data file: it creates the file and its AgeVerifications table when the
' file is missing, or adds the table to an existing file that lacks it. RecordAgeVerification
' inserts one row per scanned card and returns the new row id. VerifyRecordedSalesReceiptNumber
' matches that id as Idx when it moves the row to another receipt number. AgeVerificationHistory
' reads rows by scan date and can keep only scans of people under 21. Every query opens and closes
' its own connection built by connStr, so no connection is shared between calls.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text
Module APP_Data

    ''' <summary>
    ''' Holds only Shared methods and no fields, so callers use it without an instance and nothing
    ''' is kept between calls.
    ''' </summary>
    Public Class clsData

        ''' <summary>
        ''' Given a filepath, a sales receipt number and an IdentificationCard insert the new age verification history record
        ''' </summary>
        ''' <param name="inFilePath"></param>
        ''' <param name="inSalesReceiptNumber"></param>
        ''' <param name="inIdentificationCard"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function RecordAgeVerification(ByVal inFilePath As String, inSalesReceiptNumber As String, inIdentificationCard As IdentificationCard) As Integer

            Try
                ' Return codes: 0 when the path or receipt number is empty or no card is given, -1
                ' when anything throws (including a Nothing path or receipt number, whose Length
                ' throws), otherwise the id of the inserted row.
                If inFilePath.Length = 0 OrElse inSalesReceiptNumber.Length = 0 OrElse inIdentificationCard Is Nothing Then
                    Return 0
                End If

                Dim ReturnVal As Integer = 0

                Dim ExpirationString As String = String.Empty
                ' For a Date, comparing with Nothing tests for the type's default value, so a card
                ' whose expiry was never set is recorded as "n/a".
                If inIdentificationCard.ExpirationDate = Nothing Then
                    ExpirationString = "n/a"
                Else
                    ' Month and day are zero-padded to two digits, so a month of 3 and a day of 7
                    ' give "03/07/" before the year.
                    If Len(inIdentificationCard.ExpirationDate.Month.ToString) = 1 Then
                        ExpirationString = ExpirationString & "0"
                    End If
                    ExpirationString = ExpirationString & inIdentificationCard.ExpirationDate.Month.ToString & "/"
                    If Len(inIdentificationCard.ExpirationDate.Day.ToString) = 1 Then
                        ExpirationString = ExpirationString & "0"
                    End If
                    ExpirationString = ExpirationString & inIdentificationCard.ExpirationDate.Day.ToString & "/"
                    ExpirationString = ExpirationString & inIdentificationCard.ExpirationDate.Year.ToString
                End If

                Dim BirthDateString As String = String.Empty
                If Len(inIdentificationCard.BirthDate.Month.ToString) = 1 Then
                    BirthDateString = BirthDateString & "0"
                End If
                BirthDateString = BirthDateString & inIdentificationCard.BirthDate.Month.ToString & "/"
                If Len(inIdentificationCard.BirthDate.Day.ToString) = 1 Then
                    BirthDateString = BirthDateString & "0"
                End If
                BirthDateString = BirthDateString & inIdentificationCard.BirthDate.Day.ToString & "/"
                BirthDateString = BirthDateString & inIdentificationCard.BirthDate.Year.ToString

                Dim addVerificationSB As New Text.StringBuilder
                addVerificationSB.Append("INSERT INTO AgeVerifications")
                addVerificationSB.Append("(CardData, Name, Address, City, State, StateISO, Zip, LicNum, ExpDate, DOB, Hair, Eyes, Height, Weight, DateScanned, SalesReceiptNumber) ")
                addVerificationSB.Append("VALUES(@CardData, @Name, @Address, @City, @State, @StateISO, @Zip, @LicNum, @ExpDate, @DOB, @Hair, @Eyes, @Height, @Weight, @DateScanned, @SalesReceiptNumber); ")
                ' The INSERT and the SELECT run as one command on one connection. The INSERT
                ' yields no rows, so ExecuteScalar returns the SELECT's last_insert_rowid(). That
                ' value is the new row's Idx, because Idx is the table's INTEGER PRIMARY KEY.
                addVerificationSB.Append("SELECT last_insert_rowid() AS ID;")

                Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                    conn.Open()

                    Using cmd As SQLiteCommand = New SQLiteCommand(addVerificationSB.ToString, conn)

                        ' Concatenating with "" turns a Nothing card-data value into an empty
                        ' string, so CardData is stored as empty text rather than NULL.
                        cmd.Parameters.AddWithValue("@CardData", "" & inIdentificationCard.ScannedCardData)
                        cmd.Parameters.AddWithValue("@Name", inIdentificationCard.FullName)
                        cmd.Parameters.AddWithValue("@Address", inIdentificationCard.Addr1)
                        cmd.Parameters.AddWithValue("@City", inIdentificationCard.City)
                        cmd.Parameters.AddWithValue("@State", inIdentificationCard.State)
                        cmd.Parameters.AddWithValue("@StateISO", inIdentificationCard.StateISO)
                        cmd.Parameters.AddWithValue("@Zip", inIdentificationCard.Zip)
                        cmd.Parameters.AddWithValue("@LicNum", inIdentificationCard.CardNumber)
                        ' The expiry is stored as the MM/dd/yyyy text built above, or "n/a" for a card
                        ' without one. DOB is passed as a Date value and stored as text in the
                        ' connection's DateTime format; AgeVerificationHistory converts it back.
                        cmd.Parameters.AddWithValue("@ExpDate", ExpirationString)
                        cmd.Parameters.AddWithValue("@DOB", inIdentificationCard.BirthDate)
                        cmd.Parameters.AddWithValue("@Hair", inIdentificationCard.Hair)
                        cmd.Parameters.AddWithValue("@Eyes", inIdentificationCard.Eyes)
                        cmd.Parameters.AddWithValue("@Height", inIdentificationCard.Height)
                        cmd.Parameters.AddWithValue("@Weight", inIdentificationCard.Weight)
                        ' The "s" format gives yyyy-MM-ddTHH:mm:ss text, which sorts in time
                        ' order. AgeVerificationHistory relies on that when it compares
                        ' DateScanned as text.
                        cmd.Parameters.AddWithValue("@DateScanned", DateTime.Now.ToString("s")) 'TimeStamp
                        cmd.Parameters.AddWithValue("@SalesReceiptNumber", inSalesReceiptNumber)

                        'Treating this like a scalar query to get the last inserted row id
                        ReturnVal = CInt(cmd.ExecuteScalar())

                    End Using

                    conn.Close()
                End Using

                Return ReturnVal
            Catch ex As Exception
                ' Failures are logged at Info severity and reported as -1, which callers can tell
                ' apart from the 0 returned for rejected input.
                WriteLog(" --- APP_Data.RecordAgeVerification() " & ex.Message, POSLoggerSeverity.Info)
                Return -1
            End Try

        End Function

        ''' <summary>
        ''' Given a filepath, an IdentificationCard, a sales receipt number and an SID return whether the
        ''' sales receipt number is successfully recorded
        ''' </summary>
        ''' <param name="inFilePath"></param>
        ''' <param name="inIdentificationCard"></param>
        ''' <param name="inSalesReceiptNumber"></param>
        ''' <param name="_CurrentDocSID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function VerifyRecordedSalesReceiptNumber(ByVal inFilePath As String, inIdentificationCard As IdentificationCard, inSalesReceiptNumber As String, ByVal _CurrentDocSID As Long) As Boolean
            Try
                ' For a Long, Nothing is 0, so the early return happens only when the SID is 0 and
                ' no card is given. A nonzero SID with no card skips the update below but still
                ' logs and returns True.
                If _CurrentDocSID = Nothing And inIdentificationCard Is Nothing Then
                    Return True
                End If

                'Update the existing sales receipt number to the new sales receipt number if there is one until that change is made
                Dim updateReceiptRowSB As New Text.StringBuilder
                updateReceiptRowSB.Append("UPDATE AgeVerifications ")
                updateReceiptRowSB.Append("SET SalesReceiptNumber = @SalesReceiptNumber ")
                ' The row is found by Idx, compared with the card's VerificationRecordNumber. The
                ' <> condition leaves the row untouched when it already holds this receipt number.
                ' In SQLite a NULL stored receipt number also fails <>, so such a row is not
                ' updated either.
                updateReceiptRowSB.Append("WHERE Idx = @Idx AND SalesReceiptNumber <> @SalesReceiptNumber")

                Dim result As String
                If inIdentificationCard IsNot Nothing Then
                    Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                        conn.Open()

                        Using cmd As SQLiteCommand = New SQLiteCommand(updateReceiptRowSB.ToString, conn)
                            cmd.Parameters.AddWithValue("@Idx", inIdentificationCard.VerificationRecordNumber)
                            cmd.Parameters.AddWithValue("@SalesReceiptNumber", inSalesReceiptNumber)

                            result = cmd.ExecuteScalar
                        End Using

                        conn.Close()
                    End Using
                End If

                ' result stays Nothing when no card was given, and the concatenation treats it as
                ' empty text, so the log line still writes.
                WriteLog(" --- APP_Data.VerifyRecordedSalesReceiptNumber() RV returned " & result, POSLoggerSeverity.Info)
                Return True
            Catch ex As Exception
                WriteLog(" --- APP_Data.VerifyRecordedSalesReceiptNumber() " & ex.Message, POSLoggerSeverity.Info)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Given a filepath, start date, enddate and bool get back the age verification history
        ''' </summary>
        ''' <param name="inFilePath"></param>
        ''' <param name="inStartDate"></param>
        ''' <param name="inEndDate"></param>
        ''' <param name="OnlyInvalidScans"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function AgeVerificationHistory(ByVal inFilePath As String, inStartDate As Date, inEndDate As Date, OnlyInvalidScans As Boolean) As DataTable
            Try

                Dim historySB As New Text.StringBuilder
                historySB.Append("SELECT Idx, LicNum, DOB, DateScanned, SalesReceiptNumber ")
                historySB.Append("FROM AgeVerifications ")
                ' The bounds run from midnight of the start date to 11:59:59 PM of the end date.
                ' The "s" format drops the fraction, giving the same text form as DateScanned, so
                ' a scan stamped exactly 23:59:59 on the end date still matches with <=. The dates
                ' make a round trip through ToShortDateString and CDate, so both follow the
                ' current culture's date format.
                historySB.Append("WHERE DateScanned >= '" & CDate(inStartDate.ToShortDateString & " 00:00:00.000 AM").ToString("s") & "' ")
                historySB.Append("AND DateScanned <= '" & CDate(inEndDate.ToShortDateString & " 11:59:59.999 PM").ToString("s") & "' ")
                ' SalesReceiptNumber is a TEXT column, so it sorts as text: a receipt "10" comes
                ' before "9".
                historySB.Append("ORDER BY SalesReceiptNumber")

                Dim sql As String = historySB.ToString

                Using result As New DataTable

                    Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                        conn.Open()

                        Using cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(sql, conn)
                            ' Load takes its columns from the reader, so the table holds exactly
                            ' the five selected columns. The filter below reads DOB and
                            ' DateScanned from them by name.
                            result.Load(cmd.ExecuteReader)
                        End Using

                        conn.Close()
                    End Using

                    If OnlyInvalidScans Then
                        ' Rows are gathered first and removed in a second loop, because removing
                        ' rows from result.Rows while a For Each is enumerating it would break the
                        ' enumeration.
                        Dim validScans As New Collection

                        'Now, go find all the rows of customers who were 21 or older when scanned
                        For Each row As DataRow In result.Rows

                            Dim AgeAtScan As Integer
                            ' The stored text is converted to Date on assignment. A value that
                            ' cannot be parsed throws, and then the whole call returns the empty
                            ' table from the Catch.
                            Dim dtDOB As Date = row("DOB")
                            Dim dtDateScanned As Date = row("DateScanned")

                            ' The age is the year difference, less one if the birthday had not yet
                            ' come that year. E.g. scanned 21 calendar years on but a week before
                            ' the birthday gives 20. AddYears moves a 29 February birthday to 28
                            ' February in a non-leap scan year, as the rejected sales report does.
                            AgeAtScan = dtDateScanned.Year - dtDOB.Year
                            If dtDOB.AddYears(AgeAtScan) > dtDateScanned Then AgeAtScan -= 1

                            ' Scans at 21 or older are dropped, so only under-21 scans remain. For
                            ' example, a computed AgeAtScan of 20 stays and 21 is removed.
                            If AgeAtScan >= 21 Then
                                validScans.Add(row)
                            End If
                        Next

                        'Remove those rows from the result
                        For Each row As DataRow In validScans
                            result.Rows.Remove(row)
                        Next
                    End If

                    'Now return the values
                    Return result
                End Using


            Catch ex As Exception
                ' Any error gives an empty table with no columns; the log tells why.
                WriteLog(" --- APP_Data.AgeVerificationHistory() " & ex.Message, POSLoggerSeverity.Error)
                Return New DataTable
            End Try

        End Function

        ''' <summary>
        ''' Only the data source is set. Opening a connection to a path with no file creates an
        ''' empty database there, which CreateTotalCustomer relies on.
        ''' </summary>
        Private Shared Function connStr(ByVal inFilePath As String) As String
            Return "Data Source=" & inFilePath & ";"
        End Function

        ''' <summary>
        ''' inDefinition selects which schema to check or create. Only "Total Customer" is known;
        ''' any other value returns False and leaves the file alone. An existing file only gets its
        ''' missing table added. A missing file first has its parent folder ensured and is then
        ''' created. Any exception gives False.
        ''' </summary>
        Public Shared Function dbValidates(ByVal inFilePath As String, ByVal inDefinition As String) As Boolean
            Try
                If My.Computer.FileSystem.FileExists(inFilePath) Then
                    '==========================================================================================
                    'Files exists so only makes sense to validate it
                    Select Case inDefinition
                        Case "Total Customer"
                            Return CheckTotalCustomer(inFilePath)
                        Case Else
                            Return False
                    End Select
                    '==========================================================================================
                Else
                    '==========================================================================================
                    'Files does not exist so we'll create it unless its directory does not exist
                    APP_Common.CheckIfSettingsDirectoryExists(My.Computer.FileSystem.GetParentPath(inFilePath))

                    Select Case inDefinition
                        Case "Total Customer"
                            Return CreateTotalCustomer(inFilePath)
                        Case Else
                            Return False
                    End Select
                    '==========================================================================================
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Searches sqlite_master by name, so any schema object of that name, such as an index or
        ''' view, also counts as existing. An empty or Nothing name returns False without opening
        ''' the file, and any error also gives False.
        ''' </summary>
        Private Shared Function TableExists(ByVal inFilePath As String, inTableName As String) As Boolean
            Try
                Dim result As Boolean = False

                If Not String.IsNullOrEmpty(inTableName) Then

                    Dim tablesSB As New StringBuilder()
                    tablesSB.Append("SELECT name FROM sqlite_master WHERE name=@name")

                    Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                        conn.Open()

                        Using cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(tablesSB.ToString, conn)
                            cmd.Parameters.AddWithValue("@name", inTableName)

                            Using reader As SQLiteDataReader = cmd.ExecuteReader
                                result = reader.HasRows
                            End Using

                        End Using

                        conn.Close()
                    End Using

                End If

                'Return response
                Return result

            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Checks only that a table of that name exists, not its columns. An AgeVerifications table
        ''' with other columns still passes.
        ''' </summary>
        Private Shared Function CheckTotalCustomer(ByVal inFilePath As String) As Boolean
            Try
                '==========================================================================================
                'Create the AgeVerifications Table if it doesn't exist
                If Not TableExists(inFilePath, "AgeVerifications") Then
                    If Not CreateAgeVerificationsTable(inFilePath) Then
                        Return False
                    End If
                End If
                '==========================================================================================

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Shared Function CreateTotalCustomer(ByVal inFilePath As String) As Boolean
            Try
                '==========================================================================================
                'Next Create the Shared data file that will hold the cross program data
                Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                    ' Opening and closing the connection is what creates the empty database file
                    ' before the table is added.
                    conn.Open()

                    conn.Close()
                End Using

                '==========================================================================================
                If Not CreateAgeVerificationsTable(inFilePath) Then
                    Return False
                End If
                '==========================================================================================

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Shared Function CreateAgeVerificationsTable(ByVal inFilePath As String) As Boolean
            Try
                Dim createTableSB As New Text.StringBuilder
                ' Every column is TEXT, so DOB and DateScanned come back as strings and must be
                ' parsed by readers. Idx, as INTEGER PRIMARY KEY, is the rowid alias that
                ' RecordAgeVerification returns.
                createTableSB.Append("CREATE TABLE AgeVerifications(Idx INTEGER PRIMARY KEY, CardData TEXT, Name TEXT, Address TEXT, City TEXT, State TEXT, StateISO TEXT, Zip TEXT, LicNum TEXT, ExpDate TEXT, DOB TEXT, Hair TEXT, Eyes TEXT, Height TEXT, Weight TEXT, DateScanned TEXT, SalesReceiptNumber TEXT)")

                Using conn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(connStr(inFilePath))
                    conn.Open()

                    Using cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(createTableSB.ToString, conn)
                        ' A plain CREATE TABLE throws if the table already exists, and the Catch
                        ' then returns False. Callers reach it only for a new file or after
                        ' TableExists reported it absent.
                        cmd.ExecuteNonQuery()
                    End Using

                    conn.Close()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class

End Module

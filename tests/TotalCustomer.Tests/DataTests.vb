Imports Xunit

Public Class DataTests

    ''' <summary>
    ''' Builds a manual-entry card string whose card number is L plus the birth year, so the
    ''' expected LicNum follows from the birth date alone.
    ''' </summary>
    Private Shared Function Card(ByVal birth As Date) As IdentificationCard
        Return ParseCard("MANUAL::" & birth.ToShortDateString & "||L" & birth.Year & "|test")
    End Function

    <Fact>
    Public Sub RecordedVerificationComesBackAndOnlyInvalidScansKeepsUnderTwentyOne()
        ResetSettings()
        Dim path As String = NewDataFile()

        ' RecordAgeVerification returns the new row's number, and the later row's number is
        ' larger.
        Dim adult As Integer = APP_Data.clsData.RecordAgeVerification(path, "1001", Card(Date.Today.AddYears(-30)))
        Dim minor As Integer = APP_Data.clsData.RecordAgeVerification(path, "1002", Card(Date.Today.AddYears(-19)))
        Assert.True(adult > 0 AndAlso minor > adult)

        ' With False, both of today's rows come back in the order recorded; with True, only the
        ' 19-year-old remains, being under 21.
        Dim all As DataTable = APP_Data.clsData.AgeVerificationHistory(path, Date.Today, Date.Today, False)
        Assert.Equal(2, all.Rows.Count)
        Assert.Equal("L" & Date.Today.AddYears(-30).Year, all.Rows(0)("LicNum"))
        Assert.Equal("1001", all.Rows(0)("SalesReceiptNumber"))

        Dim invalid As DataTable = APP_Data.clsData.AgeVerificationHistory(path, Date.Today, Date.Today, True)
        Assert.Equal(1, invalid.Rows.Count)
        Assert.Equal("1002", invalid.Rows(0)("SalesReceiptNumber"))

        ' A span ending yesterday leaves out today's scans, so the span filters on DateScanned.
        Assert.Equal(0, APP_Data.clsData.AgeVerificationHistory(path, Date.Today.AddDays(-3), Date.Today.AddDays(-1), False).Rows.Count)

        ' The receipt number is written on the scan's row, and the call says so.
        Dim scan As IdentificationCard = Card(Date.Today.AddYears(-40))
        ' The row number is stored on the card, so VerifyRecordedSalesReceiptNumber can be handed
        ' the card of that row.
        scan.VerificationRecordNumber = APP_Data.clsData.RecordAgeVerification(path, "0", scan)
        Assert.True(APP_Data.clsData.VerifyRecordedSalesReceiptNumber(path, scan, "1003", 7003))

        ' Born on 29 February and scanned in a year without one.
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & path & ";")
            conn.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand("INSERT INTO AgeVerifications(LicNum, DOB, DateScanned, SalesReceiptNumber) VALUES('L2008', @DOB, '2025-03-01T12:00:00', '1004')", conn)
                cmd.Parameters.AddWithValue("@DOB", New Date(2008, 2, 29))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Birth year and scan year are 17 apart, and the leap-day birth date must not stop the age
        ' being worked out, so the row counts as under 21.
        Dim underAge As DataTable = APP_Data.clsData.AgeVerificationHistory(path, New Date(2025, 3, 1), New Date(2025, 3, 1), True)
        Assert.Equal(1, underAge.Rows.Count)
        Assert.Equal("1004", underAge.Rows(0)("SalesReceiptNumber"))
    End Sub

End Class

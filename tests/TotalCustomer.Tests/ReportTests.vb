Imports System.Data.SQLite
Imports Xunit

Public Class ReportTests

    ''' <summary>A data file with scans from today and yesterday; LicNum, DOB, receipt number.</summary>
    Private Shared Sub Scans(ByVal ParamArray rows As Object())
        ResetSettings()
        Dim path As String = NewDataFile()
        Using conn As New SQLiteConnection("Data Source=" & path & ";")
            conn.Open()
            ' Reads rows four values at a time (licence number, birth date, scan time and receipt
            ' number), so callers pass whole groups of four.
            For i As Integer = 0 To rows.Length - 1 Step 4
                Using cmd As New SQLiteCommand("INSERT INTO AgeVerifications(LicNum, DOB, DateScanned, SalesReceiptNumber) VALUES(@LicNum, @DOB, @DateScanned, @Receipt)", conn)
                    cmd.Parameters.AddWithValue("@LicNum", rows(i))
                    cmd.Parameters.AddWithValue("@DOB", rows(i + 1))
                    ' The scan time is stored as sortable 's' text, the same form the data tests
                    ' insert directly.
                    cmd.Parameters.AddWithValue("@DateScanned", CDate(rows(i + 2)).ToString("s"))
                    cmd.Parameters.AddWithValue("@Receipt", rows(i + 3))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AgeVerificationReportListsTheDaysScansWithTheLicenceMasked()
        ' One scan is from today and one from yesterday, so a today-only span shows just the
        ' first.
        Scans("A1234567", Date.Today.AddYears(-30), Date.Now, "1001",
              "B7654321", Date.Today.AddYears(-40), Date.Now.AddDays(-1), "1000")
        Dim report As New rptAgeVerifications(Date.Today, Date.Today)
        report.Run()

        Dim lines As List(Of String) = report.Document.Lines
        Assert.Contains(lines, Function(l) l.Contains("ID Verification History") AndAlso l.Contains("Report Span from: " & Date.Today.ToShortDateString))
        ' The mask keeps the first two and last two characters, so A1234567 becomes A1XXXX67; only
        ' one line carries it because yesterday's scan is left out.
        Dim detail As String = Assert.Single(lines, Function(l) l.Contains("XXXX"))
        Assert.Contains("A1XXXX67", detail)
        Assert.Contains("1001", detail)
        Assert.Contains(Date.Today.AddYears(-30).ToShortDateString, detail)
        Assert.DoesNotContain(lines, Function(l) l.Contains("1000"))
    End Sub

    <Fact>
    Public Sub RejectedSalesReportListsOnlyUnderTwentyOneWithTheAge()
        ' The second birth date is one day short of 19 years ago, so that customer is 18, and the
        ' 30-year-old is left out.
        Scans("A1234567", Date.Today.AddYears(-30), Date.Now, "1001",
              "M55", Date.Today.AddYears(-19).AddDays(1), Date.Now, "1002")
        Dim report As New rptRejectedSales(Date.Today, Date.Today)
        report.Run()

        Dim lines As List(Of String) = report.Document.Lines
        Assert.DoesNotContain(lines, Function(l) l.Contains("A1234567"))
        Dim detail As String = Assert.Single(lines, Function(l) l.Contains("M55"))
        Assert.Contains("1002", detail)
        ' The age is the last tab-separated column.
        Assert.EndsWith(vbTab & "18", detail)
    End Sub

End Class

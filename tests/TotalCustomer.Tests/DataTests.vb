Imports Xunit

Public Class DataTests

    Private Shared Function Card(ByVal birth As Date) As IdentificationCard
        Return ParseCard("MANUAL::" & birth.ToShortDateString & "||L" & birth.Year & "|test")
    End Function

    <Fact>
    Public Sub RecordedVerificationComesBackAndOnlyInvalidScansKeepsUnderTwentyOne()
        ResetSettings()
        Dim path As String = NewDataFile()

        Dim adult As Integer = APP_Data.clsData.RecordAgeVerification(path, "1001", Card(Date.Today.AddYears(-30)))
        Dim minor As Integer = APP_Data.clsData.RecordAgeVerification(path, "1002", Card(Date.Today.AddYears(-19)))
        Assert.True(adult > 0 AndAlso minor > adult)

        Dim all As DataTable = APP_Data.clsData.AgeVerificationHistory(path, Date.Today, Date.Today, False)
        Assert.Equal(2, all.Rows.Count)
        Assert.Equal("L" & Date.Today.AddYears(-30).Year, all.Rows(0)("LicNum"))
        Assert.Equal("1001", all.Rows(0)("SalesReceiptNumber"))

        Dim invalid As DataTable = APP_Data.clsData.AgeVerificationHistory(path, Date.Today, Date.Today, True)
        Assert.Equal(1, invalid.Rows.Count)
        Assert.Equal("1002", invalid.Rows(0)("SalesReceiptNumber"))

        Assert.Equal(0, APP_Data.clsData.AgeVerificationHistory(path, Date.Today.AddDays(-3), Date.Today.AddDays(-1), False).Rows.Count)
    End Sub

End Class

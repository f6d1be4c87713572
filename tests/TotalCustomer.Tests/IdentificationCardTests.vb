Imports Xunit

Public Class IdentificationCardTests

    Public Sub New()
        ' The card parser reads LogIDCardScans and keeps its black list beside the settings file.
        ResetSettings()
    End Sub

    Private Shared Sub InShell(ByVal command As String)
        Using sh As Process = Process.Start(New ProcessStartInfo("sh", "-c """ & command & """") With {.UseShellExecute = False})
            sh.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub MagstripeThreeTracksGiveNameAddressNumberDatesAndBody()
        Dim track3 As String = "!!62704".PadRight(29) & "1510180BRNBLU"
        ' A leftover test file of the scanner's debugging does not replace a scan. Under Mono the
        ' add-on's "c:\testid.txt" is a file of that very name in the working folder, read once a
        ' folder "c:" is there too; System.IO would map the name to c:/testid.txt, so the shell
        ' writes the file.
        IO.Directory.CreateDirectory("c:")
        InShell("printf %s '%WIMADISON^STONE$BOB^9 OAK AVE^?;636035987654321=2812200001159?' > 'c:\testid.txt'")
        Dim card As IdentificationCard
        Try
            card = ParseCard("%ILSPRINGFIELD^LEE$ANN$MARIE^1 MAIN ST^?;636035123456789=2812199001159?+" & track3 & "?")
        Finally
            InShell("rm -r c: 'c:\testid.txt'")
        End Try

        Assert.Equal(IdentificationCard.AuthType.MagStripe, card.EntryType)
        Assert.Equal("Ann", card.FirstName)
        Assert.Equal("Marie", card.MiddleName)
        Assert.Equal("Lee", card.LastName)
        Assert.Equal("IL", card.State)
        Assert.Equal("123456789", card.CardNumber)
        Assert.Equal(New Date(1990, 1, 15), card.BirthDate)
        Assert.Equal(New Date(2028, 12, 15), card.ExpirationDate)
        Assert.Equal("62704", card.Zip)
        Assert.Equal("Male", card.Gender)
        Assert.True(card.CalculatedAge >= 36)
    End Sub

    <Fact>
    Public Sub AamvaBarcodeGivesTheCardFields()
        Dim data As String = "@" & vbLf & ChrW(30) & vbCr & "ANSI 636035090002DL00410278ZI03190008DL" & vbLf &
            "DCSLEE" & vbLf & "DACANN" & vbLf & "DADMARIE" & vbLf & "DAG1 MAIN ST" & vbLf & "DAISPRINGFIELD" & vbLf &
            "DAJIL" & vbLf & "DAK627040000" & vbLf & "DAQD123456789" & vbLf & "DBA12152028" & vbLf & "DBB01151990" & vbLf &
            "DBC2" & vbLf & "DAYBLU" & vbLf & "DAZBRN" & vbCr

        Dim card As IdentificationCard = ParseCard(data)

        Assert.Equal("Lee", card.LastName)
        Assert.Equal("Ann Marie Lee", card.FullName)
        Assert.Equal("62704", card.Zip)
        Assert.Equal("D123456789", card.CardNumber)
        Assert.Equal(New Date(1990, 1, 15), card.BirthDate)
        Assert.Equal(New Date(2028, 12, 15), card.ExpirationDate)
        Assert.Equal("F", card.Gender)

        ' Without a readable birth date the card has no age, so no age check can pass on it.
        Assert.Equal(0, ParseCard(data.Replace("DBB01151990" & vbLf, String.Empty)).CalculatedAge)
    End Sub

    <Fact>
    Public Sub ManualOverrideAndCancelEntries()
        Dim manual As IdentificationCard = ParseCard("MANUAL::" & New Date(2001, 3, 4).ToShortDateString & "||D55|Card damaged")
        Assert.Equal(IdentificationCard.AuthType.ManualEntry, manual.EntryType)
        Assert.Equal("D55", manual.CardNumber)
        Assert.Equal(Date.MinValue, manual.ExpirationDate)
        Assert.Equal(New Date(2001, 3, 4), manual.BirthDate)

        ' Born on 29 February, entered in a year without one.
        Assert.InRange(ParseCard("MANUAL::" & New Date(2000, 2, 29).ToShortDateString & "||D56|").CalculatedAge, Date.Today.Year - 2001, Date.Today.Year - 2000)

        Dim override As IdentificationCard = ParseCard("OVERRIDE::")
        Assert.Equal(IdentificationCard.AuthType.Override, override.EntryType)
        Assert.Equal(120, override.CalculatedAge)

        Assert.Equal(IdentificationCard.AuthType.Cancel, ParseCard("CANCEL::").EntryType)
    End Sub

    <Fact>
    Public Sub UnparseableScanIsRefused()
        Dim card As New IdentificationCard
        Assert.False(card.ParseData("1234567890", False, False, False))
        Assert.Equal(0, card.CalculatedAge)
    End Sub

End Class

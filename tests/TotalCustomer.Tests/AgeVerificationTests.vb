Imports ExampleHost
Imports Xunit

Public Class AgeVerificationTests

    ''' <summary>
    ''' The same item number stands for the lager in the host tests; adding it is what brings up the
    ''' age prompt here.
    ''' </summary>
    Private Const Lager As Long = 2002 ' its description, "IDReq21 Lager", asks for age 21

    ''' <summary>
    ''' Hands back a fresh data file through the ByRef argument so each test can count its rows, and
    ''' turns age verification on before the host and receipt are made.
    ''' </summary>
    Private Shared Function Start(ByVal service As QuietService, ByRef dataFile As String) As Receipt
        ResetSettings("EnableAgeVerification", "True")
        dataFile = NewDataFile()
        HostBehindLicence(service)
        Return NewReceipt(service)
    End Function

    <Fact>
    Public Sub ManualEntryOverTwentyOneWritesTheCommentAndRecordsTheScan()
        Dim service As New QuietService, dataFile As String = Nothing
        Dim receipt As Receipt = Start(service, dataFile)

        AnswerAgePromptManually(Date.Today.AddYears(-30))
        receipt.AddItem(Lager)

        Assert.Single(receipt.Items)
        ' The age of 30 comes from a birth date exactly 30 years before today; only the start of
        ' Comments is compared.
        Assert.StartsWith("/TC Scanned ID Calculated Age: 30 years. ID was manually entered for this receipt, Retained in Record # 1. TC/", receipt.GetFieldString("Comments"))
        Assert.Equal(1, RowCount(dataFile))
        Assert.Empty(service.Messages)
    End Sub

    <Fact>
    Public Sub UnderTwentyOneOrCancelRemovesTheLine()
        Dim service As New QuietService, dataFile As String = Nothing
        Dim receipt As Receipt = Start(service, dataFile)

        AnswerAgePromptManually(Date.Today.AddYears(-19))
        receipt.AddItem(Lager)
        Assert.Empty(receipt.Items)
        Assert.Contains("does not meet the minimum age requirements", Assert.Single(service.Messages))
        ' The refused scan still adds one row to the data file.
        Assert.Equal(1, RowCount(dataFile))

        ' Clearing g_idcard keeps the second AddItem from reusing the card from the first attempt.
        g_idcard = Nothing
        Answer(Of frmAgeVerificationPrompt)(Sub(prompt) prompt.btnCancel.PerformClick())
        receipt.AddItem(Lager)
        Assert.Empty(receipt.Items)
        ' Cancel removes the line with no further message or row, and Comments stays empty.
        Assert.Single(service.Messages)
        Assert.Equal(1, RowCount(dataFile))
        Assert.Equal(String.Empty, receipt.GetFieldString("Comments"))
    End Sub

End Class

Imports ExampleHost
Imports Xunit

Public Class DisplayTests

    Private Const Address As String = "http://localhost:22461/"

    <Fact>
    Public Sub DisplayMessagesSkipTheMembershipCheckOrAddTheMembershipWithoutAsking()
        ' Membership is on, renewal prompting is off, and display integration points at the local
        ' server started below.
        ResetSettings("EnableMembership", "True", "PromptForRenewal", "False", "EnableCustomerDisplayIntegration", "True", "SignalRHubAddress", Address)
        Using display As New DisplayHub.DisplayServer(Address)
            Dim service As New QuietService
            HostBehindLicence(service)
            Dim receipt As Receipt = NewReceipt(service)
            LetCustomerCheckFinish()

            display.SendTotalCustomerMessage(True, Nothing)
            ' Each sleep gives the display message time to arrive before the customer is set or
            ' the receipt is checked.
            Threading.Thread.Sleep(1000)
            receipt.SetFieldValue(Of Long)("BillToLookup", 3001)
            Threading.Thread.Sleep(1000)
            Assert.Empty(receipt.Items)
            Assert.Empty(service.Messages)
            Assert.Equal("Regular Price", receipt.GetFieldString("PrcLvlFormOnly"))

            ' Renewal prompting is now on, yet no box is answered, so the second message must add
            ' the membership without asking.
            cfgSet(configFileFullPath, "PromptForRenewal", "True")
            Dim second As Receipt = NewReceipt(service, 7002)
            display.SendTotalCustomerMessage(Nothing, True)
            Threading.Thread.Sleep(1000)
            second.SetFieldValue(Of Long)("BillToLookup", 3002)
            ' The line is added after SetFieldValue returns, so the test waits for it.
            Assert.True(WaitFor(Function() second.Items.Any()))
            Assert.Equal("New Membership", Assert.Single(second.Items).GetFieldString("Desc1"))
        End Using
    End Sub

End Class

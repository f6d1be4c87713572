Imports System.Xml.Linq
Imports ExampleHost
Imports Intuit.RSG.AddonContracts
Imports Xunit

''' <summary>The jobs as the example host joins the add-on: scans, receipt changes and receipt switches.</summary>
Public Class HostJobTests

    ''' <summary>
    ''' ColdMedicine is the item whose past sales the limit test counts, Milk serves as a plain
    ''' line, and Lager brings up the age prompt.
    ''' </summary>
    Private Const ColdMedicine As Long = 2004 ' "Limited pseudoephedrine"
    Private Const Milk As Long = 2001
    Private Const Lager As Long = 2002

    ''' <summary>
    ''' Fills a magstripe template with last name, first name, card number and state; the rest of
    ''' the tracks are fixed, so every swipe carries the same city, street and birth date.
    ''' </summary>
    Private Shared Function Swipe(ByVal last As String, ByVal first As String, ByVal number As String, Optional ByVal state As String = "IL") As String
        Return String.Format("%{3}SPRINGFIELD^{0}${1}^1 MAIN ST^?;636035{2}=2812199001159?", last, first, number, state)
    End Function

    ''' <summary>
    ''' Returns the ListID of the first store item whose Desc1 matches; First throws if there is
    ''' none.
    ''' </summary>
    Private Shared Function ItemNamed(ByVal store As PosStore, ByVal name As String) As Long
        Return CLng(store.Items.First(Function(i) CStr(i.Element("Desc1")) = name).Element("ListID"))
    End Function

    <Fact>
    Public Sub ScannedIdFindsTheStoredCustomerOrAddsANewOne()
        ResetSettings("EnableInstantCustomer", "True", "PersonalData", "Always Save")
        Dim service As New QuietService
        Dim host As AddonHost = HostBehindLicence(service)
        Dim receipt As Receipt = NewReceipt(service)

        ' Each answer is arranged before the scan that opens the match form; btnUse puts stored
        ' customer 3001, found for this card, on the receipt.
        Answer(Of frmCustomerVendorMatch)(Sub(match) match.btnUse.PerformClick())
        ' An ID swipe handled by the add-on leaves an empty result, even on the item scan type.
        Assert.Equal(String.Empty, host.Scan(Swipe("LEE", "ANN", "555000111"), POSScanType.Item, receipt, service.Store))
        Assert.Equal(3001L, receipt.GetFieldValue(Of Long)("BillToCustSID"))

        ' g_idcard is cleared between scans so each swipe is parsed afresh rather than matched to
        ' the card already held.
        g_idcard = Nothing
        ' Update and then Use and Save writes this swipe's new state, WI, to customer 3001.
        Answer(Of frmCustomerVendorMatch)(Sub(match)
                                              match.btnUpdate.PerformClick()
                                              match.btnUseAndSave.PerformClick()
                                          End Sub)
        Assert.Equal(String.Empty, host.Scan(Swipe("LEE", "ANN", "555000111", "WI"), POSScanType.Item, receipt, service.Store))
        Assert.Equal("WI", CStr(service.Store.Customer(3001).Element("BillAddress").Element("State")))

        g_idcard = Nothing
        ' Add and then Use and Save creates a customer for an unknown card; the test takes the
        ' last stored customer as that new one.
        Answer(Of frmCustomerVendorMatch)(Sub(match)
                                              match.btnAdd.PerformClick()
                                              match.btnUseAndSave.PerformClick()
                                          End Sub)
        Assert.Equal(String.Empty, host.Scan(Swipe("ZED", "ZOE", "777000222"), POSScanType.Contact, receipt, service.Store))
        Dim added As XElement = service.Store.Customers.Last()
        Assert.Equal("Zoe", CStr(added.Element("FirstName")))
        Assert.Equal(CLng(added.Element("ListID")), receipt.GetFieldValue(Of Long)("BillToCustSID"))
        ' The card number and birth date land in custom fields of the new customer, the date as
        ' short-date text.
        Assert.Equal("777000222", service.Store.CustomField(CLng(added.Element("ListID")), "CardNumber"))
        Assert.Equal(New Date(1990, 1, 15).ToShortDateString, service.Store.CustomField(CLng(added.Element("ListID")), "BirthDate"))
    End Sub

    <Fact>
    Public Sub ScanIdButtonPutsTheSwipedCustomerOnTheReceipt()
        ResetSettings("EnableInstantCustomer", "True", "ScanPromptTimeout", "300")
        Dim service As New QuietService
        ' Two hosts share the service: this one supplies the access points whose Scan ID button is
        ' pressed, and the other is put behind the licence.
        Dim buttons As AddonHost = NewHost(service)
        buttons.LoadAccessPoints()
        HostBehindLicence(service)
        Dim receipt As Receipt = NewReceipt(service)

        ' The card reader types into the prompt's box, a key press per character.
        Dim onKeyPress As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Answer(Of frmInstantCustomerPrompt)(Sub(prompt)
                                                For Each c As Char In Swipe("LEE", "ANN", "555000111")
                                                    ' OnKeyPress is protected on Control, so it is
                                                    ' reached through reflection and invoked on
                                                    ' txtGetScan.
                                                    onKeyPress.Invoke(prompt.txtGetScan, {New KeyPressEventArgs(c)})
                                                Next
                                            End Sub)
        Answer(Of frmCustomerVendorMatch)(Sub(match) match.btnUse.PerformClick())
        ' Both answers are in place before Execute, which opens the prompt and then the match
        ' form.
        buttons.AccessPoints.Single(Function(p) p.Caption = "Scan ID").Execute(Nothing)
        Assert.Equal(3001L, receipt.GetFieldValue(Of Long)("BillToCustSID"))
    End Sub

    <Fact>
    Public Sub PurchaseHistoryOverTheLimitTrimsOrRemovesTheLine()
        ResetSettings("EnablePurchasingLimits", "True", "EnableLimitNumber", "True", "PurchasingLimitsNumber", "3",
                      "PurchasingLimitsTimeLength", "Day", "AllowOverrideLimitedPurchasing", "False")
        Dim service As New QuietService
        ' sold gives the lines of one past sale of the limited item; customers 3003, 3002 and 3001
        ' bought 2, 4 and 3 today.
        Dim sold = Function(qty As Integer) {New XElement("SalesReceiptItemRet", New XElement("ListID", ColdMedicine), New XElement("Qty", qty))}
        service.Store.SaveSale(6001, 3003, Date.Today, sold(2))
        service.Store.SaveSale(6002, 3002, Date.Today, sold(4))
        service.Store.SaveSale(6003, 3001, Date.Today, sold(3))
        HostBehindLicence(service)

        Dim receipt As Receipt = NewReceipt(service)
        receipt.SetFieldValue(Of Long)("BillToLookup", 3003)
        ' With 2 already bought and a limit of 3, the 3 asked for are cut to 1, and the message
        ' gives both counts.
        receipt.AddItem(ColdMedicine, 3)
        Assert.Equal(1.0, Assert.Single(receipt.Items).GetFieldValue(Of Double)("Qty"))
        Assert.Contains("Previous puchase count is already at 2 (3 on receipt)", Assert.Single(service.Messages))

        Dim other As Receipt = NewReceipt(service, 7002)
        other.SetFieldValue(Of Long)("BillToLookup", 3002)
        ' Customer 3002 is already past the limit with 4, so even a single unit is removed, adding
        ' a second message.
        other.AddItem(ColdMedicine, 1)
        Assert.Empty(other.Items)
        Assert.Equal(2, service.Messages.Count)

        ' History exactly at the limit leaves no room for one more.
        Dim atLimit As Receipt = NewReceipt(service, 7003)
        atLimit.SetFieldValue(Of Long)("BillToLookup", 3001)
        atLimit.AddItem(ColdMedicine, 1)
        Assert.Empty(atLimit.Items)
        Assert.Equal(3, service.Messages.Count)
    End Sub

    <Fact>
    Public Sub ExpiredMemberGetsTheRenewalWhenAcceptedAndBlockModeRemovesTheLines()
        ' Customer 3001 is the expired member in the example store, and rewards are for members
        ' only.
        ResetSettings("EnableMembership", "True", "OnlyAllowMembersRewards", "True")
        Dim service As New QuietService
        HostBehindLicence(service)
        Dim receipt As Receipt = NewReceipt(service)
        LetCustomerCheckFinish()

        ' The renewal question is answered Yes ahead of time, since it may come from a thread
        ' other than the test's.
        AnswerMessageBoxOnAnyThread("Contoso Total Customer", System.Windows.Forms.DialogResult.Yes)
        receipt.SetFieldValue(Of Long)("BillToLookup", 3001)
        ' The customer check runs after SetFieldValue returns, so the test polls for the member
        ' price level and the stored rewards flag.
        Assert.True(WaitFor(Function() receipt.GetFieldString("PrcLvlFormOnly") = "Custom price"))
        Assert.Equal("Membership Renewal", Assert.Single(receipt.Items).GetFieldString("Desc1"))
        Assert.True(WaitFor(Function() CStr(service.Store.Customer(3001).Element("IsRewardsMember")) = "true"))
        ' Taking the offered renewal off again takes the member price off too.
        receipt.DeleteItem(receipt.Items.Single())
        Assert.Equal("Regular Price", receipt.GetFieldString("PrcLvlFormOnly"))

        ' A second service runs in block mode without the renewal prompt; Milk is added before the
        ' member is picked, so it must be taken off.
        ResetSettings("EnableMembership", "True", "MembershipBlockItemAdds", "True", "PromptForRenewal", "False")
        Dim blocked As New QuietService
        HostBehindLicence(blocked)
        Dim second As Receipt = NewReceipt(blocked)
        second.AddItem(Milk)
        LetCustomerCheckFinish()
        second.SetFieldValue(Of Long)("BillToLookup", 3001)
        Assert.True(WaitFor(Function() Not second.Items.Any()))
        Assert.Contains("Any items already selected will be removed", Assert.Single(blocked.Messages))
    End Sub

    <Fact>
    Public Sub ReceiptSwitchAddsTheSoldMonthsAndWritesTheReceiptNumberOnTheScan()
        ' Only age verification is on, and the fresh data file is where the scan row and its
        ' receipt number are looked up.
        ResetSettings("EnableAgeVerification", "True")
        Dim dataFile As String = NewDataFile()
        Dim service As New QuietService
        HostBehindLicence(service)
        Dim receipt As Receipt = NewReceipt(service)
        receipt.SetFieldValue(Of Long)("BillToLookup", 3001)
        ' A 30-year-old manual entry answers the age prompt for Lager, and its row holds receipt
        ' number 0 until the receipt is saved, as checked below.
        AnswerAgePromptManually(Date.Today.AddYears(-30))
        receipt.AddItem(Lager)
        Assert.Single(service.Store.Items, Function(i) CStr(i.Element("Desc1")) = "Membership Renewal")
        receipt.AddItem(ItemNamed(service.Store, "Membership Renewal"))
        Assert.Equal("0", APP_Data.clsData.AgeVerificationHistory(dataFile, Date.Today, Date.Today, False).Rows(0)("SalesReceiptNumber"))

        ' The sold months and the receipt number are checked only after the next receipt is
        ' opened.
        Dim number As Integer = receipt.Save()
        NewReceipt(service, 7002)

        ' The renewal sets MembershipExp to 12 months after today, stored as short-date text.
        Assert.Equal(DateAdd(DateInterval.Month, 12, Date.Today).ToShortDateString, service.Store.CustomField(3001, "MembershipExp"))
        Assert.Equal(number.ToString, APP_Data.clsData.AgeVerificationHistory(dataFile, Date.Today, Date.Today, False).Rows(0)("SalesReceiptNumber"))
    End Sub

    <Fact>
    Public Sub AMembershipSoldOnOneReceiptLeavesTheRewardsOfTheNextOnesAlone()
        ResetSettings("EnableMembership", "True", "OnlyAllowMembersRewards", "True")
        Dim service As New QuietService
        HostBehindLicence(service)
        Dim first As Receipt = NewReceipt(service)
        LetCustomerCheckFinish()
        AnswerMessageBoxOnAnyThread("Contoso Total Customer", System.Windows.Forms.DialogResult.Yes)
        first.SetFieldValue(Of Long)("BillToLookup", 3001)
        Assert.True(WaitFor(Function() first.GetFieldString("PrcLvlFormOnly") = "Custom price"))
        first.Save()

        Dim second As Receipt = NewReceipt(service, 7002)
        LetCustomerCheckFinish()
        second.SetFieldValue(Of Long)("BillToLookup", 3001)
        Assert.True(WaitFor(Function() second.GetFieldString("PrcLvlFormOnly") = "Custom price"))
        second.AddItem(Milk)
        ' Adding Milk keeps the member price, so the renewal saved on the first receipt did not
        ' take the second one's rewards away.
        Assert.Equal("Custom price", second.GetFieldString("PrcLvlFormOnly"))
        second.Save()
        ' Opening a third receipt ends the second, and the customer's rewards flag must still be
        ' true afterwards.
        NewReceipt(service, 7003)

        Assert.Equal("true", CStr(service.Store.Customer(3001).Element("IsRewardsMember")))
    End Sub

End Class

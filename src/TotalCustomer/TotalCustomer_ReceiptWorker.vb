' Enforces membership, purchasing-limit and age-verification rules on the receipt being rung up in
' the point-of-sale host, and is loaded through MEF as a receipt add-in. The constructor
' subscribes Rx streams over the host's invoice changes, each keyed on a different field. Quantity
' changes run limit and age checks on the selected line, customer changes decide membership, every
' change refreshes the shared receipt entity, and a new DocSID settles the finished receipt.
' Handlers share state through instance fields and APP_Globals, such as _ValidMembership,
' _MembershipIsTentative and the scanned ID card. Host data is read and written with hand-built
' QBPOSXML requests, and an optional SignalR hub can preset two per-receipt flags.
Imports System.ComponentModel.Composition
Imports System.Reactive.Linq
Imports System.Text
Imports System.Threading
Imports System.Windows.Interop
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host
Imports System.Xml
Imports System.Runtime.InteropServices
Imports Microsoft.AspNet.SignalR.Client

''' <summary>
''' MEF exports this class as an IAddon for the receipt area. IAddon carries IDisposable, which
''' Dispose below implements, so the subscriptions and hub connection made in the constructor last
''' until the host disposes the add-in.
''' </summary>
<Export(GetType(IAddon)), AddonMetadata(Area:=POSArea.Receipt)> _
Public Class TotalCustomer_ReceiptWorker
    Implements IAddon


    ''' <summary>
    ''' MEF fills this import only after the importing constructor returns. The constructor
    ''' therefore works with its service parameter, while every handler and query helper uses
    ''' _service.
    ''' </summary>
    <Import()>
    Private _service As IPOSService
    ''' <summary>
    ''' These are the subscription handles for the four receipt streams. Each is assigned only when
    ''' its feature test in the constructor passes, and Dispose repeats the same tests before
    ''' disposing it.
    ''' </summary>
    Private ReadOnly _WhenItemAdded As IDisposable
    Private ReadOnly _WhenCustomerChanged As IDisposable
    Private ReadOnly _WhenNewReceiptCreated As IDisposable
    Private ReadOnly _WhenReceiptChanged As IDisposable
    ''' <summary>
    ''' Holds the SignalR hub connection as an IDisposable so Dispose can close it. It stays Nothing
    ''' when customer display integration is off.
    ''' </summary>
    Private tcSub As IDisposable

    Private DialogResults As Integer

    ''' <summary>
    ''' DocSID of the receipt currently open. ReceiptSIDChanged replaces it only after settling the
    ''' old receipt, so when a new receipt appears this still names the one that just finished. It
    ''' is 0 before any receipt has been seen.
    ''' </summary>
    Private _CurrentDocSID As Long
    ''' <summary>
    ''' True when the bill-to customer has an unexpired membership, when no customer is selected, or
    ''' once a membership item is on the receipt. False makes the item handler block adds when that
    ''' is configured, and drives the warnings in the customer-change continuation.
    ''' </summary>
    Private _ValidMembership As Boolean
    ''' <summary>
    ''' Expiry read for the current customer. It is left at Nothing (DateTime.MinValue) when no date
    ''' could be parsed, which selects the new-member item over the renewal item and picks the
    ''' wording of the prompts and messages.
    ''' </summary>
    Private _CurrentCustomerMembershipDate As DateTime
    ''' <summary>
    ''' Set when the member price level was applied to the receipt. Clearing the customer later then
    ''' restores "Regular Price" once, and resets this flag.
    ''' </summary>
    Private _MembershipPricingHasBeenSet As Boolean
    Private _ValidatedAge As Integer
    ''' <summary>
    ''' True while membership counts as valid only because a membership item was added or found on
    ''' this receipt. If the item leaves the receipt, or the receipt ends without selling it, member
    ''' pricing and rewards are withdrawn.
    ''' </summary>
    Private _MembershipIsTentative As Boolean

    ''' <summary>
    ''' ListIDs of the new-member and renewal items, resolved in the constructor. They are compared
    ''' against line ItemSIDs to find membership items on the receipt.
    ''' </summary>
    Private ListIDOfNewMemberItemName As Long
    Private ListIDOfRenewalItemName As Long
    ''' <summary>
    ''' Flag pushed by the customer display hub. While it is True, the customer-change handler skips
    ''' all membership checks. It is reset to False whenever a new receipt starts.
    ''' </summary>
    Private SkipTCProcessing As Boolean
    ''' <summary>
    ''' Flag pushed by the hub meaning the customer already agreed to a membership.
    ''' PromptCustomerForMembership then adds the item without asking. It is also reset when a new
    ''' receipt starts.
    ''' </summary>
    Private NewCustomerAddMembership As Boolean

    ''' <summary>
    ''' The steps run in order: build the feature subscriptions, record the host window, resolve the
    ''' two membership item ListIDs, then optionally join the SignalR hub. Any exception is logged
    ''' and skips the remaining steps without failing construction.
    ''' </summary>
    <ImportingConstructor()>
    Public Sub New(service As IPOSService)
        Try


            ' A failed licence only shows a message here. Construction continues, and each
            ' subscription test below decides for itself whether the licence is required.
            If APP_Globals.LicenceIsValid = False Then
                MsgBox("Contoso Total Customer Seems to have found a problem with your license. Ensure you have an active connection to the internet and restart QuickBooks POS. If you no longer want to use this addon please disable it by going to the tools menu under File. If you continue to have problems, call Contoso Retail.")
            End If
            ' By operator precedence, only the age-verification clause needs a valid licence and
            ' IsEnabled. EnableMembership or EnablePurchasingLimits alone also create this
            ' subscription.
            If (APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso (APP_Globals.useAgeVerification AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAgeVerification")))) Or CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership")) Or CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnablePurchasingLimits")) Then
                ' Keyed on InvcTotalQty, so the item handler runs when the receipt's total
                ' quantity changes, and for the first invoice seen. It does not run for edits that
                ' leave the quantity alone, such as a price change.
                _WhenItemAdded = service.WhenDocumentChanged.Where(Function(x) x.SchemaType = POSSchemaType.[Invoice]).DistinctUntilChanged(Function(x) x.GetFieldValue(Of Double)("InvcTotalQty")).Subscribe(New Action(Of IPOSEntity)(AddressOf TotalCustomer_ReceiptWorker_ReceiptItemCountChanged))
            End If
            'Allow only one, otherwise it will create a new customer everytime.
            If (APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso APP_Globals.useInstantCustomer AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer"))) Or (APP_Globals.useMembership AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership"))) Then
                ' Keyed on BillToCustSID, so the membership checks run each time a different
                ' customer is placed on the receipt, including a change back to 0.
                _WhenCustomerChanged = service.WhenDocumentChanged.Where(Function(x) x.SchemaType = POSSchemaType.[Invoice]).DistinctUntilChanged(Function(x) x.GetFieldValue(Of Long)("BillToCustSID")).Subscribe(New Action(Of IPOSEntity)(AddressOf TotalCustomer_ReceiptWorker_ReceiptCustomerChanged))
            End If
            'only allow one here.
            If APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso APP_Globals.useInstantCustomer AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer")) OrElse APP_Globals.useMembership AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership")) Then
                ' The test above has the same shape as the one before it: AndAlso binds tighter
                ' than OrElse, so the membership clause alone is enough. There is no distinct key
                ' here, so every invoice change refreshes APP_Globals._SalesReceiptEntity, which
                ' the membership prompt and the customer-change continuation use as the receipt.
                _WhenReceiptChanged = service.WhenDocumentChanged.Where(Function(x) x.SchemaType = POSSchemaType.[Invoice]).Subscribe(New Action(Of IPOSEntity)(AddressOf TotalCustomer_ReceiptWorker_ReceiptChanged))
            End If
            If (APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso (APP_Globals.useAgeVerification AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAgeVerification")))) Or (APP_Globals.useInstantCustomer AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer"))) Or (APP_Globals.useMembership AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership"))) Then
                ' Keyed on DocSID, so ReceiptSIDChanged fires once per new receipt. That is where
                ' the finished receipt's membership sale is settled.
                _WhenNewReceiptCreated = service.WhenDocumentChanged.Where(Function(x) x.SchemaType = POSSchemaType.[Invoice]).DistinctUntilChanged(Function(x) x.GetFieldValue(Of Long)("DocSID")).Subscribe(New Action(Of IPOSEntity)(AddressOf TotalCustomer_ReceiptWorker_ReceiptSIDChanged))
            End If
            ' The window in the foreground at construction is kept as the host window. It later
            ' owns the blackout overlay and is used to centre the age prompt.
            APP_Globals.POS_hWnd = Declares.User32_API.GetForegroundWindow()
            'do Qbpos calls here because you need the service variable to store it.
            ListIDOfNewMemberItemName = LookUpItemListID(service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "NewMemberItemName"), "Service", "12")
            ' Both ListIDs are needed by the item and receipt handlers. LookUpItemListID adds a
            ' missing item to inventory, and an empty item name gives 0.
            ListIDOfRenewalItemName = LookUpItemListID(service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "RenewalItemName"), "Service", "12")

            ' ConnectToSignalRServer blocks until the hub connection starts, and a failure there
            ' is logged by the catch below.
            If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableCustomerDisplayIntegration")) Then
                Call ConnectToSignalRServer()
            End If
        Catch ex As Exception
            ' The failure is only logged and the add-in still loads. Subscriptions made before the
            ' failing step remain, and every later step is skipped.
            WriteLog(" --- QBPOSAddon.ReceiptWorker.New() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Listens to the customer display's hub; disposing tcSub closes the connection.
    ''' </summary>
    Private Sub ConnectToSignalRServer()
        ' The hub address comes from configuration. The proxy and both handlers are registered
        ' before Start, which the SignalR client requires for them to receive messages.
        Dim hub As New HubConnection(APP_Config.cfgGet(APP_Globals.configFileFullPath, "SignalRHubAddress"))
        Dim proxy As IHubProxy = hub.CreateHubProxy("TotalCustomerHub")
        proxy.On(Of TotalCustomerMessage)("TotalCustomerMessage", AddressOf OnTotalCustomerMessage)
        proxy.On(Of DialogResult)("DialogResult", AddressOf DialogResultReceived)
        ' Because the connection is stored before Start, Dispose still reaches it when Start
        ' throws.
        tcSub = hub
        ' Wait blocks the constructor until the connection is up. A failed start throws here and
        ' is logged by the constructor's catch.
        hub.Start().Wait()
    End Sub
    ''' <summary>
    ''' Applies a hub message to the two receipt flags. A field without a value leaves the current
    ''' flag unchanged, so the display can send one flag at a time.
    ''' </summary>
    Private Sub OnTotalCustomerMessage(ByVal obj As TotalCustomerMessage)
        Try
            If obj.NewCustomerAddMembership.HasValue Then
                Me.NewCustomerAddMembership = obj.NewCustomerAddMembership.Value
            End If
            If obj.SkipProcessing.HasValue Then
                Me.SkipTCProcessing = obj.SkipProcessing.Value
            End If
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.OnTotalCustomerMessage() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Each test mirrors one in the constructor, written with And/Or and a comparison to "True"
    ''' instead of AndAlso and CBool, so that only subscriptions that were created get disposed. The
    ''' two sets of tests must be changed together.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If ((APP_Globals.LicenceIsValid And APP_Globals.IsEnabled And APP_Globals.useAgeVerification And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAgeVerification") = "True")) Or APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True" Or APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnablePurchasingLimits") = "True") Then
                _WhenItemAdded.Dispose()
            End If
            'Allow only one, otherwise it will create a new customer everytime.
            If ((APP_Globals.LicenceIsValid And APP_Globals.IsEnabled And APP_Globals.useInstantCustomer And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") = "True")) Or (APP_Globals.useMembership And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True"))) Then
                _WhenCustomerChanged.Dispose()
            End If
            'only allow one here.
            If APP_Globals.LicenceIsValid And APP_Globals.IsEnabled And APP_Globals.useInstantCustomer And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") = "True") Or APP_Globals.useMembership And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True") Then
                _WhenReceiptChanged.Dispose()
            End If
            If (APP_Globals.LicenceIsValid And APP_Globals.IsEnabled And APP_Globals.useAgeVerification And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAgeVerification") = "True")) Or (APP_Globals.useInstantCustomer And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") = "True")) Or (APP_Globals.useMembership And (APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True")) Then
                _WhenNewReceiptCreated.Dispose()
            End If
            ' The shared card and scan string are cleared here only when the licence is valid.
            If APP_Globals.LicenceIsValid = True Then
                ClearCardScanData()
                Console.WriteLine("Worker Disposed")
            End If

            ' tcSub is only set when hub integration ran, and disposing it closes the connection.
            If tcSub IsNot Nothing Then
                tcSub.Dispose()
            End If
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.Dispose() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Protected Overrides Sub Finalize()
        Console.WriteLine("Worker Destroyed")
        MyBase.Finalize()
    End Sub


    ''' <summary>
    ''' Drops the ID card and raw scan string shared through APP_Globals. ValidateAgeForCurrentItem
    ''' prompts for an ID whenever a restricted item meets a Nothing card, so this is what makes
    ''' each new receipt ask again.
    ''' </summary>
    Private Sub ClearCardScanData()
        APP_Globals.g_idcard = Nothing
        APP_Globals.g_cardstring = String.Empty
    End Sub

    ''' <summary>
    ''' Keeps APP_Globals._SalesReceiptEntity pointing at the latest receipt entity. The
    ''' customer-change code uses that global to add or remove items and to change the price level.
    ''' </summary>
    Private Sub TotalCustomer_ReceiptWorker_ReceiptChanged(posEntity As IPOSEntity)
        Try
            APP_Globals._SalesReceiptEntity = posEntity
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ReceiptChanged() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per new DocSID and settles the previous receipt, identified by _CurrentDocSID,
    ''' before overwriting it. It reads what membership that receipt sold, records its number
    ''' against the scanned ID, and clears per-receipt state. It then extends the buyer's membership
    ''' or withdraws tentative rewards, and only after that stores the new DocSID.
    ''' </summary>
    Private Sub TotalCustomer_ReceiptWorker_ReceiptSIDChanged(posEntity As IPOSEntity)
        Dim CustomerListID As Long
        Dim TxnNumber As String
        Try
            'get current SID, check if its a creation, then do transaction to get previous so verification doesn't set membership again.
            Dim TimeToAdd As Integer = VerifyMembershipSold(_CurrentDocSID, CustomerListID, TxnNumber)
            ' This must run before ClearCardScanData, because it needs the card scanned during the
            ' finished receipt together with that receipt's number. TxnNumber stays Nothing when
            ' the query returned no receipt.
            APP_Data.clsData.VerifyRecordedSalesReceiptNumber(APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile"), APP_Globals.g_idcard, TxnNumber, _CurrentDocSID)
            ClearCardScanData()
            ' Hub flags apply to one receipt only, so both return to their defaults here.
            SkipTCProcessing = False
            NewCustomerAddMembership = False

            ' CustomerListID stays 0 when the finished receipt had no customer or the query
            ' failed, and then no membership change is made.
            If CustomerListID <> 0 Then
                If TimeToAdd > 0 Then
                    ' A positive month count means a membership item was actually sold, so the
                    ' customer's expiry is pushed forward by that many months.
                    IncrimentMembershipOnCustomer(CustomerListID, TimeToAdd)
                End If
                ' Membership was granted during the sale but no membership item was sold, so
                ' rewards are turned off for that customer.
                If _MembershipIsTentative = True AndAlso TimeToAdd <= 0 Then
                    SetRewardsOnCustomer(CustomerListID, False)
                End If
            End If
            ' Tentative state belongs to the receipt just settled. Clearing it before storing the
            ' new DocSID keeps it out of the next sale.
            _MembershipIsTentative = False
            _CurrentDocSID = posEntity.GetFieldValue(Of Long)("DocSID")
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ReceiptSIDChanged() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to add a membership when the customer's membership is invalid and
    ''' PromptForRenewal is on. It returns True only when the customer declined; every other path,
    ''' including errors, returns False, and the continuation in ReceiptCustomerChanged uses that to
    ''' word its message. Adding or finding a membership item marks membership as valid but
    ''' tentative.
    ''' </summary>
    Private Function PromptCustomerForMembership() As Boolean
        Dim ReturnValue As Boolean
        Try
            WriteLog(String.Format(" --- QBPOSAddon.ReceiptWorker.PromptCustomerForMembership() --- _ValidMembership Value: {0}", _ValidMembership), APP_Common.POSLoggerSeverity.Debug)
            ' With a valid membership, or with prompting disabled, nothing is asked and the result
            ' is False.
            If _ValidMembership = False AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PromptForRenewal")) Then
                ' A membership item already on the receipt counts as a sale in progress, so no
                ' question is asked.
                If MembershipItemIsOnReceipt(CType(APP_Globals._SalesReceiptEntity, IPOSDocumentItems)) = False Then
                    Dim AddMembership As Boolean
                    'If global variable regarding new customer adding membership is true, save the question.
                    If NewCustomerAddMembership = False Then
                        ' Without the hub flag, the cashier is asked with a message box. This
                        ' method is only reached from the task started in ReceiptCustomerChanged,
                        ' so the box is shown from that task.
                        AddMembership = PromptCustomerForMembershipWithoutSignalR()
                    Else
                        AddMembership = True
                    End If
                    If AddMembership = True Then
                        Dim SelectedMembershipItem As Long
                        ' Nothing here means no expiry date was ever found, so the customer is new
                        ' and gets the new-member item. A customer with an expired date gets the
                        ' renewal item.
                        If _CurrentCustomerMembershipDate = Nothing Then
                            SelectedMembershipItem = ListIDOfNewMemberItemName
                        Else
                            SelectedMembershipItem = ListIDOfRenewalItemName
                        End If
                        ' The item goes onto the shared receipt entity. Membership then counts as
                        ' valid but tentative until ReceiptSIDChanged settles the receipt.
                        CType(APP_Globals._SalesReceiptEntity, IPOSDocumentItems).AddItem(SelectedMembershipItem)
                        _ValidMembership = True
                        _MembershipIsTentative = True
                    Else
                        ' True tells the continuation that the customer declined.
                        ReturnValue = True
                    End If
                Else
                    ' The item is already on the receipt, so membership is treated the same as if
                    ' it had just been added.
                    _ValidMembership = True
                    ReturnValue = False
                    _MembershipIsTentative = True
                End If
            Else
                ReturnValue = False
            End If
            Return ReturnValue
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.PromptCustomerForMembership() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks one of two questions depending on whether an expiry date was found. Only a Yes answer
    ''' returns True, and a failure to show the box returns False.
    ''' </summary>
    Private Function PromptCustomerForMembershipWithoutSignalR() As Boolean
        Try

            Dim dialogResult As Boolean = False


            If _CurrentCustomerMembershipDate = Nothing Then

                dialogResult = MsgBox("Non member customer, include a membership?", MsgBoxStyle.YesNo, "Contoso Total Customer") = MsgBoxResult.Yes
            Else

                dialogResult = MsgBox("Membership is expired, would you like to extend the membership?", MsgBoxStyle.YesNo, "Contoso Total Customer") = MsgBoxResult.Yes
            End If
            Return dialogResult
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.PromptCustomerForMembershipWithoutSignalR() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when a different bill-to customer is placed on or removed from the receipt. It works
    ''' out _ValidMembership from the customer's stored expiry date and optionally lets the cashier
    ''' correct a badly formed customer ID. It then starts PromptCustomerForMembership on a task,
    ''' whose continuation warns, blocks items, removes the customer, or applies member pricing and
    ''' rewards.
    ''' </summary>
    Private Sub TotalCustomer_ReceiptWorker_ReceiptCustomerChanged(posEntity As IPOSEntity)
        Try
            ' BillToCustSID is turned into text for the lookup helpers, so "0" below means no
            ' customer. Converting a Long never yields Nothing.
            Dim CustomerListID As String = CStr(posEntity.GetFieldValue(Of Long)("BillToCustSID"))

            WriteLog(String.Format(" --- QBPOSAddon.ReceiptWorker.ReceiptCustomerChanged() --- SkipTCProcessing ={0} NewCustomerAddMembership={1} ", SkipTCProcessing, NewCustomerAddMembership), APP_Common.POSLoggerSeverity.Debug)


            ' The whole membership path is skipped while the hub has set SkipTCProcessing, or when
            ' membership is switched off.
            If SkipTCProcessing = False And APP_Globals.useMembership = True AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership")) Then
                Dim ExpirationDate As String
                Dim CustomerIDText As String = String.Empty

                ' With no customer there is nothing to check, so membership counts as valid. The
                ' continuation then reverts member pricing if it had been set.
                If CustomerListID = "0" Or CustomerListID Is Nothing Then
                    _ValidMembership = True
                Else
                    ExpirationDate = GetMembershipExpDate(_service, CustomerListID, APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName"), CustomerIDText)
                    WriteLog(String.Format(" --- QBPOSAddon.ReceiptWorker.ReceiptCustomerChanged() --- Selected Customer Value: {0}", ExpirationDate), APP_Common.POSLoggerSeverity.Debug)
                    ' A customer is a member only while today is before the stored date. With an
                    ' expiry of tomorrow, membership is valid; on the expiry day itself, Now.Date
                    ' >= date and membership is invalid.
                    If IsDate(ExpirationDate) = True Then
                        _CurrentCustomerMembershipDate = CDate(ExpirationDate)
                        'May want to change the logic to validate membership three days prior to expiration.
                        If Now.Date >= _CurrentCustomerMembershipDate Then
                            _ValidMembership = False
                        Else
                            _ValidMembership = True
                        End If
                    Else
                        ' An unreadable or empty expiry resets the stored date to Nothing, so the
                        ' customer is treated as never having had a membership.
                        _CurrentCustomerMembershipDate = Nothing
                        _ValidMembership = False
                    End If
                    WriteLog(String.Format(" --- QBPOSAddon.ReceiptWorker.ReceiptCustomerChanged() --- _ValidMembership Value: {0}", _ValidMembership), APP_Common.POSLoggerSeverity.Debug)
                    ' CustomerIDText is filled by GetMembershipExpDate. When it is shorter than
                    ' ValidCustomerIDMinLength or longer than ValidCustomerIDMaxLength, the
                    ' cashier gets an input box prefilled with it. For example, with limits 6 and
                    ' 10, a four-character ID prompts.
                    If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PromptReplaceInvalidCustomerID")) AndAlso (CustomerIDText.Length < CInt(APP_Config.cfgGet(APP_Globals.configFileFullPath, "ValidCustomerIDMinLength")) Or CustomerIDText.Length > CInt(APP_Config.cfgGet(APP_Globals.configFileFullPath, "ValidCustomerIDMaxLength"))) Then

                        Dim ModifiedCustomerID = InputBox("Customer ID is not in the correct format, please provide a valid ID.", "Contoso Total Customer", CustomerIDText)
                        ' InputBox returns an empty string on Cancel, so only a non-empty,
                        ' different value is written back to the customer.
                        If ModifiedCustomerID <> String.Empty AndAlso ModifiedCustomerID <> CustomerIDText Then
                            UpdateCutomerID(_service, CLng(CustomerListID), ModifiedCustomerID)
                        End If
                    End If

                End If


                WriteLog(String.Format(" --- QBPOSAddon.ReceiptWorker.ReceiptCustomerChanged() --- _task start"), APP_Common.POSLoggerSeverity.Debug)
                ' The prompt runs on a thread-pool task so this handler can return at once. The
                ' membership outcome is decided in the continuation, after the task finishes, not
                ' here.
                Dim _task As Task(Of Boolean) = Task(Of Boolean).Factory.StartNew(Function() PromptCustomerForMembership())

                ' The continuation reads _ValidMembership after the prompt may have changed it, so
                ' accepting a membership lands in the valid branch below.
                _task.ContinueWith(Sub(antecedent)

                                       If _ValidMembership = False Then

                                           Dim MessageText As String

                                           ' True means the customer declined. In this invalid
                                           ' branch, False means no question was asked or the
                                           ' prompt failed, so the message reports a missing or
                                           ' expired date instead.
                                           If _task.Result = True Then
                                               If _CurrentCustomerMembershipDate = Nothing Then
                                                   MessageText = "Customer declined membership signup."
                                               Else
                                                   MessageText = "Customer decline to renew their membership."
                                               End If
                                           Else
                                               If _CurrentCustomerMembershipDate = Nothing Then
                                                   MessageText = "Membership expiration could not be found for this customer."
                                               Else
                                                   MessageText = "Membership has expired for this customer."
                                               End If
                                           End If

                                           ' Warn-only keeps the customer on the receipt.
                                           ' Otherwise the customer is removed in the branch
                                           ' further down.
                                           If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipWarnOnly")) Then
                                               ' Blocking also clears every line already on the
                                               ' receipt. The item handler likewise deletes lines
                                               ' added while membership stays invalid and blocking
                                               ' is on.
                                               If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds")) Then
                                                   If _CurrentCustomerMembershipDate = Nothing Then
                                                       _service.ShowMessage(MessageText & " Please correct before attempting to add Items to the receipt. Any items already selected will be removed.")
                                                   Else
                                                       _service.ShowMessage(MessageText & " Exp Date:" & _CurrentCustomerMembershipDate.ToShortDateString & ". Please correct before attempting to add Items to the receipt. Any items already selected will be removed.")
                                                   End If

                                                   ' The shared entity can still be Nothing, in which
                                                   ' case there is nothing to delete.
                                                   Dim DocItems As IPOSDocumentItems = CType(APP_Globals._SalesReceiptEntity, IPOSDocumentItems)
                                                   If DocItems Is Nothing Then

                                                   Else
                                                       For Each ReceiptItem As IPOSData In DocItems.Items
                                                           DocItems.DeleteItem(ReceiptItem)
                                                       Next
                                                   End If
                                               Else
                                                   'UnBlocked item
                                                   If _CurrentCustomerMembershipDate = Nothing Then
                                                       ' In warn-only mode without blocking, the message is
                                                       ' all that happens, and Exit Sub skips the pricing
                                                       ' code.
                                                       _service.ShowMessage(MessageText)
                                                   Else
                                                       _service.ShowMessage(MessageText & " Exp Date:" & _CurrentCustomerMembershipDate.ToShortDateString & ".")
                                                   End If
                                                   Exit Sub
                                               End If
                                           Else
                                               'Remove customer from receipt.
                                               If _CurrentCustomerMembershipDate = Nothing Then
                                                   ' When not in warn-only mode, the customer is
                                                   ' cleared from the receipt after the message.
                                                   _service.ShowMessage(MessageText & " Customer Will be removed from the receipt.")
                                               Else
                                                   _service.ShowMessage(MessageText & " Exp Date:" & _CurrentCustomerMembershipDate.ToShortDateString & ". Customer Will be removed from the receipt.")
                                               End If

                                               If APP_Globals._SalesReceiptEntity Is Nothing Then
                                                   'Just in case.
                                               Else
                                                   ' Emptying BillToLookup is how the customer is taken
                                                   ' off the receipt.
                                                   APP_Globals._SalesReceiptEntity.SetFieldValue(Of String)("BillToLookup", String.Empty)
                                               End If
                                               Exit Sub
                                           End If

                                       Else
                                           ' With a valid membership and a customer, the receipt
                                           ' switches to the configured member price level unless
                                           ' it is already set. Rewards are granted when rewards
                                           ' are limited to members.
                                           If CustomerListID <> "0" Then
                                               If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembersPriceLevel")) AndAlso APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipPriceLevelName") <> APP_Globals._SalesReceiptEntity.GetFieldString("PrcLvlFormOnly") Then
                                                   APP_Globals._SalesReceiptEntity.SetFieldString("PrcLvlFormOnly", APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipPriceLevelName"))
                                                   _MembershipPricingHasBeenSet = True
                                               End If

                                               If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "OnlyAllowMembersRewards")) Then
                                                   SetRewardsOnCustomer(CLng(CustomerListID), True)
                                               End If

                                           Else
                                               'CustomerID = 0
                                               If _MembershipPricingHasBeenSet = True Then
                                                   ' With no customer, member pricing set earlier is
                                                   ' undone by restoring "Regular Price". The flag is
                                                   ' then cleared so this happens only once.
                                                   If "Regular Price" <> APP_Globals._SalesReceiptEntity.GetFieldString("PrcLvlFormOnly") Then
                                                       APP_Globals._SalesReceiptEntity.SetFieldString("PrcLvlFormOnly", "Regular Price")
                                                       _MembershipPricingHasBeenSet = False
                                                   End If
                                               End If

                                           End If

                                       End If
                                   End Sub)
            End If

        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ReceiptCustomerChanged() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try

    End Sub

    Private Sub DialogResultReceived(obj As DialogResult)
        DialogResults = obj.ButtonResult
    End Sub

    ''' <summary>
    ''' Looks for either membership item by comparing each line's ItemSID with the ListIDs resolved
    ''' in the constructor, stopping at the first match. A Nothing list gives False.
    ''' </summary>
    Public Function MembershipItemIsOnReceipt(ItemList As IPOSDocumentItems) As Boolean
        Dim IsOnReceipt As Boolean = False
        If ItemList Is Nothing Then
            'No need to set it to false nessesarily, exit and recheck this function if a new "Item" is added.
        Else
            For Each c As IPOSData In ItemList.Items
                'one is waiver one is the value of the sales itemlistidx for Membership.
                If c.GetFieldValue(Of Int64)("ItemSID") = ListIDOfNewMemberItemName Or c.GetFieldValue(Of Int64)("ItemSID") = ListIDOfRenewalItemName Then
                    IsOnReceipt = True
                    Exit For
                End If
            Next
        End If
        Return IsOnReceipt
    End Function

    ''' <summary>
    ''' Runs when the receipt's total quantity changes. It first blocks items for non-members and
    ''' undoes tentative membership whose item was removed. It then works out the age needed for the
    ''' selected line and applies purchasing limits, which may delete or shrink that line. Finally
    ''' it hands the age to ValidateAgeForCurrentItem.
    ''' </summary>
    Public Sub TotalCustomer_ReceiptWorker_ReceiptItemCountChanged(posEntity As IPOSEntity)
        Try
            Dim DocItems As IPOSDocumentItems

            ' With membership invalid and blocking on, every line is removed. No limit or age
            ' check runs for that change.
            If _ValidMembership = False And APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembership") = "True" Then
                If APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipBlockItemAdds") = "True" Then


                    DocItems = CType(posEntity, IPOSDocumentItems)
                    For Each ReceiptItem As IPOSData In DocItems.Items
                        DocItems.DeleteItem(ReceiptItem)
                    Next
                    Exit Sub
                End If
            End If
            'New member waiver item and perhaps others?
            If _MembershipIsTentative = True Then
                ' Tentative membership whose item has been removed from the receipt is withdrawn
                ' here. Member pricing reverts, and rewards are turned off unless the customer's
                ' stored membership is still current.
                If MembershipItemIsOnReceipt(CType(posEntity, IPOSDocumentItems)) = False Then
                    'Reset values here
                    If APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableMembersPriceLevel") = "True" AndAlso APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipPriceLevelName") = posEntity.GetFieldString("PrcLvlFormOnly") Then
                        posEntity.SetFieldString("PrcLvlFormOnly", "Regular Price")
                    End If
                    If APP_Config.cfgGet(APP_Globals.configFileFullPath, "OnlyAllowMembersRewards") = "True" Then

                        Dim ExpirationDate As String
                        Dim CustomerIDText As String = String.Empty

                        ' The stored expiry decides whether the customer keeps rewards apart from
                        ' this receipt. With an expiry of today or earlier, or with no date at
                        ' all, rewards are switched off.
                        ExpirationDate = GetMembershipExpDate(_service, CStr(posEntity.GetFieldValue(Of Long)("BillToCustSID")), APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName"), CustomerIDText)
                        If IsDate(ExpirationDate) = True Then
                            Dim CurrentTentativeLimitPurchaseMembershipDate As DateTime = CDate(ExpirationDate)
                            'May want to change the logic to validate membership three days prior to expiration.
                            If Now.Date >= CurrentTentativeLimitPurchaseMembershipDate Then
                                SetRewardsOnCustomer(posEntity.GetFieldValue(Of Long)("BillToCustSID"), False)
                            End If
                        Else
                            SetRewardsOnCustomer(posEntity.GetFieldValue(Of Long)("BillToCustSID"), False)
                        End If

                    End If
                End If
            End If

            ' The remaining checks apply to the selected line. With no selected line, the change
            ' ends here.
            DocItems = CType(posEntity, IPOSDocumentItems)
            If DocItems.SelectedItem Is Nothing Then
                'No current item selected, exit sub. 
                Exit Sub
            Else
                'Has already been validated, exit sub
                'Find parsing to see if it already has age verification "NEEDED" in the comment.
            End If
            Dim ItemAgeRequired As Integer = 0
            ' AgeRestrictionDesignation picks where the required age comes from. Any value other
            ' than "by item" or "by dept" uses the single GlobalAge setting. A result of 0 means
            ' no age check.
            Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeRestrictionDesignation").ToLower
                Case "by item"
                    ItemAgeRequired = DetermineItemAge(DocItems.SelectedItem)
                Case "by dept"
                    ItemAgeRequired = DetermineDeptAge(DocItems.SelectedItem)
                Case Else
                    ItemAgeRequired = DetermineGlobalAge()
            End Select


            ' The string setting is compared with True through VB conversion, so purchasing limits
            ' run when the setting reads true in any letter case.
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnablePurchasingLimits") = True Then

                Dim IsLimited As Boolean = False

                ' "by item" matches the selected line's text against PurchasingLimitsItemString.
                ' Any other designation limits exactly the items that need an age check.
                Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsDesignation").ToLower
                    Case "by item"
                        Dim Tag As String = String.Empty
                        ' Maps the configured field name to the line field read below. An
                        ' unmatched name leaves the tag empty.
                        Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemField").ToLower

                            Case "item name"
                                Tag = "Desc1"
                            Case "item description"
                                Tag = "Desc2"
                            Case "item attribute"
                                Tag = "Attr"
                            Case "item size"
                                Tag = "Size"
                        End Select
                        ' Both sides are lowercased, so comparisons ignore case, and an unmatched
                        ' comparator leaves the item unlimited. For example, "starts with" and
                        ' "beer" limits "Beer 6pk" but not "Root Beer".
                        Dim Text As String = DocItems.SelectedItem.GetFieldString(Tag)
                        If Text IsNot Nothing Then

                            Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemComparator").ToLower

                                Case "starts with"
                                    If Text.ToLower.StartsWith(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString").ToLower) Then
                                        IsLimited = True
                                    End If
                                Case "contains"

                                    If Text.ToLower.Contains(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString").ToLower) Then
                                        IsLimited = True
                                    End If
                                Case "equals"
                                    If Text.ToLower = APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString").ToLower Then
                                        IsLimited = True
                                    End If
                                Case "ends with"
                                    If Text.ToLower.EndsWith(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsItemString").ToLower) Then
                                        IsLimited = True
                                    End If
                            End Select
                        End If
                    ' When limits are not set by item, age-restricted items count as limited.
                    Case Else
                        If ItemAgeRequired > 0 Then
                            'they already have to be 21 so no need for purchasing limits right now, but may in the future so not skipping other designations.
                            IsLimited = True
                        End If
                End Select

                Dim OverrideAnswer As MsgBoxResult
                If IsLimited = True Then
                    ' Limits are tracked per customer, so a limited line with no customer is
                    ' deleted. Zeroing the age then skips the age prompt for the deleted line.
                    If posEntity.GetFieldValue(Of Long)("BillToCustSID") = 0 Then
                        _service.ShowMessage("Limited items require that a customer is selected first.")
                        DocItems.DeleteItem(DocItems.SelectedItem)
                        ItemAgeRequired = 0
                        'Purchasing Limits already set to be same as ID, no need to chk
                    Else
                        ' Lines already overridden carry " *O" in Desc2 and are not checked again.
                        ' The space is not part of the test, so any "*O" in the text matches.
                        If DocItems.SelectedItem.GetFieldString("Desc2") Is Nothing OrElse Not DocItems.SelectedItem.GetFieldString("Desc2").Contains("*O") Then

                            ' AllowOverride decides whether the cashier is asked, where Yes keeps
                            ' the line, or only told, which is treated as No.
                            Dim AllowOverride As Boolean = APP_Config.cfgGet(APP_Globals.configFileFullPath, "AllowOverrideLimitedPurchasing")
                            Dim LimitNumberExceeded As Boolean = False
                            Dim PreviousSalesCount As Decimal = 0
                            Dim ReceiptCount As Decimal = 0
                            Dim OtherLinesCount As Decimal = 0
                            'Cashed in the membership number for the number of items limit.

                            If _ValidMembership = False AndAlso CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "LimitToOnlyMembers")) Then
                                ' LimitToOnlyMembers refuses limited items to non-members
                                ' outright, before any history is checked.
                                LimitNumberExceeded = True
                                If AllowOverride = True Then
                                    OverrideAnswer = MsgBox("Purchase restricted items are only allowed to be sold to customers with valid memberships. Do you wish to sell it anyway?", MsgBoxStyle.YesNo, "Limited Purchasing")
                                Else
                                    _service.ShowMessage("Purchase restricted items are only allowed to be sold to customers with valid memberships.")
                                    OverrideAnswer = MsgBoxResult.No
                                End If
                                ' Forces the count one above the limit so a No answer takes the
                                ' delete branch below. With PurchasingLimitsNumber 3 this sets 4,
                                ' and 4 >= 3 deletes the line.
                                PreviousSalesCount = CDec(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) + 1
                                'Ignore All other context for no membership, if the manager wants to scan in a barcode and override its reset to allow.
                                'the manager may need to have the limited number entered more then they would like access to buy limited items.
                                ' for no membership will be when a manager overrides for a customer without that sold memberships will need to pump up the number of allowed limited purchases
                                ' for the customer using this bypass.
                            End If

                            If LimitNumberExceeded = False Then
                                ' EnableLimitNumber turns on the per-customer quantity limit. When
                                ' it is off, a limited item passes once the membership test above
                                ' is met.
                                If APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableLimitNumber") = True Then

                                    ' Counts net units of this item sold to this customer over
                                    ' PurchasingLimitsTimeLength, meaning sales minus returns.
                                    PreviousSalesCount = CheckForPreviousSale(DocItems.SelectedItem.GetFieldValue(Of Int64)("ItemSID"), posEntity.GetFieldValue(Of Int64)("BillToCustSID"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsTimeLength"))

                                    ' -1000 is CheckForPreviousSale's failure value. After the
                                    ' message, the history is taken as 0, so only this receipt's
                                    ' quantity counts.
                                    If PreviousSalesCount = -1000 Then
                                        _service.ShowMessage("Unknown issue calculating customer's previous sales, please contact Contoso Retail for support.")
                                        PreviousSalesCount = 0
                                    End If

                                    ' If the history alone is at or above the limit, the limit is
                                    ' already exceeded without looking at the receipt.
                                    If PreviousSalesCount >= CInt(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) Then
                                        LimitNumberExceeded = True

                                    Else
                                        'Is exceeded by num on current receipt.
                                        For Each c As IPOSData In DocItems.Items
                                            ' Sums the Qty of every line with the same item, and
                                            ' uses NaturalPos to total the lines other than the
                                            ' selected one separately. This lets the selected line
                                            ' be cut back to what the limit leaves.
                                            If DocItems.SelectedItem.GetFieldValue(Of Int64)("ItemSID") = c.GetFieldValue(Of Int64)("ItemSID") Then
                                                If DocItems.SelectedItem.GetFieldValue(Of Integer)("NaturalPos") <> c.GetFieldValue(Of Integer)("NaturalPos") Then
                                                    OtherLinesCount += c.GetFieldValue(Of Double)("Qty")
                                                End If
                                                ReceiptCount += c.GetFieldValue(Of Double)("Qty")
                                            End If
                                        Next

                                        ' Example: limit 3, history 1, the selected line at Qty 2
                                        ' and another line at Qty 1 give ReceiptCount 3, and 1 + 3
                                        ' = 4 > 3 exceeds the limit.
                                        If PreviousSalesCount + ReceiptCount > CDec(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) Then
                                            LimitNumberExceeded = True
                                        End If
                                    End If
                                    If LimitNumberExceeded = True Then
                                        'prompt for setting those on the receipt as a Kit.

                                        If AllowOverride = True Then
                                            OverrideAnswer = MsgBox(String.Format("Purchasing Limit Exceeded for this customer. Previous puchase count is already at {0} ({1} on receipt). Do you wish to sell more anyway?", PreviousSalesCount, ReceiptCount), MsgBoxStyle.YesNo, "Limited Purchasing")
                                        Else
                                            _service.ShowMessage(String.Format("Purchasing Limit Exceeded for this customer. Previous puchase count is already at {0} ({1} on receipt).", PreviousSalesCount, ReceiptCount))
                                            OverrideAnswer = MsgBoxResult.No
                                        End If
                                    End If
                                End If

                            End If
                            If LimitNumberExceeded = True Then
                                ' A No answer either deletes the selected line or trims it to what
                                ' the limit leaves. A Yes answer appends " *O" to Desc2, so the
                                ' check above skips this line on later quantity changes.
                                If OverrideAnswer = MsgBoxResult.No Then
                                    ' With history already at or above the limit, the line is
                                    ' deleted and the age check skipped.
                                    If PreviousSalesCount >= CDec(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) Then
                                        DocItems.DeleteItem(DocItems.SelectedItem)
                                        ItemAgeRequired = 0
                                    ElseIf PreviousSalesCount + ReceiptCount > CDec(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) Then
                                        ' Trims the selected line to the remainder. With limit 3,
                                        ' history 1 and other lines totalling 1, Qty becomes 3 -
                                        ' (1 + 1) = 1.
                                        DocItems.SelectedItem.SetFieldValue(Of Double)("Qty", CDbl(CDec(APP_Config.cfgGet(APP_Globals.configFileFullPath, "PurchasingLimitsNumber")) - (PreviousSalesCount + OtherLinesCount)))
                                    End If

                                Else
                                    'Append text to the end of the description2 field to denote item as a limit item
                                    DocItems.SelectedItem.SetFieldString("Desc2", DocItems.SelectedItem.GetFieldString("Desc2") & " *O")
                                    'Turn the desc2 to use only the symbols as there is no way to differentiate the casing.
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Passing APP_Globals.g_idcard ByRef keeps the card scanned here for the rest of the
            ' receipt, so later restricted items do not prompt again. An age of 0 skips the
            ' checks.
            ValidateAgeForCurrentItem(posEntity, ItemAgeRequired, APP_Globals.g_idcard)

        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ReceiptItemCountChanged() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Builds a SalesReceiptQueryRq for one customer over a window ending now. It adds the Qty of
    ''' lines whose ListID equals ItemSID on Sales receipts and subtracts it on Return receipts. It
    ''' returns the net count when the response statusCode is "0" or "1", and -1000 for any other
    ''' status or an empty response.
    ''' </summary>
    Private Function CheckForPreviousSale(ByVal ItemSID As Long, ByVal CustomerListID As Long, ByVal LengthofTime As String) As Decimal
        'was going to pull only age retricted items but it would make less sense theres just not that many items.
        Dim QBPOSRequest As New StringBuilder


        QBPOSRequest.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
        QBPOSRequest.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
        'always requests based on a single customer.
        QBPOSRequest.Append("<SalesReceiptQueryRq>")
        QBPOSRequest.AppendFormat("<CustomerListID>{0}</CustomerListID>", CustomerListID)
        QBPOSRequest.Append("<HistoryDocStatus>Regular</HistoryDocStatus>")
        QBPOSRequest.Append("<TxnDateRangeFilter>")
        ' The window start depends on the setting. "day", "week", "month" and "year" go back one
        ' unit, "6 months" goes back two quarters, and "calendar year" starts on 1 January of the
        ' current year. Any other value omits FromTxnDate, leaving only the end date.
        Select Case LengthofTime.ToLower
            Case Is = "day"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(DateAdd("d", -1, Now), False))
            Case Is = "week"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(DateAdd("ww", -1, Now), False))
            Case Is = "month"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(DateAdd("m", -1, Now), False))
            Case Is = "6 months"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(DateAdd("q", -2, Now), False))
            Case Is = "year"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(DateAdd("yyyy", -1, Now), False))
            Case Is = "calendar year"
                QBPOSRequest.AppendFormat("<FromTxnDate>{0}</FromTxnDate>", FormatTextDate(CDate("1/1/" & Now.Year.ToString), False))
        End Select

        QBPOSRequest.AppendFormat("<ToTxnDate>{0}</ToTxnDate>", FormatTextDate(Now, False))
        QBPOSRequest.Append("</TxnDateRangeFilter>")

        ' Only the receipt lines, their ListID and Qty, and the receipt type are requested, which
        ' is all the count needs.
        QBPOSRequest.Append("<IncludeRetElement>SalesReceiptItemRet</IncludeRetElement>")
        QBPOSRequest.Append("<IncludeRetElement>ListID</IncludeRetElement>")
        QBPOSRequest.Append("<IncludeRetElement>Qty</IncludeRetElement>")
        QBPOSRequest.Append("<IncludeRetElement>SalesReceiptType</IncludeRetElement>")
        QBPOSRequest.Append("</SalesReceiptQueryRq>")
        QBPOSRequest.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

        Dim qBPOSResponse As String = String.Empty
        Dim reqDoc As New XmlDocument
        reqDoc.XmlResolver = Nothing
        Dim inStatusCode As String = String.Empty
        Dim OutCount As Decimal = 0

        Try
            qBPOSResponse = _service.ProcessQBPOSXMLRequest(QBPOSRequest.ToString)
        Catch ex As Exception
            WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer) --- " & ex.Message, APP_Common.POSLoggerSeverity.Info)
        End Try
        If qBPOSResponse <> String.Empty Then
            Try
                reqDoc.LoadXml(qBPOSResponse)
            Catch ex As Exception
                WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer LoadXml) " & ex.Message & " --- " & qBPOSResponse & " ---", APP_Common.POSLoggerSeverity.Info)
            End Try

            Dim ParentPath As String = "//QBPOSXML/QBPOSXMLMsgsRs/SalesReceiptQueryRs"
            Dim SalesReceiptList As XmlNodeList
            Dim SalesReceiptElement As XmlNode
            Dim LineItemList As XmlNodeList
            Dim LineItemElement As XmlNode

            ' Only the statusCode attribute of the response element is kept.
            If reqDoc.InnerXml.Length <> 0 Then
                For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                    Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                    Select Case attribName
                        Case "statusCode"
                            inStatusCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                    End Select
                Next
            End If
            SalesReceiptList = reqDoc.SelectNodes(ParentPath & "/SalesReceiptRet")
            Dim Line As String = String.Empty
            For Each SalesReceiptElement In SalesReceiptList

                LineItemList = SalesReceiptElement.SelectNodes("SalesReceiptItemRet")
                For Each LineItemElement In LineItemList
                    Line = LineItemElement.SelectSingleNode("ListID").InnerText

                    ' The ListID text is converted to Long and compared with the receipt line's
                    ' ItemSID.
                    If CLng(Line) = ItemSID Then
                        If IsNullXML(SalesReceiptElement.SelectSingleNode("SalesReceiptType"), String.Empty) = "Sales" Then
                            ' A missing Qty adds 0, and receipts of other types are ignored. For
                            ' example, sales of 2 and 1 and a return of 1 give 2.
                            OutCount += IsNullXML(LineItemElement.SelectSingleNode("Qty"), 0D)
                        ElseIf IsNullXML(SalesReceiptElement.SelectSingleNode("SalesReceiptType"), String.Empty) = "Return" Then
                            OutCount -= IsNullXML(LineItemElement.SelectSingleNode("Qty"), 0D)
                        End If
                    End If
                Next
            Next


            If inStatusCode = "0" Or inStatusCode = "1" Then
                Return OutCount
            Else
                Return -1000
            End If

        End If
        Return -1000

    End Function

    ''' <summary>
    ''' Extends a customer's membership by TimeToAdd months, writing the new date with a
    ''' DataExtModRq into the customer field named by MembershipExpDateFieldName. It starts from the
    ''' later of the stored expiry and today, so unused time carries over. It returns True only when
    ''' the response statusCode is "0".
    ''' </summary>
    Private Function IncrimentMembershipOnCustomer(ByVal CustomerListID As Long, ByVal TimeToAdd As Integer) As Boolean
        Dim ExpirationDate As String
        Dim CustomerIDText As String = ""

        Dim CustomerDate As DateTime
        ExpirationDate = GetMembershipExpDate(_service, CStr(CustomerListID), APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName"), CustomerIDText)
        ' With no readable stored date, the count starts from now.
        If IsDate(ExpirationDate) = True Then
            CustomerDate = CDate(ExpirationDate)
        Else
            CustomerDate = Now()
        End If
        ' An expired date restarts from today. An expiry three months ago plus 12 months gives
        ' today plus 12 months, while an expiry ten days ahead plus 12 months gives that date plus
        ' 12 months.
        If CustomerDate < Now.Date Then
            CustomerDate = Now.Date
        End If

        Dim ChangeArgumentsRequest As New StringBuilder
        ChangeArgumentsRequest.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
        ChangeArgumentsRequest.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
        ChangeArgumentsRequest.AppendFormat("<DataExtModRq><DataExtMod><OwnerID>0</OwnerID><DataExtName>{0}</DataExtName>", APP_Config.cfgGet(APP_Globals.configFileFullPath, "MembershipExpDateFieldName"))
        ChangeArgumentsRequest.Append("<ListDataExtType>Customer</ListDataExtType>")
        ChangeArgumentsRequest.AppendFormat("<ListObjRef><ListID>{0}</ListID></ListObjRef>", CustomerListID)
        ' DateAdd by month keeps the day of the month where it can and otherwise uses the month's
        ' last day. The result is written as a short date string in the current culture.
        ChangeArgumentsRequest.AppendFormat("<DataExtValue>{0}</DataExtValue>", DateAdd(DateInterval.Month, TimeToAdd, CustomerDate).ToShortDateString)
        ChangeArgumentsRequest.Append("<IncludeRetElement>ListID</IncludeRetElement>")
        ChangeArgumentsRequest.Append("</DataExtMod></DataExtModRq>")
        ChangeArgumentsRequest.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

        Dim qbposResponse As String = String.Empty
        Dim reqDoc As New XmlDocument
        reqDoc.XmlResolver = Nothing
        Dim inStatusCode As String = String.Empty

        Try
            qbposResponse = _service.ProcessQBPOSXMLRequest(ChangeArgumentsRequest.ToString)
        Catch ex As Exception
            WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer) --- " & ex.Message, APP_Common.POSLoggerSeverity.Info)
        End Try
        If qbposResponse <> String.Empty Then
            Try
                reqDoc.LoadXml(qbposResponse)
            Catch ex As Exception
                WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer LoadXml) " & ex.Message & " --- " & qbposResponse & " ---", APP_Common.POSLoggerSeverity.Info)
            End Try

            Dim ParentPath As String = "//QBPOSXML/QBPOSXMLMsgsRs/DataExtModRs"
            If reqDoc.InnerXml.Length <> 0 Then
                If IsNullXML(reqDoc.SelectSingleNode(ParentPath), String.Empty) = String.Empty Then
                    'A NULL XML is returned when the request returns 0 value from qbpos.
                Else
                    For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                        Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                        Select Case attribName
                            Case "statusCode"
                                inStatusCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                            Case "statusMessage"
                            Case "statusSeverity"
                        End Select
                    Next
                End If
            End If

            If inStatusCode = "0" Then
                Return True
            Else
                Return False
            End If

        End If
        Return False

    End Function

    ''' <summary>
    ''' Sets or clears the customer's IsRewardsMember flag with a CustomerModRq, writing the Boolean
    ''' in lower case. It returns True only when retCount is positive and statusCode is "0".
    ''' </summary>
    Private Function SetRewardsOnCustomer(ByVal CustomerListID As Long, ByVal RewardsCustomer As Boolean) As Boolean
        Dim ChangeArgumentsRequest As New StringBuilder


        ChangeArgumentsRequest.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
        ChangeArgumentsRequest.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
        ChangeArgumentsRequest.AppendFormat("<CustomerModRq><CustomerMod><ListID>{0}</ListID>", CustomerListID)
        ChangeArgumentsRequest.AppendFormat("<IsRewardsMember>{0}</IsRewardsMember>", RewardsCustomer.ToString.ToLower)
        ChangeArgumentsRequest.Append("<IncludeRetElement>ListID</IncludeRetElement>")
        ChangeArgumentsRequest.Append("</CustomerMod></CustomerModRq>")
        ChangeArgumentsRequest.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

        Dim qbposResponse As String = String.Empty

        Dim reqDoc As New XmlDocument
        reqDoc.XmlResolver = Nothing
        Dim inStatusCode As String = String.Empty
        Dim inRetCode As Integer = 0
        LookUpItemListID(_service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "NewMemberItemName"), "Service", "12")
        LookUpItemListID(_service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "RenewalItemName"), "Service", "12")
        Try
            qbposResponse = _service.ProcessQBPOSXMLRequest(ChangeArgumentsRequest.ToString)
        Catch ex As Exception
            WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer) --- " & ex.Message, APP_Common.POSLoggerSeverity.Info)
        End Try
        If qbposResponse <> String.Empty Then
            Try
                reqDoc.LoadXml(qbposResponse)
            Catch ex As Exception
                WriteLog(" --- TotalCustomer_ReceiptWorker.SetMembershipOnCustomer(Customer LoadXml) " & ex.Message & " --- " & qbposResponse & " ---", APP_Common.POSLoggerSeverity.Info)
            End Try

            Dim ParentPath As String = "//QBPOSXML/QBPOSXMLMsgsRs/CustomerModRs"
            If reqDoc.InnerXml.Length <> 0 Then
                If IsNullXML(reqDoc.SelectSingleNode(ParentPath), String.Empty) = String.Empty Then
                Else

                    For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                        Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                        Select Case attribName
                            Case "iteratorRemainingCount"
                            Case "iteratorID"
                            Case "retCount"
                                inRetCode = CInt(reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText)
                            Case "statusCode"
                                inStatusCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                            Case "statusMessage"
                            Case "statusSeverity"
                            Case "requestID"
                        End Select
                    Next
                End If
            End If


            ' An empty response, one without CustomerModRs, or any non-zero status returns False.
            If inRetCode > 0 And inStatusCode = "0" Then
                Return True
            Else
                Return False
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Reads the receipt whose TxnID is CurrentDocSID and returns how many months of membership it
    ''' sold. ReturnCustomerListID and ReturnSalesReceiptNumber are filled from that receipt. Any
    ''' failure is logged, and the month count reached so far is returned.
    ''' </summary>
    Private Function VerifyMembershipSold(ByVal CurrentDocSID As Long, ByRef ReturnCustomerListID As Long, ByRef ReturnSalesReceiptNumber As String) As Integer

        Dim MonthsToAdd As Decimal = 0
        Try

            Dim reqXML As New StringBuilder

            reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
            reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
            ' The caller passes the DocSID of the finished receipt as the TxnID.
            reqXML.AppendFormat("<SalesReceiptQueryRq><TxnID>{0}</TxnID>", CurrentDocSID)
            reqXML.Append("<IncludeRetElement>CustomerListID</IncludeRetElement>")
            reqXML.Append("<IncludeRetElement>SalesReceiptNumber</IncludeRetElement>")
            reqXML.Append("<IncludeRetElement>SalesReceiptItem</IncludeRetElement>")
            reqXML.Append("<IncludeRetElement>ListID</IncludeRetElement>")
            reqXML.Append("<IncludeRetElement>Attribute</IncludeRetElement>")
            reqXML.Append("<IncludeRetElement>Qty</IncludeRetElement>")
            reqXML.Append("</SalesReceiptQueryRq>")
            reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

            Dim qBPOSResponse As String = String.Empty
            Dim reqDoc As New XmlDocument
            reqDoc.XmlResolver = Nothing
            ' Reset first, so a failed or empty query reports no customer.
            ' ReturnSalesReceiptNumber is only set when a receipt comes back.
            ReturnCustomerListID = 0
            ' Looked up fresh on each call, so the ids follow the current item names. A missing
            ' item is added to inventory by the lookup.
            Dim NewMemberItemListID As Long = LookUpItemListID(_service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "NewMemberItemName"), "Service", "12")
            Dim RenewalItemListID As Long = LookUpItemListID(_service, APP_Config.cfgGet(APP_Globals.configFileFullPath, "RenewalItemName"), "Service", "12")

            Try
                qBPOSResponse = _service.ProcessQBPOSXMLRequest(reqXML.ToString)
            Catch ex As Exception
                WriteLog(" --- TotalCustomer_ReceiptWorker.VerifyMembershipSold(SalesReceipt) --- " & ex.Message, APP_Common.POSLoggerSeverity.Info)
            End Try
            If qBPOSResponse <> String.Empty Then


                Try
                    reqDoc.LoadXml(qBPOSResponse)
                Catch ex As Exception
                    WriteLog(" --- TotalCustomer_ReceiptWorker.VerifyMembershipSold(SalesReceipt LoadXml) " & ex.Message & " --- " & qBPOSResponse & " ---", APP_Common.POSLoggerSeverity.Info)
                End Try

                Dim ParentPath As String = "//QBPOSXML/QBPOSXMLMsgsRs/SalesReceiptQueryRs"
                Dim SalesReceiptList As XmlNodeList
                Dim SalesReceiptElement As XmlNode

                Dim LineItemList As XmlNodeList
                Dim LineItemElement As XmlNode
                If reqDoc.InnerXml.Length <> 0 Then
                    If IsNullXML(reqDoc.SelectSingleNode(ParentPath), String.Empty) = String.Empty Then
                        'A NULL XML is returned when the request returns 0 value from qbpos.
                    Else
                        For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                            Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                            Select Case attribName
                                Case "iteratorRemainingCount"
                                Case "iteratorID"
                                Case "retCount"
                                    Dim inRetCode As Integer = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                Case "statusCode"
                                    Dim inStatusCode As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                Case "statusMessage"
                                Case "statusSeverity"
                                Case "requestID"
                            End Select
                        Next
                    End If
                End If
                SalesReceiptList = reqDoc.SelectNodes(ParentPath & "/SalesReceiptRet")
                Dim Line As String = String.Empty
                For Each SalesReceiptElement In SalesReceiptList


                    ' Missing elements default to 0 and "0".
                    ReturnCustomerListID = IsNullXML(SalesReceiptElement.SelectSingleNode("CustomerListID"), 0)
                    ReturnSalesReceiptNumber = IsNullXML(SalesReceiptElement.SelectSingleNode("SalesReceiptNumber"), "0")
                    LineItemList = SalesReceiptElement.SelectNodes("SalesReceiptItemRet")

                    For Each LineItemElement In LineItemList
                        Line = LineItemElement.SelectSingleNode("ListID").InnerText

                        ' ListIDs are compared as numbers, and only new-member and renewal lines
                        ' count.
                        If CDbl(Line) = NewMemberItemListID Or CDbl(Line) = RenewalItemListID Then
                            If IsNumeric(IsNullXML(LineItemElement.SelectSingleNode("Attribute"), String.Empty)) Then

                                ' A numeric Attribute is the number of months per unit: Attribute
                                ' 6 and Qty 2 give 12 months. Without a numeric Attribute, each
                                ' unit is one month. The value is assigned, not added, so with
                                ' several membership lines the last one decides.
                                MonthsToAdd = CDec(LineItemElement.SelectSingleNode("Attribute").InnerText) * CDec(LineItemElement.SelectSingleNode("Qty").InnerText)
                            Else
                                MonthsToAdd = CDec(LineItemElement.SelectSingleNode("Qty").InnerText)
                            End If
                        End If

                    Next
                Next
            End If

        Catch ex As Exception
            WriteLog(" --- TotalCustomer_ReceiptWorker.VerifyMembershipSold() " & ex.Message, APP_Common.POSLoggerSeverity.Info)
        End Try


        ' CInt rounds the Decimal month count to the nearest whole number, with ties going to the
        ' even number.
        Return CInt(MonthsToAdd)
    End Function

    ''' <summary>
    ''' Returns the ListID of the inventory item whose Desc1 equals ItemName exactly, adding the
    ''' item first when the query returns none. ItemType and ItemAttribute are only used when
    ''' adding. An empty name returns 0 without a request, and an empty response returns 0 without
    ''' adding.
    ''' </summary>
    Private Function LookUpItemListID(ByRef service As IPOSService, ByVal ItemName As String, Optional ByVal ItemType As String = "", Optional ByVal ItemAttribute As String = "") As Long
        If ItemName = String.Empty Then
            Return Nothing
        Else
            Dim reqXML As New StringBuilder
            Dim reqDoc As New XmlDocument
            reqDoc.XmlResolver = Nothing
            Dim inStatusCode As String = String.Empty
            Dim inRetCode As Integer = 0
            Dim ReturnListID As Long = 0

            reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
            reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
            reqXML.AppendFormat("<ItemInventoryQueryRq><Desc1Filter><MatchStringCriterion>Equal</MatchStringCriterion><Desc1>{0}</Desc1></Desc1Filter>", ItemName)
            reqXML.Append("<IncludeRetElement>ListID</IncludeRetElement></ItemInventoryQueryRq>")
            reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")
            Dim qBPOSResponse As String = String.Empty
            Try


                qBPOSResponse = service.ProcessQBPOSXMLRequest(reqXML.ToString)
            Catch ex As Exception
                WriteLog(" --- SurchargeContosoAddonsReceiptWorker.GetSurchargeItemSID(Inventory) --- " & ex.Message, APP_Common.POSLoggerSeverity.Info)
            End Try
            If qBPOSResponse <> String.Empty Then
                Try
                    reqDoc.LoadXml(qBPOSResponse)
                Catch ex As Exception
                    WriteLog(" --- SurchargeContosoAddonsReceiptWorker.GetSurchargeItemSID(Inventory LoadXml) " & ex.Message & " --- " & qBPOSResponse & " ---", APP_Common.POSLoggerSeverity.Info)
                End Try
                Dim ParentPath As String = "//QBPOSXML/QBPOSXMLMsgsRs/ItemInventoryQueryRs"
                If reqDoc.InnerXml.Length <> 0 Then
                    If IsNullXML(reqDoc.SelectSingleNode(ParentPath), String.Empty) = String.Empty Then
                        'A NULL XML is returned when the request returns 0 value from qbpos.
                    Else
                        For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                            Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                            Select Case attribName
                                Case "iteratorRemainingCount"
                                Case "iteratorID"
                                Case "retCount"
                                    inRetCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                Case "statusCode"
                                    inStatusCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                Case "statusMessage"
                                Case "statusSeverity"
                                Case "requestID"
                            End Select
                        Next


                    End If
                End If
                ' A retCount below 1 is treated as not found and leads to an add. This includes a
                ' missing response element or one that could not be parsed.
                If inRetCode < 1 Then 'Add Inventory Item
                    reqXML = New StringBuilder
                    reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
                    reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError = ""stopOnError"">")
                    reqXML.Append("<ItemInventoryAddRq>")
                    reqXML.Append("<ItemInventoryAdd>")
                    If ItemAttribute <> String.Empty Then
                        reqXML.AppendFormat("<Attribute>{0}</Attribute>", ItemAttribute)
                    End If
                    ' Items added here always go into the same department, with Desc1 set to
                    ' ItemName.
                    reqXML.AppendFormat("<DepartmentListID>{0}</DepartmentListID>", "1000000001")
                    reqXML.AppendFormat("<Desc1>{0}</Desc1>", ItemName)
                    If ItemType <> String.Empty Then
                        reqXML.AppendFormat("<ItemType>{0}</ItemType>", ItemType)
                    End If
                    reqXML.Append("</ItemInventoryAdd>")
                    reqXML.Append("<IncludeRetElement>ListID</IncludeRetElement>")
                    reqXML.Append("</ItemInventoryAddRq>")

                    reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")
                    ' This request is not inside a Try, so an exception from the host reaches the
                    ' caller.
                    qBPOSResponse = service.ProcessQBPOSXMLRequest(reqXML.ToString)
                    If qBPOSResponse <> String.Empty Then

                        Try
                            reqDoc.LoadXml(qBPOSResponse)
                        Catch ex As Exception
                            WriteLog(" --- SurchargeContosoAddonsReceiptWorker.GetSurchargeItemSID(Inventory LoadXml) " & ex.Message & " --- " & qBPOSResponse & " ---", APP_Common.POSLoggerSeverity.Info)
                        End Try
                        ParentPath = "//QBPOSXML/QBPOSXMLMsgsRs/ItemInventoryAddRs"
                        If reqDoc.InnerXml.Length <> 0 Then
                            If IsNullXML(reqDoc.SelectSingleNode(ParentPath), String.Empty) = String.Empty Then
                                'A NULL XML is returned when the request returns 0 value from qbpos.
                            Else
                                For cnt As Integer = 0 To reqDoc.SelectSingleNode(ParentPath).Attributes.Count - 1
                                    Dim attribName As String = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).Name
                                    Select Case attribName
                                        Case "iteratorRemainingCount"
                                        Case "iteratorID"
                                        Case "retCount"
                                            inRetCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                        Case "statusCode"
                                            inStatusCode = reqDoc.SelectSingleNode(ParentPath).Attributes(cnt).InnerText
                                        Case "statusMessage"
                                        Case "statusSeverity"
                                        Case "requestID"
                                    End Select
                                Next
                            End If
                        End If
                        Dim document As XmlNodeList
                        document = reqDoc.SelectNodes(ParentPath & "/ItemInventoryRet")
                        For Each node As XmlNode In document
                            ' When several items come back, the last ListID wins. The text is
                            ' converted to Long on assignment.
                            ReturnListID = node.SelectSingleNode("ListID").InnerText
                        Next

                    End If

                Else
                    Dim document As XmlNodeList
                    document = reqDoc.SelectNodes(ParentPath & "/ItemInventoryRet")
                    For Each node As XmlNode In document
                        ReturnListID = node.SelectSingleNode("ListID").InnerText
                    Next
                End If
            End If
            Return ReturnListID
        End If


    End Function


    ''' <summary>
    ''' Works out the required age from a text field of the selected line. AgeItemField chooses the
    ''' field, AgeItemComparator says how AgeItemString must match it, and ExtractAgeRequirement
    ''' reads the number after the flag. The result is 0 when nothing matches or on error, which
    ''' means no age check.
    ''' </summary>
    Private Function DetermineItemAge(ByRef SelectedItem As IPOSData) As Integer
        Try
            Dim ValidatedAge As Integer = 0
            Dim ItemStringToSearch As String = String.Empty
            Dim FlagToSearch As String = String.Empty

            Dim ItemDelineator As String

            ' These names match case-sensitively. Any other value, including an unset one, reads
            ' the Size field.
            Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeItemField")

                Case "Item Name"
                    ItemDelineator = "Desc1"
                Case "Item Description"
                    ItemDelineator = "Desc2"
                Case "Item Attribute"
                    ItemDelineator = "Attr"
                Case Else
                    ItemDelineator = "Size"
            End Select

            ' A missing field counts as empty text, which never matches.
            If SelectedItem.GetFieldString(ItemDelineator) Is Nothing Then
                ItemStringToSearch = String.Empty
            Else
                ItemStringToSearch = SelectedItem.GetFieldString(ItemDelineator).ToLower
            End If


            If ItemStringToSearch <> String.Empty Then

                FlagToSearch = APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeItemString").ToLower

                ' These names are also case-sensitive, and anything other than the first three
                ' uses ends-with.
                Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeItemComparator")
                    Case "Starts With"
                        If ItemStringToSearch.StartsWith(FlagToSearch) Then
                            Call ExtractAgeRequirement(ItemStringToSearch, FlagToSearch, ValidatedAge, 18)
                        End If
                    Case "Contains"
                        If ItemStringToSearch.Contains(FlagToSearch) Then
                            Call ExtractAgeRequirement(ItemStringToSearch, FlagToSearch, ValidatedAge, 18)
                        End If

                    Case "Equals"
                        ' "Equals" drops the last two characters before comparing, so the age
                        ' digits can follow the flag. "age21" against flag "age" compares "age",
                        ' matches, and gives 21.
                        If Mid(ItemStringToSearch, 1, ItemStringToSearch.Length - 2).ToLower = FlagToSearch Then
                            Call ExtractAgeRequirement(ItemStringToSearch, FlagToSearch, ValidatedAge, 18)
                        End If

                    Case Else
                        ' Ends-with also ignores the last two characters. "wine age21" becomes
                        ' "wine age", which ends with "age", and the age is then read from the
                        ' word "age21".
                        If Mid(ItemStringToSearch, 1, ItemStringToSearch.Length - 2).ToLower.EndsWith(FlagToSearch) Then
                            Call ExtractAgeRequirement(ItemStringToSearch, FlagToSearch, ValidatedAge, 18)
                        End If
                End Select
            End If

            Return ValidatedAge
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.DetermineItemAge() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Uses the same matching as DetermineItemAge, but against the name of the selected line's
    ''' department, found through DeptNameFromListID, using AgeDeptString and AgeDeptComparator.
    ''' Comparator names here ignore case.
    ''' </summary>
    Private Function DetermineDeptAge(ByRef SelectedItem As IPOSData) As Integer
        Try
            Dim ValidatedAge As Integer = 0

            Dim ItemListID As Long = SelectedItem.GetFieldValue(Of Long)("ItemSID")

            ' DeptNameFromListID returns an empty string on any failure.
            Dim DeptTxtToSearch As String = DeptNameFromListID(ItemListID)

            Dim DeptStringToSearch As String = String.Empty
            Dim FlagToSearch As String = String.Empty

            DeptStringToSearch = DeptTxtToSearch.ToLower
            FlagToSearch = APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeDeptString").ToLower

            Select Case APP_Config.cfgGet(APP_Globals.configFileFullPath, "AgeDeptComparator").ToLower
                Case "starts with"
                    If DeptStringToSearch.StartsWith(FlagToSearch) Then
                        Call ExtractAgeRequirement(DeptStringToSearch, FlagToSearch, ValidatedAge, 18)
                    End If

                Case "contains"
                    If DeptStringToSearch.Contains(FlagToSearch.ToLower) Then
                        Call ExtractAgeRequirement(DeptStringToSearch, FlagToSearch, ValidatedAge, 18)
                    End If

                Case "equals"
                    If Mid(DeptStringToSearch, 1, DeptStringToSearch.Length - 2).ToLower.Equals(FlagToSearch) Then
                        Call ExtractAgeRequirement(DeptStringToSearch, FlagToSearch, ValidatedAge, 18)
                    End If

                Case Else
                    If Mid(DeptStringToSearch, 1, DeptStringToSearch.Length - 2).ToLower.EndsWith(FlagToSearch) Then
                        Call ExtractAgeRequirement(DeptStringToSearch, FlagToSearch, ValidatedAge, 18)
                    End If
            End Select

            Return ValidatedAge
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.DetermineDeptAge() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Finds a department name from an item number in two host queries: first the item's
    ''' DepartmentListID, then that department's DepartmentName. Any failure, including an
    ''' unparsable response, is logged and returns an empty string. An item with no department also
    ''' gives an empty string.
    ''' </summary>
    Public Function DeptNameFromItemNumber(ByVal inItemNumber As Integer) As String
        Try
            Dim DepartmentListID As String = String.Empty
            Dim DepartmentName As String = String.Empty

            'Dept LookUp By Item Number.
            Dim reqXML As New StringBuilder
            reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
            reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")

            reqXML.Append("<ItemInventoryQueryRq requestID=""1234"">")
            reqXML.Append("<ItemNumberFilter>")
            reqXML.Append("<MatchNumericCriterion>Equal</MatchNumericCriterion>")
            reqXML.Append("<ItemNumber>" & inItemNumber & "</ItemNumber>")
            reqXML.Append("</ItemNumberFilter>")
            reqXML.Append("<IncludeRetElement>DepartmentListID</IncludeRetElement>")
            reqXML.Append("<MaxReturned>1</MaxReturned>")

            reqXML.Append("</ItemInventoryQueryRq>")
            reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

            Dim reqDoc As New XmlDocument
            reqDoc.XmlResolver = Nothing
            Dim sAns As String = _service.ProcessQBPOSXMLRequest(reqXML.ToString)
            reqDoc.LoadXml(sAns)

            ' Only the first DepartmentListID element in the response is used.
            If Not reqDoc.GetElementsByTagName("DepartmentListID").Item(0) Is Nothing Then DepartmentListID = reqDoc.GetElementsByTagName("DepartmentListID").Item(0).InnerText
            If Not String.IsNullOrEmpty(DepartmentListID) Then
                reqXML = New StringBuilder
                reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
                reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")

                reqXML.Append("<DepartmentQueryRq requestID=""1234"">")
                reqXML.Append("<ListID>" & DepartmentListID & "</ListID>")
                reqXML.Append("<IncludeRetElement>DepartmentName</IncludeRetElement>")
                reqXML.Append("<MaxReturned>1</MaxReturned>")
                reqXML.Append("</DepartmentQueryRq>")

                reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")


                reqDoc = New XmlDocument
                reqDoc.XmlResolver = Nothing
                sAns = _service.ProcessQBPOSXMLRequest(reqXML.ToString)
                reqDoc.LoadXml(sAns)

                If Not reqDoc.GetElementsByTagName("DepartmentName").Item(0) Is Nothing Then DepartmentName = reqDoc.GetElementsByTagName("DepartmentName").Item(0).InnerText
            End If

            Return DepartmentName
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.DeptNameFromItemNumber() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Performs the same two-step lookup as DeptNameFromItemNumber, starting from the item's ListID
    ''' instead of its item number. DetermineDeptAge uses this one.
    ''' </summary>
    Public Function DeptNameFromListID(ByVal inListID As Long) As String
        Try
            Dim DepartmentListID As String = String.Empty
            Dim DepartmentName As String = String.Empty

            'Dept LookUp By Item ListID.
            Dim reqXML As New StringBuilder
            reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
            reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")

            reqXML.Append("<ItemInventoryQueryRq requestID=""1234"">")
            reqXML.Append("<ListID>" & inListID & "</ListID>")
            reqXML.Append("<IncludeRetElement>DepartmentListID</IncludeRetElement>")
            reqXML.Append("<MaxReturned>1</MaxReturned>")

            reqXML.Append("</ItemInventoryQueryRq>")
            reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")

            Dim reqDoc As New XmlDocument
            reqDoc.XmlResolver = Nothing
            Dim sAns As String = _service.ProcessQBPOSXMLRequest(reqXML.ToString)
            reqDoc.LoadXml(sAns)

            If Not reqDoc.GetElementsByTagName("DepartmentListID").Item(0) Is Nothing Then DepartmentListID = reqDoc.GetElementsByTagName("DepartmentListID").Item(0).InnerText
            If Not String.IsNullOrEmpty(DepartmentListID) Then
                reqXML = New StringBuilder
                reqXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?>")
                reqXML.Append("<QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")

                reqXML.Append("<DepartmentQueryRq requestID=""1234"">")
                reqXML.Append("<ListID>" & DepartmentListID & "</ListID>")
                reqXML.Append("<IncludeRetElement>DepartmentName</IncludeRetElement>")
                reqXML.Append("<MaxReturned>1</MaxReturned>")
                reqXML.Append("</DepartmentQueryRq>")

                reqXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")


                reqDoc = New XmlDocument
                reqDoc.XmlResolver = Nothing
                sAns = _service.ProcessQBPOSXMLRequest(reqXML.ToString)
                reqDoc.LoadXml(sAns)

                If Not reqDoc.GetElementsByTagName("DepartmentName").Item(0) Is Nothing Then DepartmentName = reqDoc.GetElementsByTagName("DepartmentName").Item(0).InnerText
            End If

            Return DepartmentName
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.DeptNameFromItemNumber() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' GlobalAge applies to every item when age is not set by item or department. A missing or
    ''' non-numeric value is logged and gives 0, which turns the check off.
    ''' </summary>
    Private Function DetermineGlobalAge() As Integer
        Try
            Return CInt(APP_Config.cfgGet(APP_Globals.configFileFullPath, "GlobalAge"))
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.DetermineGlobalAge() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the age written after the flag in the first space-separated word that contains it. The
    ''' rest of the word after the flag is the age, or, if it contains "e", the age before the "e"
    ''' and an exception age after it. Word "age21e18" with flag "age" gives 21 and 18, and "age21"
    ''' gives 21 and -1. Unparsable digits set the age to 0.
    ''' </summary>
    Private Sub ExtractAgeRequirement(ByVal inTxtToSearch As String, ByVal inFlagTxt As String, ByRef outAgeRequired As Integer, ByRef outAgeExceptionRequired As Integer)
        Try
            Dim strItemArray() As String = inTxtToSearch.Split(" "c)
            Dim word As String
            For Each word In strItemArray
                If word.ToLower.Contains(inFlagTxt.ToLower) Then
                    Dim strAgeNumb As String
                    ' IndexOf is zero-based and Mid is one-based, hence the + 1. In "age21" the
                    ' flag sits at index 0, so Mid starts at 4 and returns "21".
                    strAgeNumb = Mid(word.ToLower, word.ToLower.IndexOf(inFlagTxt.ToLower) + 1 + inFlagTxt.Length)
                    If strAgeNumb.ToLower.Contains("e") Then
                        ' In "21e18" the "e" is at index 2, so Mid(…, 1, 2) is "21" and Mid(…, 4)
                        ' is "18".
                        outAgeRequired = CInt(Mid(strAgeNumb.ToLower, 1, strAgeNumb.ToLower.IndexOf("e")))
                        outAgeExceptionRequired = CInt(Mid(strAgeNumb.ToLower, strAgeNumb.ToLower.IndexOf("e") + 2))
                        Exit For
                    Else
                        outAgeRequired = CInt(strAgeNumb)
                        outAgeExceptionRequired = -1
                        Exit For
                    End If
                End If
            Next word
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ExtractAgeRequirement() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            outAgeRequired = 0
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the customer's ID meets inAgeRequired for the selected line. Without a card, it
    ''' dims the host window and repeats the age prompt until an ID, manual entry, override or
    ''' cancel comes back, then records the verification. It then checks age and expiry and either
    ''' writes a note into the receipt comments or deletes the line. idcard is ByRef so the card
    ''' stays with the receipt, and a cancelled card is cleared.
    ''' </summary>
    Private Sub ValidateAgeForCurrentItem(ByRef posEntity As IPOSEntity, ByVal inAgeRequired As Integer, ByRef idcard As IdentificationCard)
        Dim BlackoutHwnd As IntPtr
        Dim AlreadyGotID As Boolean = False
        Dim AlreadyGotIDMessage As String = "ID has been scanned for this receipt."
        Dim AgeIsValid As Boolean
        Dim ExpirationIsValid As Boolean
        Dim ExpiredCardAccepted As Boolean
        Dim CardParsed As Boolean

        Dim CommentString As String
        Dim CommentSubString As String
        Dim TCPos1 As Integer
        Dim TCPos2 As Integer
        Try
            ' Nothing happens for an age of 0 or less, apart from clearing a cancelled card at the
            ' end.
            If inAgeRequired > 0 Then

                AgeIsValid = True 'True Until Proven False
                ExpirationIsValid = True 'True Until Proven False
                ExpiredCardAccepted = True 'True Until Proven False
                CardParsed = True

                'Has no saved Age ID On Receipt
                If idcard Is Nothing Then
                    Dim IDWasFound As Boolean = False
                    ' The overlay dims the host window while the prompt is up, and it is removed
                    ' after the checks below.
                    BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")

                    ' The loop reads APP_Globals.g_cardstring after each prompt closes. An empty
                    ' value repeats the prompt with a new form.
                    While IDWasFound = False
                        APP_Globals.AgeVerificationPrompt = New frmAgeVerificationPrompt
                        APP_Globals.AgeVerificationPrompt.SetParams("Please swipe/scan the I.D. now.", inAgeRequired)
                        APP_Globals.AgeVerificationPrompt.Show()
                        APP_Globals.AgeVerificationPrompt.Hide()

                        Display.CenterByHWND(APP_Globals.POS_hWnd, APP_Globals.AgeVerificationPrompt, False, 0)

                        APP_Globals.AgeVerificationPrompt.ShowDialog()

                        'Had Background Thread to solve focus issue but since the QBPOS 12.0 update it no longer works and the prompt gets a waiting for thread message
                        If APP_Globals.g_cardstring.Length > 0 Then
                            idcard = New IdentificationCard
                            ' ParseData receives the two manual-entry settings as required-field
                            ' switches. Its result is kept to choose the error text later.
                            CardParsed = idcard.ParseData(APP_Globals.g_cardstring, CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration")), CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo")), False)
                            ' The loop ends on a swipe that yields a positive age, or on any entry
                            ' that is not a swipe. A swipe that parses no age asks again.
                            If idcard.CalculatedAge > 0 Then
                                IDWasFound = True
                            End If
                            If idcard.EntryType <> IdentificationCard.AuthType.MagStripe Then
                                IDWasFound = True
                            End If
                            ' Marks that the card was obtained in this call. Outside the override
                            ' case, the receipt comment is written only for such a card.
                            AlreadyGotID = True
                        End If
                        ' A prompt shown again is a new form, so this one is released first.
                        If Not IDWasFound Then APP_Globals.AgeVerificationPrompt.Dispose()
                    End While

                    ' A cancelled entry is not recorded. The record number is stored on the card
                    ' and quoted in the comment text.
                    If idcard.EntryType <> IdentificationCard.AuthType.Cancel Then
                        Dim VerificationRecordNumber As Integer = APP_Data.clsData.RecordAgeVerification(APP_Config.cfgGet(APP_Globals.configFileFullPath, "TCDatafile"), CStr(posEntity.GetFieldValue(Of Integer)("InvcNum")), idcard)
                        idcard.VerificationRecordNumber = VerificationRecordNumber
                        ' A record number of -1 or 0 is treated as no record, which keeps the
                        ' default message.
                        If Not (VerificationRecordNumber = -1) And Not (VerificationRecordNumber = 0) Then
                            If idcard.EntryType = IdentificationCard.AuthType.ManualEntry Then
                                AlreadyGotIDMessage = String.Format("ID was manually entered for this receipt, Retained in Record # {0}.", VerificationRecordNumber)
                            ElseIf idcard.EntryType = IdentificationCard.AuthType.MagStripe Then
                                AlreadyGotIDMessage = String.Format("ID has been scanned for this receipt, Retained in Record # {0}.", VerificationRecordNumber)
                            ElseIf idcard.EntryType = IdentificationCard.AuthType.Override Then
                                AlreadyGotIDMessage = String.Format("Cashier override has been used for this receipt, Retained in Record # {0}.", VerificationRecordNumber)
                            Else
                                AlreadyGotIDMessage = String.Format("ID has been scanned for this receipt, Retained in Record # {0}.", VerificationRecordNumber)
                            End If
                        End If
                    End If
                End If

                ' The receipt comment keeps an add-in section between "/TC" and "TC/".
                ' CommentSubString is the comment with that section removed, so the new note
                ' replaces the section instead of stacking. For "/TC old TC/ note", TCPos1 is 1
                ' and TCPos2 is 9, leaving " note".
                CommentString = posEntity.GetFieldString("Comments")

                CommentSubString = String.Empty
                If CommentString <> String.Empty Then
                    TCPos1 = InStr(CommentString, "/TC")
                    TCPos2 = InStr(CommentString, "TC/")
                    If TCPos1 = 0 Or TCPos2 = 0 Then
                        CommentSubString = CommentString
                        'When there is no leading or lagging TC/.
                    Else
                        CommentSubString = Mid(CommentString, 1, TCPos1 - 1) & Mid(CommentString, TCPos2 + Len("TC/"))
                    End If
                End If


                ' Only "always reject" refuses expired swipes. Other ExpiredCard values keep the
                ' line, with a message under "accept with warning".
                If ((APP_Config.cfgGet(APP_Globals.configFileFullPath, "ExpiredCard").ToLower).Equals("always reject") = True) Then
                    ExpiredCardAccepted = False
                End If


                ' The expiry rules depend on entry type. Manual entries are checked only when
                ' ManualAgeRequiresExpiration is on, overrides are never checked, and other
                ' entries fail only when an expiry date is present and already past.
                If idcard Is Nothing Then
                    ExpirationIsValid = False
                ElseIf idcard.EntryType = IdentificationCard.AuthType.ManualEntry Then
                    If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration")) AndAlso Date.Compare(Date.Now(), idcard.ExpirationDate) > 0 Then
                        ExpirationIsValid = False
                    End If
                ElseIf idcard.EntryType <> IdentificationCard.AuthType.Override AndAlso Date.Compare(idcard.ExpirationDate, Nothing) <> 0 AndAlso Date.Compare(Date.Now(), idcard.ExpirationDate) > 0 Then
                    ExpirationIsValid = False
                End If


                ' An age above 120 is treated as a misread card, not as a valid adult.
                If idcard Is Nothing OrElse idcard.CalculatedAge < inAgeRequired OrElse idcard.CalculatedAge > 120 Then
                    AgeIsValid = False
                End If

                ' An override passes regardless of age and only records a note.
                If idcard IsNot Nothing AndAlso idcard.EntryType = IdentificationCard.AuthType.Override Then
                    posEntity.SetFieldString("Comments", String.Format("/TC Cashier override used for age restricted items: {0} TC/{1}{2}", AlreadyGotIDMessage, vbNewLine, CommentSubString))
                ElseIf AgeIsValid = False Then
                    ' A cancelled prompt deletes the line without a message. Other failures
                    ' explain why before deleting.
                    If Not (idcard.EntryType = IdentificationCard.AuthType.Cancel) Then

                        If idcard Is Nothing Then
                            _service.ShowMessage("WARNING: Card information was not entered and therefore does not meet the minimum age requirements for one or more item(s) on the receipt. These items have been removed from the receipt.")
                        Else
                            ' An age outside 1 to 120 is reported as an unreadable card, ahead of
                            ' the normal too-young message.
                            If idcard.CalculatedAge > 120 Or idcard.CalculatedAge < 1 Then
                                _service.ShowMessage(String.Format("WARNING: Card information seems invalid, it is possible that the ID may not be following the standards put forth by the AAMVA. Contact Contoso Retail for more information. Scanned Age:{0} Birth Date:{1} Age Restricted items have been removed from the receipt.", idcard.CalculatedAge, idcard.BirthDate))
                            Else
                                If CardParsed = True Then


                                    _service.ShowMessage(String.Format("WARNING: Card information as entered does not meet the minimum age requirements for one or more item(s) on the receipt. Required Age:{0} Scanned Age:{1} Birth Date:{2} These items have been removed from the receipt.", inAgeRequired, idcard.CalculatedAge, idcard.BirthDate))
                                Else
                                    Dim Errormessage As New StringBuilder
                                    Errormessage.Append("Unable to parse a valid ID out of this scan/swipe. ")
                                    Errormessage.Append(vbNewLine)
                                    Errormessage.Append(idcard.BuildErrorStringForMagStripe)
                                    Errormessage.Append("If you consistantly see this message from a single ID contact Contoso Retail support.")
                                    _service.ShowMessage(Errormessage.ToString)
                                End If
                            End If
                        End If
                    End If
                    ' Only the age-restricted line is removed, and the other lines stay.
                    With CType(posEntity, IPOSDocumentItems)
                        .DeleteItem(.SelectedItem)
                    End With
                ElseIf ExpirationIsValid = False Then
                    ' Only swiped cards can be refused for expiry, and only under "always reject".
                    ' An expired manual entry keeps the line.
                    If idcard.EntryType = IdentificationCard.AuthType.MagStripe Then
                        ' ExpiredCardAccepted is False only under "always reject".
                        If ExpiredCardAccepted = False Then
                            _service.ShowMessage("ERROR: The card entered has an invalid expiration date and has not been accepted as valid. Invalid items have been removed from the receipt.")
                            With CType(posEntity, IPOSDocumentItems)
                                .DeleteItem(.SelectedItem)
                            End With
                        ElseIf AlreadyGotID = True Then
                            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "ExpiredCard").ToLower.Equals("accept with warning") Then
                                _service.ShowMessage("WARNING: The card entered has an invalid expiration date.")
                            End If
                            posEntity.SetFieldString("Comments", String.Format("/TC Scanned ID Calculated Age: {0} years. {1} TC/{2}{3}", idcard.CalculatedAge, AlreadyGotIDMessage, vbNewLine, CommentSubString))
                        End If
                    ElseIf AlreadyGotID = True Then
                        posEntity.SetFieldString("Comments", String.Format("/TC Scanned ID Calculated Age: {0} years. {1} TC/{2}{3}", idcard.CalculatedAge, AlreadyGotIDMessage, vbNewLine, CommentSubString))
                    End If
                ElseIf AlreadyGotID = True Then
                    posEntity.SetFieldString("Comments", String.Format("/TC Scanned ID Calculated Age: {0} years. {1} TC/{2}{3}", idcard.CalculatedAge, AlreadyGotIDMessage, vbNewLine, CommentSubString))
                End If
                ' Runs whether or not a prompt was shown in this call, together with removing the
                ' overlay.
                APP_Globals.AgeVerificationPrompt.Dispose()
                Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            End If
            ' A cancelled card is not kept, so the next restricted item asks for an ID again.
            If Not idcard Is Nothing Then
                If idcard.EntryType = IdentificationCard.AuthType.Cancel Then
                    idcard = Nothing
                End If
            End If
        Catch ex As Exception
            WriteLog(" --- QBPOSAddon.ReceiptWorker.ValidateAgeForCurrentItem() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            ' On error, the prompt and the overlay are still taken down, so the host window is not
            ' left dimmed.
            If Not APP_Globals.AgeVerificationPrompt Is Nothing Then
                APP_Globals.AgeVerificationPrompt.Dispose()
            End If
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
        End Try
    End Sub
End Class

' Holds two MEF add-ons. CustomerEditState subscribes to customer document changes; when the ZIP
' changes, it looks up the five-digit ZIP through an HTTP service and fills the city and state
' into Addr2 and Addr3, or shows a message when nothing is found. TotalCustomer_Item_ScanHandler
' applies the same ID-card handling to item scans that the contact scan handler applies to contact
' scans, sharing the card state kept in APP_Globals.
Imports System.ComponentModel.Composition
Imports Intuit.RSG.AddonContracts
Imports System.Xml
Imports Intuit.RSG.AddonContracts.Host
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Reactive
Imports System.Reactive.Linq

<Export(GetType(IAddon))> _
<AddonMetadata(Area:=POSArea.CustomerEdit)> _
Public Class CustomerEditState
    Implements IAddon

    ''' <summary>
    ''' This is the Rx subscription handle. It stays Nothing when EnableAutoZip was off at
    ''' construction, which is why Dispose checks it.
    ''' </summary>
    ReadOnly _WhenZipChanged As IDisposable

    ''' <summary>
    ''' MEF fills this field after construction. The constructor uses its service argument for the
    ''' subscription, and this field is only used later for ShowMessage.
    ''' </summary>
    <Import()> _
    Dim _service As IPOSService
    ''' <summary>
    ''' This records the construction time, which WhenZipChanged uses to ignore changes in the first
    ''' five seconds.
    ''' </summary>
    Dim TimeWorkerStarted As DateTime

    <ImportingConstructor> _
    Public Sub New(service As IPOSService)

        Try
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAutoZip") Then
                ' Only customer documents pass the filter, and DistinctUntilChanged forwards one
                ' only when its ZIP text differs from the previous one, so edits to other fields
                ' do not trigger a lookup. Turning EnableAutoZip on later has no effect until a
                ' new instance is built.
                _WhenZipChanged = service.WhenDocumentChanged.
                Where(Function(x) x.SchemaType = POSSchemaType.Customer).
                DistinctUntilChanged(Function(x) x.GetFieldString("ZIP")).
                Subscribe(AddressOf WhenZipChanged)

            End If

            TimeWorkerStarted = Now
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.CustomerWorker.New() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub WhenZipChanged(posEntity As IPOSEntity)
        Try
            ' Any ZIP change reported less than five seconds after construction is dropped without
            ' a lookup.
            If DateDiff(DateInterval.Second, TimeWorkerStarted, Now) < 5 Then
                Return
            End If

            ' The setting is rechecked for each event, so switching EnableAutoZip off stops
            ' lookups without disposing the subscription.
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableAutoZip") Then
                Dim city As String = String.Empty
                Dim state As String = String.Empty
                Dim zip As String = String.Empty
                Dim info As String = String.Empty
                Dim hasZip As Boolean
                zip = NumericOnly(posEntity.GetFieldString("ZIP"))
                ' NumericOnly returns -1 when no digits remain, and comparing the string to the
                ' number -1 catches that value. A digit string such as "12345" compares as 12345
                ' and passes.
                If zip = -1 Then
                    Return
                End If

                ' A ZIP+4 value is cut to five digits: "12345-6789" becomes "123456789" and then
                ' "12345". Fewer than five digits, such as "123", skips the lookup.
                If zip.Length > 5 Then
                    zip = Mid(zip, 1, 5)
                ElseIf zip.Length < 5 Then
                    Return
                End If

                Dim request As HttpWebRequest
                Dim response As HttpWebResponse
                Dim enc As Encoding
                request = WebRequest.Create(String.Format("http://ziplookup.alrolor.com/RestService/GetZipCodeInfo/{0}", zip))
                request.KeepAlive = False
                request.Method = "GET"
                ' GetResponse throws a WebException for error statuses and network failures. The
                ' Catch only logs it, so the user sees no message.
                response = request.GetResponse()

                ' The body is decoded as code page 1252 regardless of the charset the response
                ' declares.
                enc = Encoding.GetEncoding(1252)
                Dim zipData As String
                ' Using closes the stream, and with it the connection, even when the read fails.
                Using respStream As New StreamReader(response.GetResponseStream, enc)
                    zipData = respStream.ReadToEnd
                    respStream.Close()
                End Using
                response.Close()
                Dim xmlDoc As New XmlDocument
                ' With no resolver set, the XML parser does not fetch any DTDs or external
                ' entities the response refers to.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.LoadXml(zipData)

                ' The loop walks the document's top-level nodes and reads each node's City, State
                ' and Info child elements, so the last node's values win. hasZip becomes True as
                ' soon as any node exists, which leaves the empty city-and-state test to catch
                ' missing data.
                For Each rssNode As XmlNode In xmlDoc
                    city = APP_Common.IsNullXML(rssNode.Item("City"), String.Empty)
                    state = APP_Common.IsNullXML(rssNode.Item("State"), String.Empty)
                    info = APP_Common.IsNullXML(rssNode.Item("Info"), String.Empty)
                    hasZip = True

                Next
                If Not hasZip Or city & state = String.Empty Then
                    Dim message = String.Format("This zipcode({0}) was not found in the zipcode database, unable to autofill the customer's city and state. If this happens often, please contact AlroLor for assistance with program updates. Error Details: {1}", zip, info)
                    _service.ShowMessage(message)
                Else
                    ' The city goes to Addr2 and the state to Addr3. If these writes come back
                    ' through WhenDocumentChanged, DistinctUntilChanged drops them while the ZIP
                    ' is unchanged.
                    posEntity.SetFieldString("Addr2", city)
                    posEntity.SetFieldString("Addr3", state)
                End If
            End If
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.CustomerWorker.WhenZipChanged() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The function returns Object: either the digits of the input, or -1 when no digits remain or
    ''' Regex.Replace throws, as it does for Nothing. For example, "(123) 45" gives "12345" and
    ''' "abc" gives -1.
    ''' </summary>
    Private Function NumericOnly(ByVal initialString As String)
        Try
            Dim regex As New Regex("[^0-9]")
            Dim newString As String = regex.Replace(initialString, String.Empty)
            If newString = String.Empty Then
                Return -1
            End If
            Return newString
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If _WhenZipChanged IsNot Nothing Then
                _WhenZipChanged.Dispose()
            End If

        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.CustomerWorker.Dispose() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub
    Protected Overrides Sub Finalize()
        System.Console.WriteLine("Worker Destroyed")

    End Sub
End Class

''' <summary>
''' This is the item-scan counterpart of the contact scan handler, with the same ID-card gates,
''' parsing and customer prompt. It returns the scan unchanged when the scan is not handled as an
''' ID.
''' </summary>
<Export(GetType(IScanHandler))> _
<ScanHandlerMetadata(ScanType:=POSScanType.Item, Area:=POSArea.ItemSales)> _
Public Class TotalCustomer_Item_ScanHandler
    Implements IScanHandler
    <Import()> _
    Dim _service As IPOSService

    Public Function HandleScan(scan As String) As String Implements IScanHandler.HandleScan
        ' The handler returns the raw scan when disabled, when the scan is unparseable or on
        ' error, and String.Empty on cancel or a different ID. Otherwise it returns
        ' PromptForCustomer's value or this empty default.
        HandleScan = ""
        Dim BlackoutHwnd As IntPtr
        Try
            If APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso APP_Globals.useInstantCustomer AndAlso APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") Then
                Dim RescannedCard As New IdentificationCard

                If APP_Globals.g_idcard Is Nothing Then
                    APP_Globals.g_cardstring = scan
                    APP_Globals.g_idcard = New IdentificationCard

                    If APP_Globals.g_idcard.ParseData(APP_Globals.g_cardstring, APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo"), True) Then
                        If APP_Globals.g_cardstring = "cancel" Then
                            APP_Globals.g_idcard = Nothing
                            Return String.Empty
                        Else
                            If APP_Globals.g_idcard.LastName <> String.Empty Or
                                APP_Globals.g_idcard.FullName <> String.Empty Then
                                BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")
                                Dim CustomerListID As Long
                                Dim CustomerID = APP_Common.PromptForCustomer(_service, CustomerListID, APP_Globals.g_idcard, frmCustomerVendorMatch.FormType.SalesReceipt)
                                Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
                                Return CustomerID


                            End If
                        End If

                    Else
                        APP_Globals.g_idcard = Nothing
                        Return scan

                    End If
                Else
                    If RescannedCard.ParseData(scan, APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo"), True) Then
                        If APP_Globals.g_cardstring = "cancel" Then
                            APP_Globals.g_idcard = Nothing
                            Return String.Empty
                        Else
                            ' Only a rescan of the stored card reaches the customer prompt again.
                            If RescannedCard.ScannedCardData = APP_Globals.g_idcard.ScannedCardData Then
                                If APP_Globals.g_idcard.LastName <> String.Empty Or
                                    APP_Globals.g_idcard.FullName <> String.Empty Then
                                    BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")
                                    Dim CustomerListID As Long
                                    Dim CustomerID = APP_Common.PromptForCustomer(_service, CustomerListID, APP_Globals.g_idcard, frmCustomerVendorMatch.FormType.SalesReceipt)
                                    Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
                                    Return CustomerID

                                End If
                            Else
                                _service.ShowMessage("Id already scanned for this receipt")
                                Return String.Empty
                            End If
                        End If
                    Else
                        Return scan
                    End If

                End If
            Else
                Return scan
            End If
        Catch ex As Exception
            ' This log tag matches the contact handler's, so the log alone does not show which
            ' handler failed.
            APP_Common.WriteLog(" --- QBPOSAddon.ScanHandler.HandleScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            ' BlackoutHwnd is still IntPtr.Zero if the failure came before POSShow.
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            Return scan
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        System.Console.WriteLine("Scan Handler disposed")

    End Sub

    Protected Overrides Sub Finalize()
        System.Console.WriteLine("Scan Handler destroyed")

    End Sub
End Class

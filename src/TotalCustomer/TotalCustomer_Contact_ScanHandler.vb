' Intercepts contact scans in the item sales area and, when the instant customer feature is on,
' treats each scan as an ID card. The first card is parsed into APP_Globals.g_idcard, and the user
' is asked to pick a matching customer. Later scans are parsed into a separate card, and only a
' rescan of the stored card reopens the customer prompt; a different ID is refused. Scans that are
' not handled as an ID are returned unchanged.
Imports System.ComponentModel.Composition
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host
Imports System.Windows.Forms

<ScanHandlerMetadata(ScanType:=POSScanType.Contact, Area:=POSArea.ItemSales)> _
<Export(GetType(IScanHandler))> _
Public Class TotalCustomer_Contact_ScanHandler : Implements IScanHandler
    <Import()> _
    Dim _service As IPOSService

    Public Function HandleScan(ByVal scan As String) As String Implements IScanHandler.HandleScan
        ' This is the result for paths that fall through without a Return, for example a parsed
        ' card whose LastName and FullName are both empty.
        HandleScan = ""
        Dim BlackoutHwnd As IntPtr
        Try
            If APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso APP_Globals.useInstantCustomer AndAlso APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") Then
                Dim RescannedCard As New IdentificationCard


                If APP_Globals.g_idcard Is Nothing Then
                    ' The raw scan is published before parsing. If parsing fails, g_idcard is
                    ' cleared but g_cardstring keeps this text.
                    APP_Globals.g_cardstring = scan
                    APP_Globals.g_idcard = New IdentificationCard

                    If APP_Globals.g_idcard.ParseData(APP_Globals.g_cardstring, APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo"), True) Then
                        ' This is checked only after a successful parse. A "cancel" value drops
                        ' the card and swallows the scan.
                        If APP_Globals.g_cardstring = "cancel" Then
                            APP_Globals.g_idcard = Nothing
                            Return String.Empty
                        Else
                            If APP_Globals.g_idcard.LastName <> String.Empty Or
                                APP_Globals.g_idcard.FullName <> String.Empty Then
                                ' The overlay covers only the customer prompt. PromptForCustomer's
                                ' return value becomes the handler's result, and the list ID it
                                ' fills is not used here.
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
                        ' Here the check reads the stored g_cardstring, not the new scan, because
                        ' this branch never writes the new scan to the global.
                        If APP_Globals.g_cardstring = "cancel" Then
                            APP_Globals.g_idcard = Nothing
                            Return String.Empty
                        Else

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

                                ' A different ID while one is held is refused and consumed, and
                                ' g_idcard stays unchanged.
                                _service.ShowMessage("Id already scanned for this receipt")
                                Return String.Empty

                            End If

                        End If

                    Else
                        ' The scan is not an ID, so it is passed through and the stored card is
                        ' kept.
                        Return scan

                    End If
                End If

            Else
                Return scan
            End If

        Catch ex As Exception
            ' On failure the raw scan is handed back rather than dropped. The log tag is the same
            ' one the item scan handler uses.
            APP_Common.WriteLog(" --- QBPOSAddon.ScanHandler.HandleScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
            Return scan

        End Try

    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.WriteLine("Scan Handler disposed")

    End Sub


    Protected Overrides Sub Finalize()
        Console.WriteLine("Scan Handler destroyed")

    End Sub
End Class

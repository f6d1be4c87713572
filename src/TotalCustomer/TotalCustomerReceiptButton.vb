' Adds a "Scan ID" button to the sales receipt screen. Pressing it shows an input prompt, parses
' the resulting card text into an IdentificationCard, and lets the user pick a matching customer,
' whose list ID goes into the receipt's BillToLookup field. State is shared through APP_Globals:
' g_cardstring holds the raw card text, g_idcard holds the card already tied to the receipt, and
' _SalesReceiptEntity holds the open receipt. While g_idcard is set, only a rescan of that same
' card is accepted.
Imports System.ComponentModel.Composition
Imports Intuit.RSG.AddonContracts
Imports System.Runtime.Serialization.Formatters.Binary
Imports Intuit.RSG.AddonContracts.Host
Imports System.Windows.Forms

''' <summary>
''' The metadata places the button in the item sales area of the sales receipt screen, and MEF finds
''' the class through its IAccessPoint export.
''' </summary>
<AccessPointMetadata(AccessPoint:=POSAccessPoint.Salesreceipt, Area:=POSArea.ItemSales)> _
<Export(GetType(IAccessPoint))> _
Public Class TotalCustomerReceiptButton
    Implements IAccessPoint


    ''' <summary>
    ''' MEF fills this field after construction, so it is still Nothing inside the constructor.
    ''' Execute relies on it for messages and for the customer lookup.
    ''' </summary>
    <Import()>
    Dim _service As IPOSService

    ''' <summary>
    ''' The service argument is not kept. The constructor only copies LicenceIsValid into the shared
    ''' IsEnabled flag, which Execute checks on every press. If reading the licence throws, the
    ''' exception is logged and IsEnabled keeps its previous value.
    ''' </summary>
    <ImportingConstructor>
    Protected Sub New(service As IPOSService)
        Try

            If APP_Globals.LicenceIsValid Then
                APP_Globals.IsEnabled = True

            Else
                APP_Globals.IsEnabled = False
            End If

        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.TotalCustomerReceiptButton.New() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)

        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.WriteLine("Button Disposed")
    End Sub

    Public Sub Execute(parameter As Object) Implements IAccessPoint.Execute
        Dim BlackoutHwnd As IntPtr
        ' The snapshot is taken before the prompt can change the global, so the disabled,
        ' rejected-card and exception paths can put it back.
        Dim SavedCardString As String = APP_Globals.g_cardstring
        Try
            ' All four gates must pass. AndAlso stops at the first False, so the config file is
            ' read only when the three global flags are set.
            If APP_Globals.LicenceIsValid AndAlso APP_Globals.IsEnabled AndAlso APP_Globals.useInstantCustomer AndAlso APP_Config.cfgGet(APP_Globals.configFileFullPath, "EnableInstantCustomer") Then
                BlackoutHwnd = Display.Blackout.POSShow(APP_Globals.POS_hWnd, Display.Blackout.BlackOutOpacity.Med, 0, "", "")

                APP_Globals.InstantCustomerPrompt = New frmInstantCustomerPrompt
                Display.CenterByHWND(APP_Globals.POS_hWnd, APP_Globals.InstantCustomerPrompt, False, 0)
                ' The prompt is modal, so execution resumes only after it closes, and the code
                ' below then parses whatever g_cardstring holds.
                APP_Globals.InstantCustomerPrompt.ShowDialog()

                If APP_Globals.g_idcard Is Nothing Then
                    APP_Globals.g_idcard = New IdentificationCard
                    ' The two manual-age config values are passed straight through. The last
                    ' argument is False here, whereas both scan handlers pass True.
                    If APP_Globals.g_idcard.ParseData(APP_Globals.g_cardstring, APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo"), False) Then
                        Dim CustomerListID As Long = 0
                        ' CustomerListID stays 0 when no customer is chosen. Only a nonzero value is
                        ' written to BillToLookup.
                        APP_Common.PromptForCustomer(_service, CustomerListID, APP_Globals.g_idcard, frmCustomerVendorMatch.FormType.SalesReceipt)
                        If CustomerListID <> 0 Then
                            ' This needs APP_Globals._SalesReceiptEntity to point at the open
                            ' receipt. If it is Nothing, the exception goes to the Catch and is
                            ' logged.
                            APP_Globals._SalesReceiptEntity.SetFieldValue(Of Long)("BillToLookup", CustomerListID)
                        End If
                    Else
                        Dim ErrorMessage = New Text.StringBuilder()
                        ErrorMessage.Append("Unable to parse a valid ID out of this scan/swipe. ")
                        ErrorMessage.Append(vbCrLf)
                        ErrorMessage.Append(APP_Globals.g_idcard.BuildErrorStringForMagStripe())
                        ErrorMessage.Append("If you consistantly see this message from a single ID contact AlroLor support.")

                        _service.ShowMessage(ErrorMessage.ToString())
                        ' Dropping the unparsed card lets the next press take the fresh-card
                        ' branch again. g_cardstring is not restored on this path.
                        APP_Globals.g_idcard = Nothing
                    End If
                Else
                    Dim RescannedCard As New IdentificationCard
                    If RescannedCard.ParseData(APP_Globals.g_cardstring, APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresExpiration"), APP_Config.cfgGet(APP_Globals.configFileFullPath, "ManualAgeRequiresIDNo"), False) Then
                        ' If this is the same card as before, the user is prompted again using the
                        ' stored g_idcard. A different card is refused, so one ID stays tied to
                        ' the receipt while g_idcard is set.
                        If RescannedCard.ScannedCardData = APP_Globals.g_idcard.ScannedCardData Then
                            Dim CustomerListID As Long = 0
                            APP_Common.PromptForCustomer(_service, CustomerListID, APP_Globals.g_idcard, frmCustomerVendorMatch.FormType.SalesReceipt)
                            If CustomerListID <> 0 Then
                                APP_Globals._SalesReceiptEntity.SetFieldValue(Of Long)("BillToLookup", CustomerListID)
                            End If
                        Else
                            _service.ShowMessage("Id already scanned for this receipt")
                            APP_Globals.g_cardstring = SavedCardString
                        End If
                    Else
                        APP_Globals.g_cardstring = SavedCardString
                        Dim ErrorMessage = New Text.StringBuilder()
                        ErrorMessage.Append("Unable to parse a valid ID out of this scan/swipe. ")
                        ErrorMessage.Append(vbCrLf)
                        ErrorMessage.Append(RescannedCard.BuildErrorStringForMagStripe())
                        ErrorMessage.Append("If you consistantly see this message from a single ID contact AlroLor support.")

                        _service.ShowMessage(ErrorMessage.ToString())
                    End If

                End If
            Else
                ' The message depends only on LicenceIsValid, so a valid licence with any other
                ' gate off gets the enable-features text.
                If APP_Globals.LicenceIsValid Then
                    _service.ShowMessage("The Instant Customer features of Total Customer are not enabled. Please enable these features to use the scan ID feature. Settings can be found on the home screen.")

                Else
                    _service.ShowMessage("There seems to be a problem with your License to use Ability Total Customer. Please uninstall the addon or contact ability If you feel this message is in error.")
                End If

                APP_Globals.g_cardstring = SavedCardString

            End If
            If APP_Globals.InstantCustomerPrompt IsNot Nothing Then APP_Globals.InstantCustomerPrompt.Dispose()
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)
        Catch ex As Exception
            APP_Common.WriteLog(" --- QBPOSAddon.TotalCustomerReceiptButton.Execute() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            APP_Globals.g_cardstring = SavedCardString
            If APP_Globals.InstantCustomerPrompt IsNot Nothing Then
                APP_Globals.InstantCustomerPrompt.Dispose()
            End If
            ' BlackoutHwnd is still IntPtr.Zero if the failure came before POSShow.
            Display.Blackout.Dispose(BlackoutHwnd, APP_Globals.POS_hWnd)

        End Try
    End Sub

    ''' <summary>
    ''' Availability depends only on the config file validating, not on the licence. The licence and
    ''' feature checks happen inside Execute.
    ''' </summary>
    Public Function CanExecute(parameter As Object) As Boolean Implements IAccessPoint.CanExecute
        Return APP_Config.ValidateAppConfig(APP_Globals.ConfigFilePath, APP_Globals.configFileName)
    End Function

    Public Event CanExecuteChanged As EventHandler Implements IAccessPoint.CanExecuteChanged

    Public ReadOnly Property Caption As String Implements IAccessPoint.Caption
        Get
            Return "Scan ID"
        End Get
    End Property
    Protected Overrides Sub Finalize()
        System.Console.WriteLine("Button Destroyed")

    End Sub

End Class

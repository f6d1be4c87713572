' Part of the example host (a stand-in for the point-of-sale program): loads the add-on as the host
' does. A MEF catalog over the add-on's assembly, the service exported into the container, and the
' exports imported with their metadata; the side settings button is created first, since its
' constructor does the start-up checks the other exports read.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports System.Reflection
Imports System.Xml.Linq
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host

Public Class AddonHost
    Public ReadOnly AccessPoints As New List(Of IAccessPoint)
    Public ReadOnly ItemScanHandlers As New List(Of IScanHandler)
    Public ReadOnly ContactScanHandlers As New List(Of IScanHandler)
    Public ReadOnly Addons As New List(Of IAddon)
    Private ReadOnly _container As CompositionContainer

    Public Sub New(ByVal service As IPOSService, ByVal addonPath As String)
        _container = New CompositionContainer(New AssemblyCatalog(Assembly.LoadFrom(addonPath)))
        _container.ComposeExportedValue(Of IPOSService)(service)
    End Sub

    ''' <summary>Creates the exports in the host's order: access points, scan handlers, add-ons.</summary>
    Public Sub Load()
        LoadAccessPoints()
        LoadScanHandlers()
        LoadAddons()
    End Sub

    Public Sub LoadAccessPoints()
        Dim points = _container.GetExports(Of IAccessPoint, IDictionary(Of String, Object))()
        For Each point In points.OrderBy(Function(p) If(CType(p.Metadata("AccessPoint"), POSAccessPoint) = POSAccessPoint.SideSettingsButton, 0, 1))
            AccessPoints.Add(point.Value)
        Next
    End Sub

    Public Sub LoadScanHandlers()
        For Each handler In _container.GetExports(Of IScanHandler, IDictionary(Of String, Object))()
            If CType(handler.Metadata("ScanType"), POSScanType) = POSScanType.Item Then ItemScanHandlers.Add(handler.Value) Else ContactScanHandlers.Add(handler.Value)
        Next
    End Sub

    Public Sub LoadAddons()
        For Each addon In _container.GetExports(Of IAddon, IDictionary(Of String, Object))()
            Addons.Add(addon.Value)
        Next
    End Sub

    ''' <summary>
    ''' Hands a scan to each handler of its type in turn, then handles their answer as the host
    ''' would: "" means the add-on took the scan, an item number or name adds the item, a customer
    ''' ID puts the customer on the receipt. Returns the message to show, "" when there is none.
    ''' </summary>
    Public Function Scan(ByVal text As String, ByVal scanType As POSScanType, ByVal receipt As Receipt, ByVal store As PosStore) As String
        For Each handler As IScanHandler In If(scanType = POSScanType.Item, ItemScanHandlers, ContactScanHandlers)
            text = handler.HandleScan(text)
            If text = String.Empty Then Return String.Empty
        Next
        Dim item As XElement = store.Items.FirstOrDefault(Function(i) CStr(i.Element("ItemNumber")) = text OrElse String.Equals(CStr(i.Element("Desc1")), text, StringComparison.OrdinalIgnoreCase))
        Dim customer As XElement = store.Customers.FirstOrDefault(Function(c) CStr(c.Element("CustomerID")) = text)
        If item IsNot Nothing Then
            receipt.AddItem(CLng(item.Element("ListID")))
        ElseIf customer IsNot Nothing Then
            receipt.SetFieldValue(Of Long)("BillToLookup", CLng(customer.Element("ListID")))
        Else
            Return String.Format("""{0}"" was not found.", text)
        End If
        Return String.Empty
    End Function

    Public Sub Dispose()
        _container.Dispose()
    End Sub
End Class

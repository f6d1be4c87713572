' Part of the example host (a stand-in for the point-of-sale program): loads the add-on as the host
' does. A MEF catalog over the add-on's assembly, the service exported into the container, and the
' exports imported with their metadata; the side settings button is created first, since its
' constructor does the start-up checks the other exports read.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports System.Reflection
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

        Dim points = _container.GetExports(Of IAccessPoint, IDictionary(Of String, Object))()
        For Each point In points.OrderBy(Function(p) If(CType(p.Metadata("AccessPoint"), POSAccessPoint) = POSAccessPoint.SideSettingsButton, 0, 1))
            AccessPoints.Add(point.Value)
        Next
        For Each handler In _container.GetExports(Of IScanHandler, IDictionary(Of String, Object))()
            If CType(handler.Metadata("ScanType"), POSScanType) = POSScanType.Item Then ItemScanHandlers.Add(handler.Value) Else ContactScanHandlers.Add(handler.Value)
        Next
        For Each addon In _container.GetExports(Of IAddon, IDictionary(Of String, Object))()
            Addons.Add(addon.Value)
        Next
    End Sub

    ''' <summary>Hands a scan to each handler of its type in turn; "" means it was taken.</summary>
    Public Function HandleScan(ByVal scan As String, ByVal scanType As POSScanType) As String
        For Each handler As IScanHandler In If(scanType = POSScanType.Item, ItemScanHandlers, ContactScanHandlers)
            scan = handler.HandleScan(scan)
            If scan = String.Empty Then Exit For
        Next
        Return scan
    End Function

    Public Sub Dispose()
        _container.Dispose()
    End Sub
End Class

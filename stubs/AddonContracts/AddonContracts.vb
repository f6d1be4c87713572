' Stand-in for the point-of-sale host's add-on contracts (the host program is not rebuilt here).
' It holds only the types and members that the add-on names; the example host in stubs/Host uses them.
Imports System.ComponentModel.Composition

Namespace Intuit.RSG.AddonContracts

    Public Enum POSArea
        None
        ItemSales
        Receipt
        CustomerEdit
    End Enum

    Public Enum POSScanType
        Item
        Contact
    End Enum

    Public Enum POSAccessPoint
        SideSettingsButton
        Salesreceipt
    End Enum

    Public Enum Right
        Maintenance
    End Enum

    ''' <summary>A button the host shows; Execute runs on click.</summary>
    Public Interface IAccessPoint
        Inherits System.Windows.Input.ICommand, IDisposable
        ReadOnly Property Caption As String
    End Interface

    ''' <summary>Sees each scan first; the text returned is what the host then processes.</summary>
    Public Interface IScanHandler
        Inherits IDisposable
        Function HandleScan(scan As String) As String
    End Interface

    ''' <summary>A worker that lives while the host's area is open.</summary>
    Public Interface IAddon
        Inherits IDisposable
    End Interface

    <MetadataAttribute, AttributeUsage(AttributeTargets.Class)>
    Public Class AddonMetadataAttribute
        Inherits Attribute
        Public Property Area As POSArea
    End Class

    <MetadataAttribute, AttributeUsage(AttributeTargets.Class)>
    Public Class ScanHandlerMetadataAttribute
        Inherits Attribute
        Public Property ScanType As POSScanType
        Public Property Area As POSArea
    End Class

    <MetadataAttribute, AttributeUsage(AttributeTargets.Class)>
    Public Class AccessPointMetadataAttribute
        Inherits Attribute
        Public Property AccessPoint As POSAccessPoint
        Public Property Area As POSArea
    End Class

End Namespace

Namespace Intuit.RSG.AddonContracts.Host

    Public Enum POSSchemaType
        Invoice
        Customer
    End Enum

    ''' <summary>A record whose fields are read and written by name.</summary>
    Public Interface IPOSData
        Function GetFieldValue(Of T)(fieldName As String) As T
        Sub SetFieldValue(Of T)(fieldName As String, value As T)
        Function GetFieldString(fieldName As String) As String
        Sub SetFieldString(fieldName As String, value As String)
    End Interface

    ''' <summary>A host document (a receipt or a customer).</summary>
    Public Interface IPOSEntity
        Inherits IPOSData
        ReadOnly Property SchemaType As POSSchemaType
    End Interface

    ''' <summary>The lines of a document.</summary>
    Public Interface IPOSDocumentItems
        ReadOnly Property Items As IEnumerable(Of IPOSData)
        ReadOnly Property SelectedItem As IPOSData
        Sub AddItem(itemListID As Long)
        Sub DeleteItem(item As IPOSData)
    End Interface

    Public Interface IPOSLogger
        Sub Inform(message As String)
        Sub Verbose(message As String)
        Sub Debug(message As String)
        Sub [Error](message As String)
        Sub Fatal(message As String)
        Sub Warn(message As String)
    End Interface

    ''' <summary>What the host hands every add-on.</summary>
    Public Interface IPOSService
        ReadOnly Property WhenDocumentChanged As IObservable(Of IPOSEntity)
        Function ProcessQBPOSXMLRequest(request As String) As String
        Sub ShowMessage(message As String)
        Function HasRight(right As Right) As Boolean
    End Interface

End Namespace

' Part of the example host (a stand-in for the point-of-sale program): the documents it hands the
' add-on. A receipt (SchemaType Invoice) with its lines, and a customer being edited (SchemaType
' Customer). Fields are read and written by name; every change is raised through the service.
Imports System.ComponentModel
Imports System.Xml.Linq
Imports Intuit.RSG.AddonContracts.Host

''' <summary>Fields by name, converted to the type asked for.</summary>
Public MustInherit Class PosData
    Implements IPOSData
    Protected ReadOnly Fields As New Dictionary(Of String, Object)

    ''' <summary>Raised after a field is written.</summary>
    Public Event Changed As EventHandler

    Public Overridable Function GetFieldValue(Of T)(fieldName As String) As T Implements IPOSData.GetFieldValue
        Dim value As Object = Nothing
        If Not Fields.TryGetValue(fieldName, value) OrElse value Is Nothing OrElse value.Equals(String.Empty) Then Return Nothing
        Return CType(Convert.ChangeType(value, GetType(T)), T)
    End Function

    Public Overridable Sub SetFieldValue(Of T)(fieldName As String, value As T) Implements IPOSData.SetFieldValue
        Fields(fieldName) = value
        OnChanged()
    End Sub

    Protected Sub OnChanged()
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Public Function GetFieldString(fieldName As String) As String Implements IPOSData.GetFieldString
        Return If(GetFieldValue(Of String)(fieldName), String.Empty)
    End Function

    Public Sub SetFieldString(fieldName As String, value As String) Implements IPOSData.SetFieldString
        SetFieldValue(Of String)(fieldName, value)
    End Sub
End Class

''' <summary>A receipt line.</summary>
Public Class ReceiptLine
    Inherits PosData

    Public Sub New(ByVal item As XElement, ByVal position As Integer)
        For Each name As String In {"Desc1", "Desc2", "Size"}
            Fields(name) = CStr(item.Element(name))
        Next
        Fields("ItemSID") = CLng(item.Element("ListID"))
        Fields("Attr") = CStr(item.Element("Attribute"))
        Fields("Qty") = 1.0
        Fields("NaturalPos") = position
    End Sub
End Class

''' <summary>
''' The open receipt. BillToLookup set to a customer's ListID puts that customer on it, and ""
''' takes the customer off. InvcTotalQty is the sum of the lines' Qty. Calls from another thread
''' are passed to the window's thread (Invoker) when there is one.
''' </summary>
Public Class Receipt
    Inherits PosData
    Implements IPOSEntity, IPOSDocumentItems

    Private ReadOnly _store As PosStore
    Private ReadOnly _lines As New List(Of ReceiptLine)
    Private _selected As ReceiptLine
    Private _lastPosition As Integer
    Public Invoker As ISynchronizeInvoke

    Public Sub New(ByVal store As PosStore, ByVal docSID As Long)
        _store = store
        Fields("DocSID") = docSID
        Fields("InvcNum") = 0
        Fields("BillToCustSID") = 0L
        Fields("Comments") = String.Empty
        Fields("PrcLvlFormOnly") = "Regular Price"
    End Sub

    Public ReadOnly Property SchemaType As POSSchemaType Implements IPOSEntity.SchemaType
        Get
            Return POSSchemaType.Invoice
        End Get
    End Property

    Public Overrides Function GetFieldValue(Of T)(fieldName As String) As T
        If fieldName = "InvcTotalQty" Then Return CType(Convert.ChangeType(_lines.Sum(Function(l) l.GetFieldValue(Of Double)("Qty")), GetType(T)), T)
        Return MyBase.GetFieldValue(Of T)(fieldName)
    End Function

    Public Overrides Sub SetFieldValue(Of T)(fieldName As String, value As T)
        If OnOtherThread(Sub() SetFieldValue(fieldName, value)) Then Return
        If fieldName = "BillToLookup" Then
            Dim listID As Long = If(CStr(CObj(value)) = String.Empty, 0L, CLng(CObj(value)))
            MyBase.SetFieldValue(Of Long)("BillToCustSID", If(_store.Customer(listID) Is Nothing, 0L, listID))
        Else
            MyBase.SetFieldValue(fieldName, value)
        End If
    End Sub

    Public ReadOnly Property Items As IEnumerable(Of IPOSData) Implements IPOSDocumentItems.Items
        Get
            Return _lines.ToList()
        End Get
    End Property

    Public Property SelectedItem As IPOSData Implements IPOSDocumentItems.SelectedItem
        Get
            Return _selected
        End Get
        Set(value As IPOSData)
            _selected = CType(value, ReceiptLine)
        End Set
    End Property

    ''' <summary>Adds one of the store's items, with quantity 1, as the selected line.</summary>
    Public Sub AddItem(itemListID As Long) Implements IPOSDocumentItems.AddItem
        AddItem(itemListID, 1)
    End Sub

    Public Sub AddItem(ByVal itemListID As Long, ByVal qty As Double)
        If OnOtherThread(Sub() AddItem(itemListID, qty)) Then Return
        Dim item As XElement = _store.Item(itemListID)
        If item Is Nothing Then Return
        _lastPosition += 1
        Dim line As New ReceiptLine(item, _lastPosition)
        line.SetFieldValue(Of Double)("Qty", qty)
        AddHandler line.Changed, Sub(sender, e) OnChanged()
        _lines.Add(line)
        _selected = line
        OnChanged()
    End Sub

    Public Sub DeleteItem(item As IPOSData) Implements IPOSDocumentItems.DeleteItem
        If OnOtherThread(Sub() DeleteItem(item)) Then Return
        If Not _lines.Remove(CType(item, ReceiptLine)) Then Return
        _selected = _lines.LastOrDefault()
        OnChanged()
    End Sub

    ''' <summary>Keeps the receipt in the store as a sale; its receipt number is returned.</summary>
    Public Function Save() As Integer
        Dim lines = _lines.Select(Function(l) New XElement("SalesReceiptItemRet", New XElement("ListID", l.GetFieldValue(Of Long)("ItemSID")),
            New XElement("Qty", l.GetFieldValue(Of Double)("Qty")), New XElement("Attribute", l.GetFieldString("Attr"))))
        Fields("InvcNum") = _store.SaveSale(GetFieldValue(Of Long)("DocSID"), GetFieldValue(Of Long)("BillToCustSID"), Date.Today, lines.ToList())
        Return GetFieldValue(Of Integer)("InvcNum")
    End Function

    Private Function OnOtherThread(ByVal action As Action) As Boolean
        If Invoker Is Nothing OrElse Not Invoker.InvokeRequired Then Return False
        Invoker.Invoke(action, Nothing)
        Return True
    End Function
End Class

''' <summary>A customer in the customer edit area: ZIP, Addr2 (city) and Addr3 (state).</summary>
Public Class CustomerDocument
    Inherits PosData
    Implements IPOSEntity

    Public Sub New(ByVal customer As XElement)
        Fields("ListID") = CLng(customer.Element("ListID"))
        Fields("ZIP") = CStr(customer.Element("BillAddress")?.Element("PostalCode"))
        Fields("Addr2") = CStr(customer.Element("BillAddress")?.Element("City"))
        Fields("Addr3") = CStr(customer.Element("BillAddress")?.Element("State"))
    End Sub

    Public ReadOnly Property SchemaType As POSSchemaType Implements IPOSEntity.SchemaType
        Get
            Return POSSchemaType.Customer
        End Get
    End Property
End Class

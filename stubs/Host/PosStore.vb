' Part of the example host (a stand-in for the point-of-sale program, which is not rebuilt here):
' the store behind its XML request interface. It is loaded from store.xml and answers the requests
' the add-on sends, with a statusCode and the elements the add-on reads. Changes live for the run only.
Imports System.Xml.Linq

Public Class PosStore
    Private ReadOnly _data As XElement

    Private Sub New(ByVal data As XElement)
        _data = data
    End Sub

    Public Shared Function Load(ByVal path As String) As PosStore
        Return New PosStore(XElement.Load(path))
    End Function

    Public ReadOnly Property Customers As IEnumerable(Of XElement)
        Get
            Return _data.Element("Customers").Elements("CustomerRet")
        End Get
    End Property

    Public ReadOnly Property Items As IEnumerable(Of XElement)
        Get
            Return _data.Element("Items").Elements("ItemInventoryRet")
        End Get
    End Property

    Public ReadOnly Property SalesReceipts As IEnumerable(Of XElement)
        Get
            Return _data.Element("SalesReceipts").Elements("SalesReceiptRet")
        End Get
    End Property

    Public Function Customer(ByVal listID As Long) As XElement
        Return Customers.FirstOrDefault(Function(c) CLng(c.Element("ListID")) = listID)
    End Function

    Public Function Item(ByVal listID As Long) As XElement
        Return Items.FirstOrDefault(Function(i) CLng(i.Element("ListID")) = listID)
    End Function

    ''' <summary>A customer's custom field, "" when it has none.</summary>
    Public Function CustomField(ByVal customerListID As Long, ByVal name As String) As String
        Dim ext As XElement = Customer(customerListID)?.Elements("DataExtRet").FirstOrDefault(Function(d) CStr(d.Element("DataExtName")) = name)
        Return If(ext Is Nothing, String.Empty, CStr(ext.Element("DataExtValue")))
    End Function

    Private Function NewListID() As Long
        Dim id As Long = CLng(_data.Attribute("NextListID"))
        _data.SetAttributeValue("NextListID", id + 1)
        Return id
    End Function

    ''' <summary>
    ''' Keeps a finished receipt as a sale and returns its new receipt number.
    ''' </summary>
    Public Function SaveSale(ByVal txnID As Long, ByVal customerListID As Long, ByVal txnDate As Date, ByVal lines As IEnumerable(Of XElement)) As Integer
        Dim number As Integer = CInt(_data.Attribute("NextReceiptNumber"))
        _data.SetAttributeValue("NextReceiptNumber", number + 1)
        _data.Element("SalesReceipts").Add(New XElement("SalesReceiptRet",
            New XElement("TxnID", txnID), New XElement("SalesReceiptNumber", number), New XElement("TxnDate", txnDate.ToString("yyyy-MM-dd")),
            New XElement("SalesReceiptType", "Sales"), New XElement("CustomerListID", customerListID), lines))
        Return number
    End Function

    ''' <summary>
    ''' Answers each request of a QBPOSXML message. A message that holds anything but requests does
    ''' not fit the point of sale's schema and is refused with an exception, as the real one does.
    ''' </summary>
    Public Function Process(ByVal request As String) As String
        Dim requests As XElement = XDocument.Parse(request).Root.Element("QBPOSXMLMsgsRq")
        Dim stray As XElement = requests.Elements().FirstOrDefault(Function(e) Not e.Name.LocalName.EndsWith("Rq"))
        If stray IsNot Nothing Then Throw New Xml.XmlException(stray.Name.LocalName & " is not a request; the message does not fit the schema.")
        Dim answers As New XElement("QBPOSXMLMsgsRs")
        ' The point of sale's schema lets a message choose, through its onError setting, whether
        ' to stop or go on after a failed request; that setting is not read here, and every
        ' request is answered in order whatever the earlier ones returned.
        For Each rq As XElement In requests.Elements().Where(Function(e) e.Name.LocalName.EndsWith("Rq"))
            answers.Add(Answer(rq))
        Next
        Return New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XElement("QBPOSXML", answers)).ToString()
    End Function

    Private Function Answer(ByVal rq As XElement) As XElement
        Dim rs As String = rq.Name.LocalName.Substring(0, rq.Name.LocalName.Length - 1) & "s"
        Select Case rq.Name.LocalName
            Case "CustomerQueryRq"
                Return Found(rs, Customers.Where(Function(c) IsMatch(c, rq, "ListID", "CustomerIDFilter", "FirstNameFilter", "LastNameFilter")))
            Case "CustomerAddRq"
                Dim added As New XElement("CustomerRet", rq.Element("CustomerAdd").Elements())
                Dim id As Long = NewListID()
                added.AddFirst(New XElement("ListID", id), New XElement("CustomerID", id))
                _data.Element("Customers").Add(added)
                Return Found(rs, {added})
            Case "CustomerModRq"
                Dim mod1 As XElement = rq.Element("CustomerMod")
                Dim target As XElement = If(mod1.Element("ListID") Is Nothing, Nothing, Customer(CLng(mod1.Element("ListID"))))
                If target Is Nothing Then Return Failed(rs, "The customer to change was not found.")
                For Each field As XElement In mod1.Elements().Where(Function(f) f.Name.LocalName <> "ListID")
                    target.SetElementValue(field.Name, Nothing)
                    target.Add(New XElement(field))
                Next
                Return Found(rs, {target})
            Case "DataExtDefQueryRq"
                Return Found(rs, _data.Element("DataExtDefs").Elements().Where(Function(d) CStr(d.Element("AssignToObject")) = CStr(rq.Element("AssignToObject"))))
            Case "DataExtModRq"
                Dim ext As XElement = rq.Element("DataExtMod")
                Dim target As XElement = Customer(CLng(ext.Element("ListObjRef").Element("ListID")))
                If target Is Nothing Then Return Failed(rs, "The customer of the custom field was not found.")
                Dim name As String = CStr(ext.Element("DataExtName"))
                target.Elements("DataExtRet").Where(Function(d) CStr(d.Element("DataExtName")) = name).Remove()
                Dim ret As New XElement("DataExtRet", New XElement("OwnerID", "0"), New XElement("DataExtName", name), New XElement("DataExtValue", CStr(ext.Element("DataExtValue"))))
                target.Add(ret)
                Return Found(rs, {ret})
            Case "SalesReceiptQueryRq"
                Return Found(rs, SalesReceipts.Where(Function(s) IsSaleMatch(s, rq)))
            Case "ItemInventoryQueryRq"
                Return Found(rs, Items.Where(Function(i) IsMatch(i, rq, "ListID", "Desc1Filter") AndAlso
                    (rq.Element("ItemNumberFilter") Is Nothing OrElse CStr(i.Element("ItemNumber")) = CStr(rq.Element("ItemNumberFilter").Element("ItemNumber")))))
            Case "ItemInventoryAddRq"
                Dim added As New XElement("ItemInventoryRet", New XElement("ListID", NewListID()), New XElement("ItemNumber", Items.Count + 101), rq.Element("ItemInventoryAdd").Elements())
                _data.Element("Items").Add(added)
                Return Found(rs, {added})
            Case "DepartmentQueryRq"
                Return Found(rs, _data.Element("Departments").Elements().Where(Function(d) IsMatch(d, rq, "ListID")))
            ' The point of sale answers many more request types than the ones listed above; here
            ' any other request gets statusCode 3000 with Error severity instead of a real answer.
            Case Else
                Return Failed(rs, "This request is not supported here.")
        End Select
    End Function

    ''' <summary>
    ''' True when the record passes each filter the request carries: an exact ListID, and name
    ''' filters (e.g. FirstNameFilter on FirstName) with Equal, StartsWith, Contains or EndsWith.
    ''' </summary>
    Private Shared Function IsMatch(ByVal record As XElement, ByVal rq As XElement, ParamArray filters As String()) As Boolean
        For Each filterName As String In filters
            Dim filter As XElement = rq.Element(filterName)
            If filter Is Nothing Then Continue For
            If filterName = "ListID" Then
                If CStr(record.Element("ListID")) <> filter.Value Then Return False
                Continue For
            End If
            Dim field As String = filterName.Replace("Filter", String.Empty)
            Dim value As String = If(CStr(record.Element(field)), String.Empty).ToLower
            Dim wanted As String = CStr(filter.Element(field)).ToLower
            Select Case CStr(filter.Element("MatchStringCriterion"))
                Case "StartsWith" : If Not value.StartsWith(wanted) Then Return False
                Case "Contains" : If Not value.Contains(wanted) Then Return False
                Case "EndsWith" : If Not value.EndsWith(wanted) Then Return False
                Case Else : If value <> wanted Then Return False
            End Select
        Next
        Return True
    End Function

    ''' <summary>
    ''' Only TxnID, CustomerListID and TxnDateRangeFilter are checked. Any other filter the point of
    ''' sale's sales receipt query accepts is ignored here, so it matches every sale. A TxnID in the
    ''' request decides the match alone and skips the other two filters.
    ''' </summary>
    Private Shared Function IsSaleMatch(ByVal sale As XElement, ByVal rq As XElement) As Boolean
        If rq.Element("TxnID") IsNot Nothing Then Return CStr(sale.Element("TxnID")) = CStr(rq.Element("TxnID"))
        If rq.Element("CustomerListID") IsNot Nothing AndAlso CStr(sale.Element("CustomerListID")) <> CStr(rq.Element("CustomerListID")) Then Return False
        Dim range As XElement = rq.Element("TxnDateRangeFilter")
        If range IsNot Nothing Then
            Dim day As Date = CDate(sale.Element("TxnDate"))
            If range.Element("FromTxnDate") IsNot Nothing AndAlso day < CDate(range.Element("FromTxnDate")) Then Return False
            If range.Element("ToTxnDate") IsNot Nothing AndAlso day > CDate(range.Element("ToTxnDate")) Then Return False
        End If
        Return True
    End Function

    Private Shared Function Found(ByVal rs As String, ByVal results As IEnumerable(Of XElement)) As XElement
        Dim list As List(Of XElement) = results.ToList()
        Dim reply As XElement = Status(rs, If(list.Count > 0, "0", "1"), If(list.Count > 0, "Info", "Warn"), If(list.Count > 0, "Status OK", "A query request did not find a matching object"))
        reply.SetAttributeValue("retCount", list.Count)
        reply.Add(list.Select(Function(r) New XElement(r)))
        Return reply
    End Function

    Private Shared Function Failed(ByVal rs As String, ByVal message As String) As XElement
        Return Status(rs, "3000", "Error", message)
    End Function

    Private Shared Function Status(ByVal rs As String, ByVal code As String, ByVal severity As String, ByVal message As String) As XElement
        Return New XElement(rs, New XAttribute("statusCode", code), New XAttribute("statusSeverity", severity), New XAttribute("statusMessage", message))
    End Function

End Class

Imports System.Xml

''' <summary>
''' A customer record, either new (ListID "0") or read from a QBPOS CustomerRet node.
''' </summary>
Public Class obj_Customer
    Public Property ListID As String = String.Empty
    Public Property CustomerID As String = String.Empty
    Public Property FirstName As String = String.Empty
    Public Property LastName As String = String.Empty
    Public Property FullName As String = String.Empty
    Public Property DisplayName As String = String.Empty
    Public Property CompanyName As String = String.Empty
    Public Property EMail As String = String.Empty
    Public Property Phone As String = String.Empty
    Public Property Notes As String = String.Empty
    Public Property BillingStreet As String = String.Empty
    Public Property BillingCity As String = String.Empty
    Public Property BillingState As String = String.Empty
    Public Property BillingPostal As String = String.Empty
    ''' <summary>
    ''' obj_CustomFields items, one per DataExtRet.
    ''' </summary>
    Public Property CustomFields As New Collection

    Public Sub New(ByVal inListID As String)
        ListID = inListID
    End Sub

    ''' <summary>
    ''' Reads a CustomerRet node; inEntityType names the record kind ("Customer").
    ''' </summary>
    Public Sub New(ByVal inXNode As XmlNode, ByVal inEntityType As String)
        ListID = Text(inXNode, "ListID")
        CustomerID = Text(inXNode, "CustomerID")
        FirstName = Text(inXNode, "FirstName")
        LastName = Text(inXNode, "LastName")
        FullName = Text(inXNode, "FullName")
        CompanyName = Text(inXNode, "CompanyName")
        EMail = Text(inXNode, "EMail")
        Phone = Text(inXNode, "Phone")
        Notes = Text(inXNode, "Notes")
        BillingStreet = Text(inXNode, "BillAddress/Street")
        BillingCity = Text(inXNode, "BillAddress/City")
        BillingState = Text(inXNode, "BillAddress/State")
        BillingPostal = Text(inXNode, "BillAddress/PostalCode")
        If FullName.Length = 0 Then FullName = (FirstName & " " & LastName).Trim
        DisplayName = If(FullName.Length > 0, FullName, CompanyName)
        For Each xExt As XmlNode In inXNode.SelectNodes("DataExtRet")
            CustomFields.Add(New obj_CustomFields(Text(xExt, "DataExtName"), Text(xExt, "DataExtValue")))
        Next
    End Sub

    Private Shared Function Text(ByVal inXNode As XmlNode, ByVal inPath As String) As String
        Dim xChild As XmlNode = inXNode.SelectSingleNode(inPath)
        If xChild Is Nothing Then Return String.Empty
        Return xChild.InnerText
    End Function
End Class

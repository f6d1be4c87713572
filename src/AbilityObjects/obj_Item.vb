Option Strict On
Option Explicit On

Imports System.Xml

''' <summary>
''' The core item object, possibly based off an AbilityManagement item
''' </summary>
''' <remarks>
''' </remarks>
Public Class obj_Item
    ''' <summary>
    ''' Every field gets its default in ResetSelf, which each constructor calls before copying
    ''' any input, so a field no constructor sets keeps that default.
    ''' </summary>
    Private _listid As String
    Private _itemnumber As Integer
    Private _name As String
    Private _description As String
    Private _qtyonhand As Integer
    Private _value As Decimal
    Private _price As Decimal
    Private _itemtype As ItemTypes
    Private _serialnumber As String
    Private _status As ItemStatus
    Private _location As String
    Private _created As DateTime
    Private _lastedited As DateTime
    Private _isnew As Boolean
    Private _deleted As Boolean

    ''' <summary>
    ''' Instantiates the item object with the basic core fields
    ''' </summary>
    ''' <param name="inItemListID">Ability listid</param>
    ''' <param name="inItemNumber">Ability itemnumber</param>
    ''' <param name="inName">Ability item name</param>
    ''' <param name="inDescription">Ability item description</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inItemListID As String, ByVal inItemNumber As Integer, ByVal inName As String, ByVal inDescription As String)
        ' Reset first so that quantity, prices, type, status, dates and flags hold their
        ' defaults, with IsNew True, since this overload sets only the four core fields.
        ResetSelf()

        _listid = inItemListID
        _itemnumber = inItemNumber
        _name = inName
        _description = inDescription
    End Sub

    ''' <summary>
    ''' Instantiates the item object based on the ability structure of an item
    ''' </summary>
    ''' <param name="inStructItem">Ability Item Structure</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inStructItem As st_Item)
        ResetSelf()

        ' An empty ListID skips the whole copy, leaving every field at its reset default,
        ' including IsNew = True and Deleted = False.
        If inStructItem.ListID.Length > 0 Then
            _listid = inStructItem.ListID
            _itemnumber = inStructItem.ItemNumber
            _name = inStructItem.Name
            _description = inStructItem.Description
            _qtyonhand = inStructItem.QtyOnHand
            _value = inStructItem.Value
            _price = inStructItem.Price
            _itemtype = inStructItem.ItemType
            _serialnumber = inStructItem.SerialNumber
            _status = inStructItem.Status
            _location = inStructItem.Location
            _created = inStructItem.Created
            _lastedited = inStructItem.LastEdited
            ' This is the only path that sets IsNew from input; IsNew has no setter, so
            ' elsewhere it stays True.
            _isnew = inStructItem.IsNew
            _deleted = inStructItem.Deleted
        End If
    End Sub

    ''' <summary>
    ''' Instantiates the item object using a node pulled off of an Ability HTTP webserver datasource XML
    ''' </summary>
    ''' <param name="inXNode">Ability xml node</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inXNode As XmlNode)
        ResetSelf()

        ' Only the four child names below are read, and others are ignored. A missing child
        ' leaves its reset default, and a repeated child overwrites the earlier one, so the
        ' last one wins.
        For Each xchild As XmlNode In inXNode.ChildNodes
            Select Case xchild.Name
                Case "ListID"
                    _listid = xchild.InnerText
                Case "ItemNumber"
                    ' CInt converts the text through Double and rounds to even, so "12.5"
                    ' gives 12 and "13.5" gives 14. Empty or non-numeric text throws
                    ' InvalidCastException.
                    _itemnumber = CInt(xchild.InnerText)
                Case "Desc1"
                    _name = xchild.InnerText
                Case "Desc2"
                    _description = xchild.InnerText
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Resets all properties for this object
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetSelf()
        ' String fields start empty, not Nothing, so the string setters' Equals call has an
        ' instance to run on.
        _listid = String.Empty
        _itemnumber = 0
        _name = String.Empty
        _description = String.Empty
        _qtyonhand = 0
        _value = 0
        _price = 0
        _itemtype = ItemTypes.Unknown
        _serialnumber = String.Empty
        _status = ItemStatus.Unknown
        _location = String.Empty
        ' MinValue marks a date never supplied; only the structure constructor sets real
        ' dates.
        _created = Date.MinValue
        _lastedited = Date.MinValue
        ' Items count as new until a structure with IsNew False is supplied.
        _isnew = True
        _deleted = False
    End Sub

    ''' <summary>
    ''' Edits the name and description of other assuming that itemnumber and listid do not change
    ''' </summary>
    ''' <param name="inItemNumber">Ability ItemNumber value</param>
    ''' <param name="inName">Ability Name value</param>
    ''' <param name="inDescription">Ability Description value</param>
    ''' <remarks></remarks>
    Public Sub UpdateCore(ByVal inItemNumber As Integer, ByVal inName As String, ByVal inDescription As String)
        ' ListID is left as is because it is the unique identity and has no setter.
        _itemnumber = inItemNumber
        _name = inName
        _description = inDescription
    End Sub

    ''' <summary>
    ''' Holds the Unique ListID created by Ability, also considered the Unique ID for items
    ''' </summary>
    ''' <value>Ability listid value</value>
    ''' <returns>Ability listid value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ListID() As String
        Get
            ' Read-only; only the constructors set this, and ResetSelf defaults it to an empty
            ' string.
            Return _listid
        End Get
    End Property

    ''' <summary>
    ''' Holds the ItemNumber, typically just the ListID, assigned to reference in mobile device as primary
    ''' </summary>
    ''' <value>Ability itemnumber value</value>
    ''' <returns>Ability itemnumber value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ItemNumber() As Integer
        Get
            Return _itemnumber
        End Get
    End Property

    ''' <summary>
    ''' Holds the name of the object
    ''' </summary>
    ''' <value>Ability Name value</value>
    ''' <returns>Ability Name value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Holds the Description of the object
    ''' </summary>
    ''' <value>Ability Description value</value>
    ''' <returns>Ability Description value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    ''' <summary>
    ''' Holds the number of units for this object existing
    ''' </summary>
    ''' <value>Ability QtyOnHand value</value>
    ''' <returns>Ability QtyOnHand value</returns>
    ''' <remarks></remarks>
    Public Property QtyOnHand() As Integer
        Get
            Return _qtyonhand
        End Get
        Set(ByVal value As Integer)
            ' The guard only skips storing an equal value; the result is the same as a plain
            ' assignment.
            If Not (_qtyonhand.Equals(value)) Then
                _qtyonhand = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Additionaly holds the line value of this object in relation to its QtyOnHand
    ''' </summary>
    ''' <value>Ability Value value</value>
    ''' <returns>Ability Value value</returns>
    ''' <remarks></remarks>
    Public Property Value() As Decimal
        Get
            Return _value
        End Get
        Set(ByVal absValue As Decimal)
            ' Decimal.Equals compares numeric value only, so setting 1.00 over a stored 1.0
            ' keeps the old scale of 1.0.
            If Not (_value.Equals(absValue)) Then
                _value = absValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the default price of an object. Price can vary based on order, usage, etc. 
    ''' </summary>
    ''' <value>Ability Price value</value>
    ''' <returns>Ability Price value</returns>
    ''' <remarks></remarks>
    Public Property Price() As Decimal
        Get
            Return _price
        End Get
        Set(ByVal absValue As Decimal)
            ' As with Value, an equal amount with different trailing zeros keeps the stored
            ' scale.
            If Not (_price.Equals(absValue)) Then
                _price = absValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the ENUM status for item type
    ''' </summary>
    ''' <value>Ability ItemType value</value>
    ''' <returns>Ability ItemType value</returns>
    ''' <remarks></remarks>
    Public Property ItemType() As ItemTypes
        Get
            Return _itemtype
        End Get
        Set(ByVal value As ItemTypes)
            If Not (_itemtype.Equals(value)) Then
                _itemtype = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the serial number of this object as assigned if it has a unique serial
    ''' </summary>
    ''' <value>Ability SerialNumber value</value>
    ''' <returns>Ability SerialNumber value</returns>
    ''' <remarks></remarks>
    Public Property SerialNumber() As String
        Get
            Return _serialnumber
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive, so "abc" is replaced by "ABC".
            If Not (_serialnumber.Equals(value)) Then
                _serialnumber = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the ENUM value for the item's availability status
    ''' </summary>
    ''' <value>Ability Status value</value>
    ''' <returns>Ability Status value</returns>
    ''' <remarks></remarks>
    Public Property Status() As ItemStatus
        Get
            Return _status
        End Get
        Set(ByVal value As ItemStatus)
            If Not (_status.Equals(value)) Then
                _status = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the literal location description of this item, assuming static location
    ''' </summary>
    ''' <value>Ability Location value</value>
    ''' <returns>Ability Location value</returns>
    ''' <remarks></remarks>
    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal value As String)
            ' Case-sensitive comparison, as with SerialNumber.
            If Not (_location.Equals(value)) Then
                _location = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the datetime value for creation of this object
    ''' </summary>
    ''' <value>Ability Created value</value>
    ''' <returns>Ability Created value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Created() As DateTime
        Get
            ' Date.MinValue unless the item came from a structure.
            Return _created
        End Get
    End Property

    ''' <summary>
    ''' Holds the datetime value a user last modified this object
    ''' </summary>
    ''' <value>Ability LastEdited value</value>
    ''' <returns>Ability LastEdited value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastEdited() As DateTime
        Get
            ' Date.MinValue unless the item came from a structure.
            Return _lastedited
        End Get
    End Property

    ''' <summary>
    ''' Flag value for additions to existing HTTP datasource, determined by listid not existing already
    ''' </summary>
    ''' <value>Ability IsNew value</value>
    ''' <returns>Ability IsNew value</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsNew() As Boolean
        Get
            ' Defaults to True; only the structure constructor can make it False.
            Return _isnew
        End Get
    End Property

    ''' <summary>
    ''' Flag value for deletion to existing HTTP datasource, determined by user input
    ''' </summary>
    ''' <value>Ability Deleted value</value>
    ''' <returns>Ability Deleted value</returns>
    ''' <remarks></remarks>
    Public Property Deleted() As Boolean
        Get
            Return _deleted
        End Get
        Set(ByVal value As Boolean)
            ' This flag is the only one settable after construction; IsNew is read-only.
            If Not (_deleted.Equals(value)) Then
                _deleted = value
            End If
        End Set
    End Property
End Class

''' <summary>
''' The structure form of an Ability item, copied field by field by obj_Item's structure constructor.
''' </summary>
Public Structure st_Item
    Public ListID As String
    Public ItemNumber As Integer
    Public Name As String
    Public Description As String
    Public QtyOnHand As Integer
    Public Value As Decimal
    Public Price As Decimal
    Public ItemType As ItemTypes
    Public SerialNumber As String
    Public Status As ItemStatus
    Public Location As String
    Public Created As DateTime
    Public LastEdited As DateTime
    Public IsNew As Boolean
    Public Deleted As Boolean
End Structure

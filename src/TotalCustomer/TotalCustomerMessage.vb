''' <summary>
''' Sent by the customer display. A field left without a value leaves the receipt worker's flag as
''' it is.
''' </summary>
Public Class TotalCustomerMessage
    Public Property SkipProcessing As Boolean?
    Public Property NewCustomerAddMembership As Boolean?
End Class

''' <summary>
''' Sent by the customer display when a dialog shown there is answered: the button pressed.
''' </summary>
Public Class DialogResult
    Public Property ButtonResult As Integer
End Class

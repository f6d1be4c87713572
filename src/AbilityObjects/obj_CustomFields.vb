''' <summary>
''' One custom field (a QBPOS DataExt) of a customer: its name and its value.
''' </summary>
Public Class obj_CustomFields
    Public Property FieldName As String
    Public Property FieldValue As String

    Public Sub New(ByVal inFieldName As String, ByVal inFieldValue As String)
        FieldName = inFieldName
        FieldValue = inFieldValue
    End Sub
End Class

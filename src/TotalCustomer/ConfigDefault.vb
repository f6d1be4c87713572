''' <summary>
''' One entry of the settings file: a setting with its default value, or (IsComment) a section
''' heading written as an XML comment.
''' </summary>
Public Class ConfigDefault
    Public ReadOnly Property ConfigName As String
    Public ReadOnly Property DefaultValue As String
    Public ReadOnly Property IsComment As Boolean

    Public Sub New(ByVal inConfigName As String, ByVal inDefaultValue As String, ByVal inIsComment As Boolean)
        ConfigName = inConfigName
        DefaultValue = inDefaultValue
        IsComment = inIsComment
    End Sub
End Class

''' <summary>
''' The settings file's entries in the order they are written.
''' </summary>
Public Class ConfigDefaultList
    Inherits List(Of ConfigDefault)
End Class

' Part of the example host (a stand-in for the point-of-sale program): the service it hands the
' add-on. Requests are answered from the store; documents the window changes are pushed to
' WhenDocumentChanged; the one user here has every right.
Imports System.Reactive.Subjects
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host

Public Class PosService
    Implements IPOSService

    Public ReadOnly Store As PosStore
    Private ReadOnly _changes As New Subject(Of IPOSEntity)

    Public Sub New(ByVal store As PosStore)
        Me.Store = store
    End Sub

    Public ReadOnly Property WhenDocumentChanged As IObservable(Of IPOSEntity) Implements IPOSService.WhenDocumentChanged
        Get
            Return _changes
        End Get
    End Property

    ''' <summary>Raises WhenDocumentChanged now and after each later change of the document.</summary>
    Public Sub Track(ByVal document As PosData)
        AddHandler document.Changed, Sub(sender, e) _changes.OnNext(CType(sender, IPOSEntity))
        _changes.OnNext(CType(document, IPOSEntity))
    End Sub

    Public Function ProcessQBPOSXMLRequest(request As String) As String Implements IPOSService.ProcessQBPOSXMLRequest
        SyncLock Store
            Return Store.Process(request)
        End SyncLock
    End Function

    Public Overridable Sub ShowMessage(message As String) Implements IPOSService.ShowMessage
        MessageBox.Show(message, "Point of Sale")
    End Sub

    Public Function HasRight(right As Right) As Boolean Implements IPOSService.HasRight
        Return True
    End Function
End Class

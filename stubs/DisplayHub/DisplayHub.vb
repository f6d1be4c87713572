' Stand-in for the customer-facing display program, which can't be had here. It hosts a SignalR
' hub, TotalCustomerHub, on the add-on's SignalRHubAddress (a localhost address) and sends the
' display's two messages to every connected add-on: "TotalCustomerMessage" (SkipProcessing,
' NewCustomerAddMembership) and "DialogResult" (ButtonResult).
Imports Microsoft.AspNet.SignalR
Imports Microsoft.Owin.Hosting
Imports Owin

Public Class TotalCustomerHub
    Inherits Hub
End Class

Public Class Startup
    Public Sub Configuration(ByVal app As IAppBuilder)
        app.MapSignalR()
    End Sub
End Class

Public Class DisplayServer
    Implements IDisposable
    Private ReadOnly _app As IDisposable

    Public Sub New(ByVal address As String)
        _app = WebApp.Start(Of Startup)(address)
    End Sub

    ''' <summary>A value left Nothing is not sent, so the add-on keeps its flag.</summary>
    Public Sub SendTotalCustomerMessage(ByVal skipProcessing As Boolean?, ByVal newCustomerAddMembership As Boolean?)
        Clients.All.TotalCustomerMessage(New With {.SkipProcessing = skipProcessing, .NewCustomerAddMembership = newCustomerAddMembership})
    End Sub

    Public Sub SendDialogResult(ByVal buttonResult As Integer)
        Clients.All.DialogResult(New With {.ButtonResult = buttonResult})
    End Sub

    Private ReadOnly Property Clients As Hubs.IHubConnectionContext(Of Object)
        Get
            Return GlobalHost.ConnectionManager.GetHubContext(Of TotalCustomerHub)().Clients
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _app.Dispose()
    End Sub
End Class

Module Program
    ''' <summary>
    ''' DisplayHub [address]: type "skip true", "skip false", "addmembership true",
    ''' "addmembership false" or "button N" to send that message; an empty line stops it.
    ''' </summary>
    Sub Main(ByVal args As String())
        Dim address As String = If(args.Length > 0, args(0), "http://localhost:22454/")
        Using server As New DisplayServer(address)
            Console.WriteLine("Customer display stand-in on {0}. skip true|false, addmembership true|false, button N; empty line stops.", address)
            Dim line As String = Console.ReadLine()
            While Not String.IsNullOrEmpty(line)
                Dim parts As String() = line.Trim.Split(" "c)
                Select Case parts(0).ToLower
                    Case "skip" : server.SendTotalCustomerMessage(CBool(parts(1)), Nothing)
                    Case "addmembership" : server.SendTotalCustomerMessage(Nothing, CBool(parts(1)))
                    Case "button" : server.SendDialogResult(CInt(parts(1)))
                    Case Else : Console.WriteLine("Unknown command.")
                End Select
                line = Console.ReadLine()
            End While
        End Using
    End Sub
End Module

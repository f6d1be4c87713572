Imports System.Net
Imports ExampleHost
Imports Xunit

''' <summary>
''' Checks that, with auto ZIP enabled, changing a customer's ZIP fills city and state from a local
''' lookup server that the default web proxy points at. An unknown code keeps the earlier city and
''' shows one message, and a short code is never looked up.
''' </summary>
Public Class ZipTests

    <Fact>
    Public Sub ZipChangeFillsCityAndStateThroughTheLookup()
        ResetSettings("EnableAutoZip", "True")
        Dim server As New ZipLookup.ZipServer(0, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "zips.txt"))
        server.Start()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' Web requests that use the default proxy now reach the local server; Finally puts the old
        ' proxy back.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & server.Port)
        Try
            Dim service As New QuietService
            HostBehindLicence(service)
            Threading.Thread.Sleep(5500) ' the customer edit worker ignores changes in its first 5 seconds
            Dim customer As New CustomerDocument(service.Store.Customer(3003))
            service.Track(customer)

            customer.SetFieldString("ZIP", "62704-1234")
            Assert.Equal("Springfield", customer.GetFieldString("Addr2"))
            Assert.Equal("IL", customer.GetFieldString("Addr3"))

            customer.SetFieldString("ZIP", "99999")
            ' The failed lookup leaves the earlier city in place and adds exactly one message.
            Assert.Equal("Springfield", customer.GetFieldString("Addr2"))
            Assert.Contains("This zipcode(99999) was not found", Assert.Single(service.Messages))

            Dim asked As Integer = server.Requests
            customer.SetFieldString("ZIP", "123")
            ' A three-digit ZIP sends no request and adds no message.
            Assert.Equal(asked, server.Requests)
            Assert.Single(service.Messages)
        Finally
            WebRequest.DefaultWebProxy = proxy
            server.Stop()
        End Try
    End Sub

End Class

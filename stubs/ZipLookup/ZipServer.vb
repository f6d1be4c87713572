' Stand-in for the outside ZIP lookup server, which can't be reached here. It listens on
' 127.0.0.1 (a plain TCP listener) and answers GET .../RestService/GetZipCodeInfo/{zip} from its
' table (zips.txt) with an XML body whose root holds City, State and Info. Requests reach it as a
' proxy: the add-on keeps its own URL, and the proxy setting (http_proxy, or
' WebRequest.DefaultWebProxy) points here.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml.Linq

Public Class ZipServer
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _table As New Dictionary(Of String, String())
    Private _requests As Integer

    Public Sub New(ByVal port As Integer, ByVal tablePath As String)
        For Each line As String In File.ReadAllLines(tablePath).Where(Function(l) l.Length > 0 AndAlso Not l.StartsWith("#"))
            Dim parts As String() = line.Split(","c)
            _table(parts(0)) = parts
        Next
        _listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        _listener.Start()
        _listener.BeginAcceptTcpClient(AddressOf Answer, Nothing)
    End Sub

    ''' <summary>The port listened on (a free one when 0 was given).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>How many requests were read.</summary>
    Public ReadOnly Property Requests As Integer
        Get
            Return _requests
        End Get
    End Property

    Public Sub [Stop]()
        _listener.Stop()
    End Sub

    ''' <summary>One request a connection: its request line names the URL, absolute when proxied.</summary>
    Private Sub Answer(ByVal result As IAsyncResult)
        Dim client As TcpClient
        Try
            client = _listener.EndAcceptTcpClient(result)
            _listener.BeginAcceptTcpClient(AddressOf Answer, Nothing)
        Catch ex As Exception
            Return ' stopped
        End Try
        Using stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim url As String = reader.ReadLine().Split(" "c)(1)
            While reader.ReadLine() <> String.Empty
            End While
            Dim content As Byte() = Encoding.UTF8.GetBytes(Lookup(url).ToString())
            Dim status As String = If(url.Contains("/RestService/GetZipCodeInfo/"), "200 OK", "404 Not Found")
            Dim head As Byte() = Encoding.ASCII.GetBytes(String.Format("HTTP/1.1 {0}{2}Content-Type: application/xml; charset=utf-8{2}Content-Length: {1}{2}Connection: close{2}{2}", status, content.Length, vbCrLf))
            Threading.Interlocked.Increment(_requests) ' counted before the client can read its answer
            stream.Write(head, 0, head.Length)
            stream.Write(content, 0, content.Length)
        End Using
        client.Close()
    End Sub

    Private Function Lookup(ByVal url As String) As XElement
        Dim zip As String = url.Split("/"c).Last()
        If Not url.Contains("/RestService/GetZipCodeInfo/") Then Return New XElement("ZipCodeInfo", New XElement("Info", "Unknown request."))
        If _table.ContainsKey(zip) Then
            Return New XElement("ZipCodeInfo", New XElement("City", _table(zip)(1)), New XElement("State", _table(zip)(2)), New XElement("Info", "Found"))
        End If
        Return New XElement("ZipCodeInfo", New XElement("City", ""), New XElement("State", ""), New XElement("Info", String.Format("ZIP code {0} is not in the table.", zip)))
    End Function
End Class

Module Program
    ''' <summary>ZipLookup [port]: serves until Enter is pressed (port 8089 by default).</summary>
    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        Dim server As New ZipServer(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "zips.txt"))
        server.Start()
        Console.WriteLine("ZIP lookup stand-in on http://127.0.0.1:{0}/ (use it as the HTTP proxy); Enter stops it.", port)
        Console.ReadLine()
        server.Stop()
    End Sub
End Module

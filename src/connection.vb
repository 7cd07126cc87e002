Imports System.Net
Imports System.Net.Sockets
Imports System.Text
''' <summary>
''' Sends the program's messages: one UDP datagram of UTF-16 text to port 8000, where
''' frmmain.recmessenge listens.
''' </summary>
Public Class connection
    Public Sub sendmessenge(ByVal text As String, ByVal hostname As String)
        Dim adrs() As IPAddress = Dns.GetHostAddresses(hostname)
        Dim ipv4 As IPAddress = Array.Find(adrs, Function(a) a.AddressFamily = AddressFamily.InterNetwork)
        ' A host with no IPv4 address throws here, like one that does not resolve.
        sendmessenge(text, New IPEndPoint(ipv4, 8000))
    End Sub

    Public Sub sendmessenge(ByVal text As String, ByVal endpoint As IPEndPoint)
        Dim client As New UdpClient
        Dim data() As Byte = Encoding.Unicode.GetBytes(text)
        client.Send(data, data.Length, endpoint)
        client.Close()
    End Sub

    Public Function getfilename(ByVal path As String) As String
        Return IO.Path.GetFileName(path)
    End Function
End Class

' Stand-in for the program's update server, which can't be had here. It listens on 127.0.0.1 (port
' 8080 unless another is given) and answers a request for /latestVersionAvailable.xml with the file
' of that name beside it, and any other request with 404. The program reaches it as its HTTP proxy.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module UpdateServer

    Public Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 0, CInt(args(0)), 8080))
        listener.Start()
        Serve(listener)
    End Sub

    Public Sub Serve(ByVal listener As TcpListener)
        Dim xmlFile As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "latestVersionAvailable.xml")
        While True
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                While reader.ReadLine() <> String.Empty
                End While
                Dim status As String = "404 Not Found"
                Dim body() As Byte = {}
                If requestLine IsNot Nothing AndAlso requestLine.Split(" "c)(1).EndsWith("/latestVersionAvailable.xml") Then
                    status = "200 OK"
                    body = File.ReadAllBytes(xmlFile)
                End If
                Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/xml" & vbCrLf _
                    & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        End While
    End Sub

End Module

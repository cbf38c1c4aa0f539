' STAND-IN for the program's update server, which is not on these machines. It serves the files of
' one folder over HTTP on 127.0.0.1; the program reaches it through the http_proxy setting of its
' start command, so a request for http://updates.example/app/VersDEF.txt gets the folder's
' VersDEF.txt. Use: mono UpdateServer.exe FOLDER [PORT], port 8931 when none is given.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module UpdateServer
    Sub Main(args As String())
        Dim cartella = args(0)
        Dim server As New TcpListener(IPAddress.Loopback, If(args.Length > 1, CInt(args(1)), 8931))
        server.Start()
        Console.WriteLine("update server stand-in: serving " & cartella & " on " & server.LocalEndpoint.ToString())
        Do
            Using client = server.AcceptTcpClient(), stream = client.GetStream()
                Try
                    Rispondi(stream, cartella)
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UriFormatException
                    Console.WriteLine("update server stand-in: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    ' Reads one request ("GET http://updates.example/app/VersDEF.txt HTTP/1.1" and its headers) and
    ' answers with the named file of the folder, or 404 when the folder has no such file.
    Private Sub Rispondi(stream As Stream, cartella As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim parti = reader.ReadLine().Split(" "c)
        Do While reader.ReadLine() <> ""
        Loop
        Dim nome = Path.GetFileName(New Uri(New Uri("http://localhost/"), parti(1)).AbsolutePath)
        Dim file = Path.Combine(cartella, nome)
        Dim trovato = parti(0) = "GET" AndAlso nome <> "" AndAlso IO.File.Exists(file)
        Dim corpo = If(trovato, IO.File.ReadAllBytes(file), Encoding.ASCII.GetBytes("not found"))
        Dim testa = Encoding.ASCII.GetBytes(If(trovato, "HTTP/1.1 200 OK", "HTTP/1.1 404 Not Found") & vbCrLf &
            "Content-Type: application/octet-stream" & vbCrLf & "Content-Length: " & corpo.Length & vbCrLf &
            "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(testa, 0, testa.Length)
        stream.Write(corpo, 0, corpo.Length)
        Console.WriteLine("update server stand-in: " & String.Join(" ", parti) & If(trovato, " 200", " 404"))
    End Sub
End Module

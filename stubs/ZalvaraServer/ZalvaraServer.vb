' STAND-IN: not the vendor's servers. A small HTTP server (port 80) that does the work the program
' asks of www.zalvara.example and www.vendor.example, from its own data folder:
'   signature\N.s3db  the Zalvara database signatures (SQLite, table Websites, no password)
'   releases\N.*      the program releases the vendor holds; only the number N counts
'   reports\N.txt     each report received, as this server wrote it
' Point both names at this machine in /etc/hosts. Each request is logged on the console.
Imports System.IO
Imports System.Net
Imports System.Text

Public Module ZalvaraServer

    Private DataFolder As String

    Sub Main(args As String())
        Start(If(args.Length > 0, args(0), "data"))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Serves the data folder until the returned listener is stopped.</summary>
    Public Function Start(folder As String, Optional prefix As String = "http://*:80/") As HttpListener
        DataFolder = Path.GetFullPath(folder)
        For Each part As String In {"signature", "releases", "reports"}
            Directory.CreateDirectory(Path.Combine(DataFolder, part))
        Next
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim serving As New Threading.Thread(Sub() Serve(listener)) With {.IsBackground = True}
        serving.Start()
        Return listener
    End Function

    Private Sub Serve(listener As HttpListener)
        Do While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim route As String = request.Url.AbsolutePath
        Console.WriteLine(request.HttpMethod & " " & request.Url.Host & route)
        Dim body As Byte() = Nothing

        If route = "/database/sitelocker/signature/versione.txt" Then
            body = Encoding.UTF8.GetBytes(Highest("signature").ToString())
        ElseIf route.StartsWith("/database/sitelocker/signature/") AndAlso route.EndsWith(".s3db") Then
            Dim signature As String = Path.Combine(DataFolder, "signature", Path.GetFileName(route))
            If File.Exists(signature) Then body = File.ReadAllBytes(signature)
        ElseIf route = "/database/sitelocker/versione.txt" Then
            body = Encoding.UTF8.GetBytes(Highest("releases").ToString())
        ElseIf route = "/other/user-info.php" Then
            ' The program splits this on "<" and reads the IP from the fifth piece, past "b>Your IP: ".
            Dim address As IPAddress = request.RemoteEndPoint.Address
            Dim host As String
            Try
                host = Dns.GetHostEntry(address).HostName
            Catch ex As Exception
                host = address.ToString()
            End Try
            body = Encoding.UTF8.GetBytes("<html><body><b>Hostname is " & host & "</b><b>Your IP: " & address.ToString() & "</b></body></html>")
        ElseIf route = "/gestione/submit.php" AndAlso request.HttpMethod = "POST" Then
            Dim fields As Specialized.NameValueCollection
            Using reader As New StreamReader(request.InputStream)
                fields = Web.HttpUtility.ParseQueryString(reader.ReadToEnd())
            End Using
            Dim reports As String = Path.Combine(DataFolder, "reports")
            File.WriteAllText(Path.Combine(reports, (Directory.GetFiles(reports).Length + 1) & ".txt"),
                              "email: " & fields("email") & vbLf & "subject: " & fields("subject") & vbLf & "message:" & vbLf & fields("message") & vbLf)
            body = Encoding.UTF8.GetBytes("OK")
        End If

        If body Is Nothing Then
            context.Response.StatusCode = 404
        Else
            context.Response.OutputStream.Write(body, 0, body.Length)
        End If
    End Sub

    ''' <summary>The highest number among the file names of a part of the data folder, 0 with none.</summary>
    Private Function Highest(part As String) As Integer
        Dim highestNumber As Integer = 0
        For Each file As String In Directory.GetFiles(Path.Combine(DataFolder, part))
            Dim number As Integer
            If Integer.TryParse(Path.GetFileNameWithoutExtension(file), number) Then highestNumber = Math.Max(highestNumber, number)
        Next
        Return highestNumber
    End Function

End Module

' STAND-IN for the program's online update server (www.castcrew-data.example), which can't be had here.
' A small HTTP server on 127.0.0.1 that serves the files of one folder (by default the "www" folder
' next to UpdateServer.exe, which holds sample update files: dvdprofiler/Data/_List.txt,
' dvdprofiler/CastCrew/_List.txt and the files they name).
' The program's URLs stay as they are in its code; the program reaches this server through a proxy
' setting (http_proxy=http://127.0.0.1:<port>/ for Mono, or <defaultProxy> in CCViewer.exe.config).
' A proxy request carries the absolute URL in its request line: its host is ignored and its path is
' mapped to a file below the folder, so http://www.castcrew-data.example/dvdprofiler/Data/_List.txt is
' <folder>/dvdprofiler/Data/_List.txt. Only GET is served; a missing file gives 404.
' (Mono's HttpListener answers a request for another host name with "400 Invalid host" unless it
' listens on all interfaces, so this server reads the request line itself from a loopback TcpListener.)
' Start: mono UpdateServer.exe [folder] [port]   (port 8642 by default, 0 = any free port; runs until
' Enter, or until killed when started without a console)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class clsUpdateServer
    Private mListener As TcpListener
    Private mRootFolder As String
    Private mPort As Integer

    Public Sub New(RootFolder As String, Port As Integer)
        mRootFolder = Path.GetFullPath(RootFolder)
        mPort = Port
    End Sub

    ''' <summary>The proxy address the program is pointed at, e.g. http://127.0.0.1:8642/.</summary>
    Public ReadOnly Property ProxyAddress As String
        Get
            Return "http://127.0.0.1:" & mPort & "/"
        End Get
    End Property

    Public Sub Start()
        mListener = New TcpListener(IPAddress.Loopback, mPort)
        mListener.Start()
        ' port 0: the system chose a free one
        mPort = CType(mListener.LocalEndpoint, IPEndPoint).Port
        Dim oThread As New Thread(AddressOf Serve)
        oThread.IsBackground = True
        oThread.Start()
    End Sub

    Public Sub [Stop]()
        mListener.Stop()
    End Sub

    Private Sub Serve()
        Dim oClient As TcpClient
        Do
            Try
                oClient = mListener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Do ' stopped
            End Try
            Answer(oClient)
        Loop
    End Sub

    ''' <summary>
    ''' Reads one request ("GET http://host/path HTTP/1.1" from a proxy client, or "GET /path HTTP/1.1")
    ''' and its headers, answers with the file or 404, and closes the connection.
    ''' </summary>
    Private Sub Answer(Client As TcpClient)
        Using Client
            Dim oStream As NetworkStream = Client.GetStream()
            Dim oReader As New StreamReader(oStream, Encoding.ASCII)
            Dim strRequest() As String = oReader.ReadLine().Split(" "c)
            Do While oReader.ReadLine() <> ""
            Loop

            ' relative to a dummy base, so that both forms give the path (dot segments resolved, query dropped)
            Dim oUrl As New Uri(New Uri("http://127.0.0.1/"), strRequest(1))
            Dim strFile As String = Path.Combine(mRootFolder, Uri.UnescapeDataString(oUrl.AbsolutePath).TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar))
            Dim bytBody() As Byte
            Dim strStatus As String

            If strRequest(0) = "GET" AndAlso File.Exists(strFile) Then
                strStatus = "200 OK"
                bytBody = File.ReadAllBytes(strFile)
            Else
                strStatus = "404 Not Found"
                bytBody = Encoding.ASCII.GetBytes("Not found: " & oUrl.AbsolutePath)
            End If
            Console.WriteLine(strStatus & " " & strRequest(1))

            Dim bytHead() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & strStatus & vbCrLf &
                "Content-Type: application/octet-stream" & vbCrLf &
                "Content-Length: " & bytBody.Length & vbCrLf &
                "Connection: close" & vbCrLf & vbCrLf)
            oStream.Write(bytHead, 0, bytHead.Length)
            oStream.Write(bytBody, 0, bytBody.Length)
        End Using
    End Sub
End Class

Module basUpdateServer
    Sub Main(args As String())
        Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")
        Dim intPort As Integer = 8642
        If args.Length > 0 Then strFolder = args(0)
        If args.Length > 1 Then intPort = Integer.Parse(args(1))

        Dim oServer As New clsUpdateServer(strFolder, intPort)
        oServer.Start()
        Console.WriteLine("Serving " & Path.GetFullPath(strFolder) & " on " & oServer.ProxyAddress)
        Console.WriteLine("Point the program at it: http_proxy=" & oServer.ProxyAddress)
        ' Without a console (started in the background) ReadLine returns at once: keep serving then.
        If Console.ReadLine() Is Nothing Then Thread.Sleep(Timeout.Infinite)
        oServer.Stop()
    End Sub
End Module

''' <summary>
''' Starts the stand-in sites (stubs/sites) for the upload tests and points the program's web
''' requests at it through the proxy setting. Lines holds what it printed, a line per upload.
''' </summary>
Public Class SitesFixture
    Implements IDisposable

    ''' <summary>
    ''' OutputDataReceived fires on a reader thread, so each Add is done under SyncLock on this
    ''' list.
    ''' </summary>
    Public ReadOnly Lines As New List(Of String)
    Private ReadOnly Sites As Process

    Public Sub New()
        Dim port = FreePort()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sites.exe")
        Dim folder = Path.Combine(Path.GetTempPath(), "upload-tests", "uploads")
        ' Sites.exe runs under mono with the port and the upload folder as its two arguments.
        ' Standard output is redirected so that each line it prints per upload lands in Lines.
        Sites = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {port} ""{folder}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler Sites.OutputDataReceived, Sub(sender, e)
                                                 If e.Data IsNot Nothing Then SyncLock Lines : Lines.Add(e.Data) : End SyncLock
                                             End Sub
        Sites.BeginOutputReadLine()
        ' The proxy is set only once a TCP connection to the port succeeds, so the first upload is
        ' not refused. PumpUntil gives up after 60 seconds.
        PumpUntil(Function() Listens(port))
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
    End Sub

    ''' <summary>
    ''' Binding port 0 lets the system pick an unused loopback port, which is read back and
    ''' released. Tests also use it to get a port where nothing listens.
    ''' </summary>
    Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>
    ''' A successful connection means Sites is accepting. A refused one throws SocketException and
    ''' yields False.
    ''' </summary>
    Private Shared Function Listens(ByVal port As Integer) As Boolean
        Try
            Using New Sockets.TcpClient("127.0.0.1", port)
            End Using
            Return True
        Catch ex As Sockets.SocketException
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sites loops forever on GetContext, so it has to be killed.
        Sites.Kill()
        Sites.Dispose()
    End Sub

End Class

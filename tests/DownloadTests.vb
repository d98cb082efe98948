Imports System.Net
Imports System.Net.Sockets
Imports System.Threading.Tasks

''' <summary>
''' Starts a one-shot local HTTP server that sends a body in two delayed halves, then checks that
''' both download helpers return every byte of a large and a small body.
''' </summary>
Public Class DownloadTests

    ''' <summary>Answers one request on a free local port with body, sent in two parts; returns its address.</summary>
    Private Shared Function Serve(body As Byte()) As String
        ' Binding to port 0 lets the system pick a free port; the probe is stopped at once so that
        ' HttpListener can claim that port for the URL.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim url As String = "http://localhost:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add(url)
        listener.Start()
        Task.Run(Sub()
                     Dim context = listener.GetContext()
                     Dim half As Integer = body.Length \ 2
                     ' With the length announced up front, the client knows the body is not
                     ' complete after the first half.
                     context.Response.ContentLength64 = body.Length
                     context.Response.OutputStream.Write(body, 0, half)
                     context.Response.OutputStream.Flush()
                     ' The pause after the first half is flushed makes the body arrive in two
                     ' parts, so a reader that stops after its first read comes back short and
                     ' fails the comparison.
                     Threading.Thread.Sleep(200)
                     context.Response.OutputStream.Write(body, half, body.Length - half)
                     context.Response.Close()
                     ' The listener serves exactly one request and then stops, so each Serve call
                     ' gives a fresh address.
                     listener.Stop()
                 End Sub)
        Return url
    End Function

    <Fact>
    Public Sub DownloadsTheWholeResponse()
        Dim large(149999) As Byte, small(49) As Byte
        ' Fixed seeds make the random bodies the same on every run.
        Call New Random(1).NextBytes(large)
        Call New Random(2).NextBytes(small)
        Assert.Equal(large, Timing.HexFileTools.DownloadBytes(Serve(large)))
        Assert.Equal(small, Timing.HexFileTools.FetchSmallResource(Serve(small)))
    End Sub

End Class

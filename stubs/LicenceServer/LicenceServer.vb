''' <summary>
''' Stand-in for the TalsaTo License Server: listens on 127.0.0.1 at the port given as its argument
''' and refuses every request, answering the status 11 (not licensed).
''' </summary>
Module LicenceServer

    Private Const NotLicensed As String = "11"

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As Byte() = Encoding.ASCII.GetBytes(NotLicensed)
            context.Response.OutputStream.Write(reply, 0, reply.Length)
            context.Response.Close()
        Loop
    End Sub

End Module

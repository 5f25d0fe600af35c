' Stand-in for the web servers that the program calls: starts the server at the ports given as
' arguments (else WEBSTANDIN_PORT, else 8899) and runs until stopped.
Public Module Program
    Public Sub Main(ByVal args As String())
        Dim ports As String() = If(args.Length > 0, args, New String() {If(Environment.GetEnvironmentVariable("WEBSTANDIN_PORT"), "8899")})
        For Each port As String In ports
            If Server.Start(CInt(port)) Then
                Console.WriteLine("Web stand-in listening on 127.0.0.1:" & port)
            Else
                Console.Error.WriteLine("Web stand-in: port " & port & " is taken")
            End If
        Next
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

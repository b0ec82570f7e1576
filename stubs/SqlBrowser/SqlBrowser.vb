' Stand-in for the SQL Server Browser service, which tells clients on UDP port 1434 which SQL Server
' instances a machine runs (SQL Server Resolution Protocol). Own code: it answers only on 127.0.0.1,
' for the stand-in server (PostgreSQL on localhost:5432, see stubs/msdb), and only the request the
' program sends, for all instances: CLNT_BCAST_EX (0x02). The answer is SVR_RESP (0x05), the data
' length as two bytes little-endian, then the instance text.
'
' Usage: SqlBrowser [--seconds N]
'   --seconds  stop after N seconds; without it, it runs until killed.
Module SqlBrowser
    Private Const BROWSER_PORT As Integer = 1434

    Function Main(ByVal args() As String) As Integer
        Dim strServerName As String = "localhost"
        Dim iSeconds As Integer = 0
        Dim udpBrowser As System.Net.Sockets.UdpClient

        If args.Length = 2 AndAlso args(0) = "--seconds" Then iSeconds = CInt(args(1))

        Try
            udpBrowser = New System.Net.Sockets.UdpClient(New System.Net.IPEndPoint(System.Net.IPAddress.Loopback, BROWSER_PORT))
        Catch ex As System.Net.Sockets.SocketException
            Console.Error.WriteLine("SqlBrowser: cannot listen on 127.0.0.1:" & BROWSER_PORT & ": " & ex.Message)
            Return 1
        End Try

        Dim abResponse() As Byte = BuildResponse("ServerName;" & strServerName & ";InstanceName;MSSQLSERVER;IsClustered;No;Version;8.00.2039;tcp;5432;;")
        Dim thListener As New System.Threading.Thread(Sub() Listen(udpBrowser, abResponse))
        thListener.IsBackground = True
        thListener.Start()
        Console.WriteLine("SqlBrowser: answering on 127.0.0.1:" & BROWSER_PORT & " for " & strServerName)

        System.Threading.Thread.Sleep(If(iSeconds > 0, iSeconds * 1000, System.Threading.Timeout.Infinite))
        udpBrowser.Close()
        Return 0
    End Function

    Private Function BuildResponse(ByVal strInstances As String) As Byte()
        Dim abData() As Byte = System.Text.Encoding.ASCII.GetBytes(strInstances)
        Dim abResponse(abData.Length + 2) As Byte

        abResponse(0) = &H5
        abResponse(1) = CByte(abData.Length And &HFF)
        abResponse(2) = CByte(abData.Length >> 8)
        abData.CopyTo(abResponse, 3)
        Return abResponse
    End Function

    Private Sub Listen(ByVal udpBrowser As System.Net.Sockets.UdpClient, ByVal abResponse() As Byte)
        Dim epClient As New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
        Dim abRequest() As Byte

        Do
            Try
                abRequest = udpBrowser.Receive(epClient)
                If abRequest.Length > 0 AndAlso abRequest(0) = &H2 Then
                    udpBrowser.Send(abResponse, abResponse.Length, epClient)
                End If
            Catch ex As System.Net.Sockets.SocketException
                ' A client that went away before its answer arrived; keep listening.
            End Try
        Loop
    End Sub
End Module

''' <summary>
''' Fetches one reply from a device over TCP. Process connects to the host in My.Settings on port
''' 23, reads a greeting, sends G, reads the reply and sends C if the reply is non-empty. It then
''' closes the connection and returns the reply. A failed connect closes FormDownLoad, shows a
''' message and returns an empty string. GetData and SendData use the stream that Process opens.
''' </summary>
Public Class Downloader

    Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8

    Dim ipOrHost As String = My.Settings.ipOrHost
    Dim port As Integer = 23

    Dim tcp As System.Net.Sockets.TcpClient
    Dim ns As System.Net.Sockets.NetworkStream

    Public Function Process() As String

        'TcpClientを作成し、サーバーと接続する
        Try
            tcp = New System.Net.Sockets.TcpClient()
            tcp.Connect(ipOrHost, port)
        Catch ex As System.Net.Sockets.SocketException
            FormDownLoad.Close()
            MsgBox("Smart Lapsに接続できません" & vbCrLf & "本体のWifiボタンを押した後、" & vbCrLf & _
            "PCをWifiに接続してからダウンロードしてください。", vbCritical)
            Return ""
        End Try
        Console.WriteLine("サーバー({0}:{1})と接続しました({2}:{3})。", _
            DirectCast(tcp.Client.RemoteEndPoint, System.Net.IPEndPoint).Address, _
            DirectCast(tcp.Client.RemoteEndPoint, System.Net.IPEndPoint).Port, _
            DirectCast(tcp.Client.LocalEndPoint, System.Net.IPEndPoint).Address, _
            DirectCast(tcp.Client.LocalEndPoint, System.Net.IPEndPoint).Port)

        'NetworkStreamを取得する
        ns = tcp.GetStream()
        ' read timeout 10sec
        ns.ReadTimeout = 10000
        ns.WriteTimeout = 10000

        'サーバーから送られたデータを受信する
        Dim resMsg1 As String = GetData()
        Console.WriteLine(resMsg1)

        ' データ転送指示
        SendData("G")
        Dim resMsg2 As String = GetData()
        Console.WriteLine(resMsg2)

        ' データ転送終了指示
        If resMsg2.Count > 0 Then
            SendData("C")
        End If

        ns.Close()
        tcp.Close()
        Console.WriteLine("切断しました。")

        ' Return
        Return resMsg2

    End Function

    ' sSmartLapsからのデータを待つ
    Private Function GetData()

        'サーバーから送られたデータを受信する
        Dim ms As New System.IO.MemoryStream()
        Dim resBytes As Byte() = New Byte(255) {}
        Dim resSize As Integer = 0
        ' Reads in 256-byte chunks while more data is available or the latest chunk does not end
        ' with a line feed. The 500 ms pause lets more data arrive before DataAvailable is
        ' checked. A zero-byte read means the peer closed.
        Do
            ' Receive data half
            resSize = ns.Read(resBytes, 0, resBytes.Length)
            ' Sockets not receive data check
            If resSize = 0 Then
                Console.WriteLine("サーバーが切断しました。")
                Exit Do
            End If

            ' tekitouni
            ms.Write(resBytes, 0, resSize)
            Threading.Thread.Sleep(500)
        Loop While ns.DataAvailable OrElse resBytes(resSize - 1) <> 10

        '受信したデータを文字列に変換
        Dim resMsg As String = enc.GetString(ms.GetBuffer(), 0, CInt(ms.Length))
        ms.Close()

        ' Only ms.Length bytes were decoded, since GetBuffer can return an array longer than the
        ' data written.
        Return resMsg

    End Function

    ' SmartLapsにデータを送る
    Public Sub SendData(ByVal pSendStr As String)

        'サーバーにデータを送信する
        'データを文字列から変換する
        Dim sendMsg As String = pSendStr & vbCr
        ' SendData("G") sends G followed by CR and LF. The console line shows it with only the CR.
        Dim sendBytes As Byte() = enc.GetBytes(sendMsg & vbLf)

        '送信する
        ns.Write(sendBytes, 0, sendBytes.Length)
        Console.WriteLine(sendMsg)
        Threading.Thread.Sleep(500)

    End Sub

End Class

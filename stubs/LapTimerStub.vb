' Stand-in for the lap timer, the device that Downloader.Process downloads from over Wi-Fi. It is
' not the device: it serves a records file over the same TCP exchange, on 127.0.0.1 port 23.
' Usage: mono LapTimerStub.exe records.txt
Module LapTimerStub

    Sub Main(ByVal args() As String)

        Dim records As Byte() = System.IO.File.ReadAllBytes(args(0))
        Dim greeting As Byte() = System.Text.Encoding.ASCII.GetBytes("LAPTIMER" & vbCrLf)
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 23)
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:23")

        ' One connection after another: greeting, then G sends the file unchanged and C closes.
        Do
            Using client As System.Net.Sockets.TcpClient = listener.AcceptTcpClient()
                Try
                    Dim ns As System.Net.Sockets.NetworkStream = client.GetStream()
                    ns.Write(greeting, 0, greeting.Length)
                    Dim reader As New System.IO.StreamReader(ns, System.Text.Encoding.ASCII)
                    Dim command As String = reader.ReadLine()
                    Do While command IsNot Nothing AndAlso command <> "C"
                        If command = "G" Then
                            ns.Write(records, 0, records.Length)
                        End If
                        command = reader.ReadLine()
                    Loop
                Catch ex As System.IO.IOException
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop

    End Sub

End Module

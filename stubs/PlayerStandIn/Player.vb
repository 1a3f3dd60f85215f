' Stand-in for the network RSS player, a device that this machine lacks. It answers what
' NetworkThread.vb sends, on the same ports and bytes, and prints each thing that it does.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Player
    ' The settings document of the last write that was taken
    Public Settings As String
    Private InSetMode As Boolean
    Private Query As UdpClient
    Private SetModePort As UdpClient
    Private Listener As TcpListener

    Public Shared Sub Main()
        Call New Player().Start()
        Console.WriteLine("Player stand-in: running until stopped")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start()
        ' Bound to any address, so that broadcasts reach it
        Query = New UdpClient(New IPEndPoint(IPAddress.Any, 30718))
        SetModePort = New UdpClient(New IPEndPoint(IPAddress.Loopback, 30704))
        Listener = New TcpListener(IPAddress.Loopback, 10001)
        Listener.Start()
        Run(AddressOf AnswerQueries)
        Run(AddressOf TakeSetMode)
        Run(AddressOf AcceptConnections)
    End Sub

    Public Sub [Stop]()
        Query.Close()
        SetModePort.Close()
        Listener.Stop()
    End Sub

    Private Shared Sub Run(ByVal routine As ThreadStart)
        Dim th As New Thread(routine)
        th.IsBackground = True
        th.Start()
    End Sub

    Private Shared Sub Print(ByVal text As String)
        Console.WriteLine("Player stand-in: " & text)
    End Sub

    Private Sub AnswerQueries()
        Dim sender As IPEndPoint = Nothing
        Try
            Do
                Dim bytes As Byte() = Query.Receive(sender)
                If bytes.SequenceEqual(New Byte() {0, 0, 0, &HF4}) Then
                    Print("query from " & sender.ToString() & ", answered")
                    Query.Send(New Byte() {0, 0, 0, &HF5}, 4, sender)
                ElseIf bytes.SequenceEqual(New Byte() {0, 0, 0, 3, &H58, &H35}) OrElse bytes.SequenceEqual(New Byte() {0, 0, 0, 3, &H58, &H39}) Then
                    Print("reboot packet, out of set mode")
                    InSetMode = False
                End If
            Loop
        Catch ex As Exception
            ' closed by Stop
        End Try
    End Sub

    Private Sub TakeSetMode()
        Dim sender As IPEndPoint = Nothing
        Try
            Do
                Dim bytes As Byte() = SetModePort.Receive(sender)
                If bytes.SequenceEqual(New Byte() {&H1B, 1, 0, 0, 0, 0, 0, 0, 0}) OrElse bytes.SequenceEqual(New Byte() {&H1B, 1, 0, 0, 0, 1, 0, 0, 0}) Then
                    Print("set-mode packet, in set mode")
                    InSetMode = True
                End If
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AcceptConnections()
        Try
            Do
                Dim client As TcpClient = Listener.AcceptTcpClient()
                Run(Sub() Answer(client))
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim data As New List(Of Byte)
        Dim buffer(4095) As Byte
        Try
            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                If count = 0 Then Exit Do
                data.AddRange(buffer.Take(count))
                ' Out of set mode it answers nothing
                If Not InSetMode Then Continue Do
                Dim text As String = Encoding.UTF8.GetString(data.ToArray())
                Dim reply As String = "R+OK"
                If text = "R+SE" Then
                    Print("in set mode, R+SE answered R+OK")
                Else
                    Dim doc As New Xml.XmlDocument
                    Try
                        doc.LoadXml(text)
                    Catch ex As Xml.XmlException
                        ' not a whole document yet
                        Continue Do
                    End Try
                    If doc.DocumentElement.Name = "RSSSetUpper" Then
                        Settings = text
                        Print("settings written:" & vbLf & text)
                    Else
                        reply = "R+NG"
                        Print("refused a document with the root " & doc.DocumentElement.Name)
                    End If
                End If
                stream.Write(Encoding.ASCII.GetBytes(reply), 0, 4)
                data.Clear()
            Loop
        Catch ex As IOException
            ' the program closed the connection
        End Try
        client.Close()
    End Sub
End Class

' Runs device discovery and registration on one background worker, and shared fields are its only
' channel to the GUI. The GUI sets BroadcastAddress, or TargetAddress and RegisterBytes, then
' calls a Start method and polls Status and ThreadRunning. It may set CancelRequested at any time,
' and it sets ContinueRequested to let a registration go on after a failed write. Search
' broadcasts a UDP probe in three rounds and collects the distinct sender addresses of matching
' replies into SearchResult. Registration sends a UDP mode command, checks the mode over TCP,
' writes RegisterBytes over TCP and sends a UDP reboot, retrying each stage with fixed delays.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Collections.Specialized
Imports System.Text

Public Class NetworkThread
    ''' <summary>
    ''' Holds the last stage the worker reached. A cancelled run leaves it at that stage, so only
    ''' ThreadRunning shows that the worker stopped.
    ''' </summary>
    Public Shared ReadOnly Property Status As NetworkThreadStatusEnum
        Get
            Return _Status
        End Get
    End Property

    ''' <summary>
    ''' This is True from the moment a Start method accepts a request until the worker returns by
    ''' any path, cancellation included.
    ''' </summary>
    Public Shared ReadOnly Property ThreadRunning As Boolean
        Get
            Return _ThreadRunning
        End Get
    End Property

    Private Shared _Status As NetworkThreadStatusEnum = NetworkThreadStatusEnum.Ready
    Private Shared _ThreadRunning As Boolean = False

    ''' <summary>
    ''' The worker checks this only between blocking steps, so a cancel takes effect after the
    ''' current receive, sleep or TCP exchange ends. During the last search round that can take up
    ''' to 3 s.
    ''' </summary>
    Public Shared CancelRequested As Boolean = False
    ''' <summary>
    ''' The worker clears this after a failed write and then spins until the GUI sets it True again
    ''' or cancels.
    ''' </summary>
    Public Shared ContinueRequested As Boolean = True

    ''' <summary>
    ''' Holds each responding address once, in the order of its first reply.
    ''' </summary>
    Public Shared SearchResult As New StringCollection

    ''' <summary>
    ''' Only the worker thread reads these. BroadcastAddress must be set before StartSearchThread,
    ''' and TargetAddress before StartRegisterThread.
    ''' </summary>
    Public Shared BroadcastAddress As String
    Public Shared TargetAddress As String

    Public Shared RegisterBytes As Byte()

    ' GUI functions

    Public Shared Sub StartSearchThread()
        ' Only one worker runs at a time, and a start request made while one is running is dropped
        ' rather than queued.
        If _ThreadRunning Then Return
        ' The flags are reset first so that a cancel or pause left over from an earlier run cannot
        ' stop the new one.
        _Status = NetworkThreadStatusEnum.Ready
        _ThreadRunning = True
        CancelRequested = False
        ContinueRequested = True
        Dim th As New Thread(AddressOf SearchRoutine)
        ' As a background thread, a pending search or registration does not keep the process alive
        ' on exit.
        th.IsBackground = True
        th.Start()
    End Sub

    Public Shared Sub StartRegisterThread()
        If _ThreadRunning Then Return
        _Status = NetworkThreadStatusEnum.Ready
        _ThreadRunning = True
        CancelRequested = False
        ContinueRequested = True
        Dim th As New Thread(AddressOf RegisterRoutine)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The GUI calls this after reading a final state. It does not affect a running worker.
    ''' </summary>
    Public Shared Sub ResetReady()
        _Status = NetworkThreadStatusEnum.Ready
    End Sub

    ''' <summary>
    ''' Each round broadcasts the probe and collects replies until a Receive times out and throws,
    ''' which ends that round. Rounds one and two wait 1 s for each next reply and round three waits
    ''' 3 s, so a quiet network takes about 5 s. The duplicate check keeps one entry per address
    ''' across all three rounds.
    ''' </summary>
    Private Shared Sub SearchRoutine()
        _Status = NetworkThreadStatusEnum.Search1
        SearchResult.Clear()
        Dim UDP As UdpClient = Nothing
        Try
            UDP = New UdpClient
            UDP.EnableBroadcast = True
            Dim SendBytes As Byte() = {0, 0, 0, &HF4}
            UDP.Send(SendBytes, 4, BroadcastAddress, 30718)
            UDP.Client.ReceiveTimeout = 1000
            Dim ReceivedBytes As Byte()
            Dim EndPoint As System.Net.IPEndPoint = Nothing
            Do While (True)
                If CancelRequested Then
                    UDP.Close()
                    _ThreadRunning = False
                    Return
                End If
                Try
                    ReceivedBytes = UDP.Receive(EndPoint)
                    ' Only replies that start with 0, 0, 0, F5 count, and other replies are
                    ' skipped without ending the round. A reply shorter than four bytes throws,
                    ' which the catch below treats the same as a timeout.
                    If (ReceivedBytes(0) = 0 AndAlso ReceivedBytes(1) = 0 AndAlso ReceivedBytes(2) = 0 AndAlso ReceivedBytes(3) = &HF5) Then
                        Dim N As String = EndPoint.Address.ToString
                        For Each S As String In SearchResult
                            If N = S Then
                                N = ""
                                Exit For
                            End If
                        Next
                        If N <> "" Then
                            SearchResult.Add(N)
                        End If
                    End If
                Catch ex1 As Exception
                    ' A timeout or any other receive error ends only this round, not the whole
                    ' search.
                    Exit Do
                End Try
            Loop

            _Status = NetworkThreadStatusEnum.Search2
            UDP.Send(SendBytes, 4, BroadcastAddress, 30718)
            UDP.Client.ReceiveTimeout = 1000
            Do While (True)
                If CancelRequested Then
                    UDP.Close()
                    _ThreadRunning = False
                    Return
                End If
                Try
                    ReceivedBytes = UDP.Receive(EndPoint)
                    If (ReceivedBytes(0) = 0 AndAlso ReceivedBytes(1) = 0 AndAlso ReceivedBytes(2) = 0 AndAlso ReceivedBytes(3) = &HF5) Then
                        Dim N As String = EndPoint.Address.ToString
                        For Each S As String In SearchResult
                            If N = S Then
                                N = ""
                                Exit For
                            End If
                        Next
                        If N <> "" Then
                            SearchResult.Add(N)
                        End If
                    End If
                Catch ex1 As Exception
                    Exit Do
                End Try
            Loop

            _Status = NetworkThreadStatusEnum.Search3
            UDP.Send(SendBytes, 4, BroadcastAddress, 30718)
            UDP.Client.ReceiveTimeout = 3000
            Do While (True)
                If CancelRequested Then
                    UDP.Close()
                    _ThreadRunning = False
                    Return
                End If
                Try
                    ReceivedBytes = UDP.Receive(EndPoint)
                    If (ReceivedBytes(0) = 0 AndAlso ReceivedBytes(1) = 0 AndAlso ReceivedBytes(2) = 0 AndAlso ReceivedBytes(3) = &HF5) Then
                        Dim N As String = EndPoint.Address.ToString
                        For Each S As String In SearchResult
                            If N = S Then
                                N = ""
                                Exit For
                            End If
                        Next
                        If N <> "" Then
                            SearchResult.Add(N)
                        End If
                    End If
                Catch ex1 As Exception
                    Exit Do
                End Try
            Loop

            UDP.Close()

            ' This check sees a cancel only if it came after the last loop check, and in that case
            ' Status stays at Search3.
            If CancelRequested Then
                _ThreadRunning = False
                Return
            End If
            _Status = NetworkThreadStatusEnum.SearchFinished
        Catch ex As Exception
            If UDP IsNot Nothing Then UDP.Close()
            _Status = NetworkThreadStatusEnum.SearchFailed
        End Try
        _ThreadRunning = False
    End Sub

    ''' <summary>
    ''' The stages run in a fixed order. The write waits until the target confirms the mode, and the
    ''' reboot counts as done once the target stops confirming it. A cancel returns without changing
    ''' Status.
    ''' </summary>
    Private Shared Sub RegisterRoutine()
        _Status = NetworkThreadStatusEnum.RegisterSetModeIn
        ' set mode in
        Dim Ret As Boolean, Attempt As Integer = 0
        Do While Attempt <= 2

            If CancelRequested Then
                _ThreadRunning = False
                Return
            End If
            _SetModeIn()
            Thread.Sleep(3600)
            ' At most three attempts (Attempt 0, 1, 2). Each one costs about 1.4 s of sends, a 3.6 s
            ' wait and up to 3 s for the reply, so roughly 8 s per attempt before the final retry.
            If _IsInSetMode(3000) Then Ret = True : Exit Do
            Attempt += 1
        Loop
        ' retry after a while if failed
        If Not Ret Then
            If CancelRequested Then
                _ThreadRunning = False
                Return
            End If
            Thread.Sleep(5000)
            If _IsInSetMode(3000) Then Ret = True
        End If

        If CancelRequested Then
            _ThreadRunning = False
            Return
        End If
        If Not Ret Then
            _Status = NetworkThreadStatusEnum.RegisterSetModeInFailed
            _ThreadRunning = False
            Return
        End If

        ' write
        _Status = NetworkThreadStatusEnum.RegisterWrite
        Thread.Sleep(2000)
        ' A failed write does not abort the run. Status becomes RegisterWriteFailed and the worker
        ' waits, and once the GUI sets ContinueRequested it goes on to the reboot anyway.
        If Not _Write() Then
            ' write failed
            ContinueRequested = False
            _Status = NetworkThreadStatusEnum.RegisterWriteFailed
            Do Until ContinueRequested
                If CancelRequested Then
                    _ThreadRunning = False
                    Return
                End If
            Loop
        End If
        Thread.Sleep(2000)
        ' reboot
        _Status = NetworkThreadStatusEnum.RegisterReboot
        Ret = False
        Attempt = 0
        Do While Attempt <= 2
            If CancelRequested Then
                _ThreadRunning = False
                Return
            End If
            _Reboot()
            Thread.Sleep(3500)
            ' This inverts the first stage's test: a mode check that gets no R+OK within 1 s
            ' counts as a finished reboot, and so does an unreachable target. Each attempt takes
            ' about 3.5 s plus up to 2 s.
            If Not _IsInSetMode(1000) Then Ret = True : Exit Do
            Thread.Sleep(1000)
            Attempt += 1
        Loop
        ' retry after a while if failed
        If Not Ret Then
            If CancelRequested Then
                _ThreadRunning = False
                Return
            End If
            Thread.Sleep(5000)
            ' The last check waits 3 s for a reply instead of 1 s.
            If Not _IsInSetMode(3000) Then Ret = True
        End If

        If CancelRequested Then
            _ThreadRunning = False
            Return
        End If
        If Ret Then
            _Status = NetworkThreadStatusEnum.RegisterFinished
        Else
            _Status = NetworkThreadStatusEnum.RegisterRebootFailed
        End If
        _ThreadRunning = False
    End Sub

    ''' <summary>
    ''' Sends two nine-byte datagrams in turn, three pairs in all, to port 30704 with 200 to 400 ms
    ''' gaps, about 1.4 s in total. Nothing is read back, so only _IsInSetMode judges whether it
    ''' worked.
    ''' </summary>
    Private Shared Sub _SetModeIn()
        Try
            Dim UDP As New UdpClient
            Dim Bytes1 As Byte() = {&H1B, 1, 0, 0, 0, 0, 0, 0, &H0}
            Dim Bytes2 As Byte() = {&H1B, 1, 0, 0, 0, 1, 0, 0, &H0}
            UDP.Send(Bytes1, 9, TargetAddress, 30704)
            Thread.Sleep(200)
            UDP.Send(Bytes2, 9, TargetAddress, 30704)
            Thread.Sleep(200)
            UDP.Send(Bytes1, 9, TargetAddress, 30704)
            Thread.Sleep(200)
            UDP.Send(Bytes2, 9, TargetAddress, 30704)
            Thread.Sleep(400)
            UDP.Send(Bytes1, 9, TargetAddress, 30704)
            Thread.Sleep(400)
            UDP.Send(Bytes2, 9, TargetAddress, 30704)
            UDP.Close()
        Catch ex As Exception
            ' should not happen
        End Try
    End Sub

    ''' <summary>
    ''' Opens a TCP connection to port 10001, sends R+SE and returns True only if R+OK comes back
    ''' within the timeout. A failed connection, a timeout or a short reply all return False.
    ''' </summary>
    Private Shared Function _IsInSetMode(Optional ByVal timeout As Integer = 3000)
        Try
            Dim Bytes As Byte(), TotalRead As Integer
            Dim S As New TcpClient(TargetAddress, 10001)
            S.ReceiveTimeout = timeout
            Dim MS As NetworkStream = S.GetStream
            Try
                Bytes = Encoding.ASCII.GetBytes("R+SE")
                MS.Write(Bytes, 0, 4)
                MS.Flush()
                Thread.Sleep(100)
                ' The buffer starts zeroed. If the connection closes after two bytes, the last two
                ' stay 0 and the text cannot equal R+OK.
                Bytes = New Byte(3) {}
                TotalRead = 0
                ' The reply may arrive in pieces, so reading goes on until all four bytes are in
                ' or the player closes the connection.
                Do Until TotalRead >= 4
                    Dim BytesRead As Integer = MS.Read(Bytes, TotalRead, 4 - TotalRead)
                    If BytesRead = 0 Then Exit Do
                    TotalRead += BytesRead
                Loop
            Finally
                MS.Close()
                S.Close()
            End Try
            If Encoding.ASCII.GetString(Bytes) = "R+OK" Then
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Works the same way as _IsInSetMode, but sends all of RegisterBytes and waits up to 30 s for
    ''' R+OK. If RegisterBytes is Nothing, the Write throws and the function returns False.
    ''' </summary>
    Private Shared Function _Write()
        Try
            Dim Bytes As Byte(), TotalRead As Integer
            Dim S As New TcpClient(TargetAddress, 10001)
            S.ReceiveTimeout = 30000
            Dim MS As NetworkStream = S.GetStream
            Try
                MS.Write(RegisterBytes, 0, RegisterBytes.Length)
                MS.Flush()
                Thread.Sleep(100)
                Bytes = New Byte(3) {}
                TotalRead = 0
                Do Until TotalRead >= 4
                    Dim BytesRead As Integer = MS.Read(Bytes, TotalRead, 4 - TotalRead)
                    If BytesRead = 0 Then Exit Do
                    TotalRead += BytesRead
                Loop
            Finally
                MS.Close()
                S.Close()
            End Try
            If Encoding.ASCII.GetString(Bytes) = "R+OK" Then
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends two six-byte datagrams 500 ms apart to port 30718, the same port the search uses.
    ''' Errors are swallowed, so the caller judges the result only by the later mode checks.
    ''' </summary>
    Private Shared Sub _Reboot()
        Try
            Dim UDP As New UdpClient
            Dim Bytes1 As Byte() = {&H0, &H0, &H0, &H3, &H58, &H35}
            Dim Bytes2 As Byte() = {&H0, &H0, &H0, &H3, &H58, &H39}
            UDP.Send(Bytes1, 6, TargetAddress, 30718)
            Thread.Sleep(500)
            UDP.Send(Bytes2, 6, TargetAddress, 30718)
            UDP.Close()
        Catch ex As Exception
            ' should not happen
        End Try
    End Sub
End Class

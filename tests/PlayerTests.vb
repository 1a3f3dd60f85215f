Imports System.Threading
Imports PlayerStandIn

' NetworkThread's state is Shared, so its jobs are tested in this one class, with the player
' stand-in running in this process. Everything stays on loopback.
Public Class PlayerTests
    Implements IDisposable

    Private ReadOnly StandIn As New Player()

    Public Sub New()
        StandIn.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StandIn.Stop()
    End Sub

    ' Waits until the routine ends, or until it waits for an answer to a failed write
    Private Shared Function WaitForEnd() As NetworkThreadStatusEnum
        ' Polls every 100 ms. The 60-second deadline stops a stuck routine from hanging the test.
        ' The Status is returned however the loop ends, so the assert sees the stuck state.
        Dim deadline As Date = Now.AddSeconds(60)
        Do While NetworkThread.ThreadRunning AndAlso NetworkThread.ContinueRequested AndAlso Now < deadline
            Thread.Sleep(100)
        Loop
        Return NetworkThread.Status
    End Function

    ''' <summary>
    ''' Skips Form1's checks and confirmations, but sets target and bytes before starting, as
    ''' ButtonRegister_Click does.
    ''' </summary>
    Private Shared Sub Register(ByVal target As String, ByVal xml As String)
        NetworkThread.TargetAddress = target
        NetworkThread.RegisterBytes = Text.Encoding.UTF8.GetBytes(xml)
        NetworkThread.StartRegisterThread()
    End Sub

    <Fact>
    Public Sub SearchOnLoFindsTheStandInOnce()
        Dim form As New Form1()
        form.Show()
        form.ComboBoxAdapter.SelectedItem = "lo"
        form.ButtonSearch.PerformClick()
        Assert.Equal(NetworkThreadStatusEnum.SearchFinished, WaitForEnd())
        Assert.Equal({"127.0.0.1"}, NetworkThread.SearchResult.Cast(Of String)())
        form.Close()
    End Sub

    <Fact>
    Public Sub RegisterWritesTheSettingsIntoThePlayer()
        ' Serializing the parsed defaults gives the exact text that the player must store
        ' unchanged.
        Dim xml As String = ConfTableParser.FromXMLString("<RSSSetUpper />").ToXMLString()
        Register("127.0.0.1", xml)
        Assert.Equal(NetworkThreadStatusEnum.RegisterFinished, WaitForEnd())
        Assert.Equal(xml, StandIn.Settings)
    End Sub

    <Fact>
    Public Sub RefusedWriteGoesOnToTheRebootWhenContinued()
        Register("127.0.0.1", "<Other />")
        Assert.Equal(NetworkThreadStatusEnum.RegisterWriteFailed, WaitForEnd())
        NetworkThread.ContinueRequested = True
        Assert.Equal(NetworkThreadStatusEnum.RegisterFinished, WaitForEnd())
        Assert.Null(StandIn.Settings)
    End Sub

    <Fact>
    Public Sub ShortReplyAndCloseFailsTheStepInsteadOfHanging()
        ' A player that answers the first R+SE, then sends two bytes and closes
        StandIn.Stop()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 10001)
        listener.Start()
        Dim answered As Boolean = False
        Dim th As New Thread(
            Sub()
                Try
                    Do
                        Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                            Dim buffer(4095) As Byte
                            client.GetStream().Read(buffer, 0, buffer.Length)
                            ' The first connection gets the full R+OK. Every later one gets only
                            ' "R+" and is closed by Using, so a read that expects four bytes meets
                            ' end of stream.
                            client.GetStream().Write(Text.Encoding.ASCII.GetBytes(If(answered, "R+", "R+OK")), 0, If(answered, 2, 4))
                            answered = True
                        End Using
                    Loop
                Catch ex As Exception
                End Try
            End Sub)
        th.IsBackground = True
        th.Start()
        Register("127.0.0.1", "<RSSSetUpper />")
        Assert.Equal(NetworkThreadStatusEnum.RegisterWriteFailed, WaitForEnd())
        NetworkThread.ContinueRequested = True
        ' The reboot counts as done once the set-mode query no longer gets R+OK
        Assert.Equal(NetworkThreadStatusEnum.RegisterFinished, WaitForEnd())
        listener.Stop()
    End Sub

    <Fact>
    Public Sub RegisterWithNoPlayerFailsToSetMode()
        ' With nothing listening, the register never gets past the set-mode step.
        StandIn.Stop()
        Register("127.0.0.1", "<RSSSetUpper />")
        Assert.Equal(NetworkThreadStatusEnum.RegisterSetModeInFailed, WaitForEnd())
    End Sub

    <Fact>
    Public Sub RegisterChecksStopAtTheFirstBadField()
        ' The form is not shown. CheckRegister reads only Conf and ListBoxPlayers, so each case
        ' changes one field and expects that field's message.
        Dim form As New Form1()
        form.Conf = ConfTableParser.FromXMLString("<RSSSetUpper><Dhcp>0</Dhcp><FixedIpAddress>127.0.0.5</FixedIpAddress>" &
            "<FixedNetMask>255.0.0.0</FixedNetMask><FixedGateWay>127.0.0.1</FixedGateWay><FixedNameServer>127.0.0.1</FixedNameServer>" &
            "<Proxy>1</Proxy><ProxyAddress>proxy</ProxyAddress><Channel><URL>http://a/</URL></Channel><Channel><URL>http://b/</URL></Channel>" &
            "<Channel><URL>http://c/</URL></Channel></RSSSetUpper>")
        Assert.Equal(icrp_sup.My.Resources.Message_UnselectedIPAddress, form.CheckRegister())
        form.ListBoxPlayers.Items.Add("127.0.0.1")
        form.ListBoxPlayers.SelectedIndex = 0
        Assert.Equal("", form.CheckRegister())
        Dim good As ConfTable = form.Conf
        form.Conf.FixedNetMask = "255.0.0"
        Assert.Equal(icrp_sup.My.Resources.Message_InvalidSubnetMask, form.CheckRegister())
        form.Conf = good
        form.Conf.ProxyAddress = ""
        Assert.Equal(icrp_sup.My.Resources.Message_InvalidProxyAddress, form.CheckRegister())
        form.Conf = good
        ' The second channel is empty, so the message carries its number 2.
        form.Conf.Channels = {good.Channels(0), New ChannelInfo() With {.URL = ""}}
        Assert.Equal(icrp_sup.My.Resources.Message_EmptyChannelURL1 & "2" & icrp_sup.My.Resources.Message_EmptyChannelURL2, form.CheckRegister())
        form.Conf.Channels = {New ChannelInfo() With {.URL = "example.com/rss"}}
        Assert.Equal(icrp_sup.My.Resources.Message_InvalidChannelURL1 & "1" & icrp_sup.My.Resources.Message_InvalidChannelURL2, form.CheckRegister())
        form.Conf.Channels = {New ChannelInfo() With {.URL = "ftp://example.com/rss"}}
        Assert.Equal(icrp_sup.My.Resources.Message_InvalidChannelURLNotHTTP, form.CheckRegister())
    End Sub
End Class

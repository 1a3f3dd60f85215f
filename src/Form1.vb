Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

''' <summary>
''' Holds one settings table in Conf and mirrors it to the controls. ShowConf writes Conf into them
''' and ReadConf copies them back, and every path that closes, saves or registers calls ReadConf
''' first so nothing typed is lost. Search and register run on NetworkThread's shared members, which
''' Timer1 polls to update the player list, the status label and the buttons.
''' </summary>
Public Class Form1
    ' The settings that the window shows
    Friend Conf As ConfTable

    ' Parsed into the defaults with three channels
    Private Const DefaultXML As String = "<RSSSetUpper />"

    ''' <summary>
    ''' The adapter list is filled before ShowConf runs, because ShowConf picks the saved adapter by
    ''' its name in that list.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Network interfaces that have an IPv4 address
        For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            ' Only adapters with an IPv4 address are listed, since BroadcastAddressOf gives
            ' Nothing for the rest.
            If BroadcastAddressOf(adapter) IsNot Nothing Then
                ComboBoxAdapter.Items.Add(adapter.Name)
            End If
        Next
        Try
            ' An empty stored string falls back to DefaultXML. Any parse exception goes to the
            ' Catch, which reports it and loads the defaults, so Conf is set before ShowConf reads
            ' it.
            Conf = ConfTableParser.FromXMLString(If(My.Settings.xmlstr = "", DefaultXML, My.Settings.xmlstr))
        Catch ex As Exception
            MessageBox.Show(My.Resources.Message_FailedToLoadXML, My.Resources.Failed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Conf = ConfTableParser.FromXMLString(DefaultXML)
        End Try
        ShowConf()
        LabelStatus.Text = My.Resources.Status_Ready
    End Sub

    ''' <summary>
    ''' ReadConf runs first so values still sitting in the controls, such as the open channel page,
    ''' reach the stored XML. A failure is only reported; the close goes ahead.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ReadConf()
            My.Settings.xmlstr = Conf.ToXMLString()
            My.Settings.Save()
        Catch ex As Exception
            MessageBox.Show(My.Resources.Message_FailedToAutoSaveXML, My.Resources.Failed, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Shows Conf in the controls
    Friend Sub ShowConf()
        ShowMode()
        If ComboBoxAdapter.Items.Count > 0 Then
            ' IndexOf gives -1 when the saved adapter is no longer present, and Math.Max turns
            ' that into 0, the first adapter. The Count check is there because index 0 is invalid
            ' on an empty list.
            ComboBoxAdapter.SelectedIndex = Math.Max(ComboBoxAdapter.Items.IndexOf(Conf.SelectedAdapter), 0)
        End If
        RadioButtonDhcp.Checked = Conf.Dhcp
        RadioButtonFixed.Checked = Not Conf.Dhcp
        TextBoxIpAddress.Text = Conf.FixedIpAddress
        TextBoxNetMask.Text = Conf.FixedNetMask
        TextBoxGateway.Text = Conf.FixedGateWay
        TextBoxNameServer.Text = Conf.FixedNameServer
        CheckBoxProxy.Checked = Conf.Proxy
        TextBoxProxyAddress.Text = Conf.ProxyAddress
        NumericUpDownProxyPort.Value = Conf.ProxyPort
        CheckBoxProxyAuth.Checked = Conf.ProxyAuth
        TextBoxProxyUserName.Text = Conf.ProxyAuthUserName
        TextBoxProxyPassword.Text = Conf.ProxyAuthPassword
        ' Clear sets SelectedIndex to -1 and the assignment below sets it to Conf.SelectedChannel.
        ' Both raise SelectedIndexChanged, but the handler returns in both cases, so it never
        ' copies the old text boxes into a freshly loaded Conf. SelectedChannel must lie within 0
        ' to Length-1.
        ComboBoxChannel.Items.Clear()
        For n As Integer = 1 To Conf.Channels.Length
            ComboBoxChannel.Items.Add(My.Resources.Label_Channel & n.ToString())
        Next
        ComboBoxChannel.SelectedIndex = Conf.SelectedChannel
        ' Called directly, because the handler skipped the channel change above.
        ShowChannel()
    End Sub

    ' Reads the controls into Conf
    Friend Sub ReadConf()
        ' With no adapters the index is -1, and the previously saved adapter name is kept.
        If ComboBoxAdapter.SelectedIndex >= 0 Then
            Conf.SelectedAdapter = ComboBoxAdapter.Text
        End If
        Conf.Dhcp = RadioButtonDhcp.Checked
        Conf.FixedIpAddress = TextBoxIpAddress.Text
        Conf.FixedNetMask = TextBoxNetMask.Text
        Conf.FixedGateWay = TextBoxGateway.Text
        Conf.FixedNameServer = TextBoxNameServer.Text
        Conf.Proxy = CheckBoxProxy.Checked
        Conf.ProxyAddress = TextBoxProxyAddress.Text
        Conf.ProxyPort = NumericUpDownProxyPort.Value
        Conf.ProxyAuth = CheckBoxProxyAuth.Checked
        Conf.ProxyAuthUserName = TextBoxProxyUserName.Text
        Conf.ProxyAuthPassword = TextBoxProxyPassword.Text
        ' Only the channel on screen is read here; the others were stored when the user switched
        ' away from them.
        ReadChannel()
    End Sub

    Private Sub ShowChannel()
        ' All channels share one set of controls, so only the selected channel is shown.
        With Conf.Channels(Conf.SelectedChannel)
            TextBoxURL.Text = .URL
            NumericUpDownItemLimit.Value = .ItemLimit
            NumericUpDownUpdateInterval.Value = .UpdateInterval
            CheckBoxSecond.Checked = .IsUpdateIntervalSecond
        End With
    End Sub

    Private Sub ReadChannel()
        With Conf.Channels(Conf.SelectedChannel)
            .URL = TextBoxURL.Text
            .ItemLimit = NumericUpDownItemLimit.Value
            .UpdateInterval = NumericUpDownUpdateInterval.Value
            .IsUpdateIntervalSecond = CheckBoxSecond.Checked
        End With
    End Sub

    Private Sub ComboBoxChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxChannel.SelectedIndexChanged
        ' ReadChannel must run while SelectedChannel still names the page being left. For example,
        ' after typing on channel 2 and picking channel 0, the text goes into Channels(2), then
        ' SelectedChannel becomes 0 and channel 0 is shown.
        If ComboBoxChannel.SelectedIndex < 0 OrElse ComboBoxChannel.SelectedIndex = Conf.SelectedChannel Then Return
        ReadChannel()
        Conf.SelectedChannel = ComboBoxChannel.SelectedIndex
        ShowChannel()
    End Sub

    ' Quick start hides the network and proxy boxes
    Private Sub ShowMode()
        GroupBoxNetwork.Visible = Conf.AdvancedMode
        GroupBoxProxy.Visible = Conf.AdvancedMode
        ButtonAdvanced.Text = If(Conf.AdvancedMode, My.Resources.Button_QuickStart, My.Resources.Button_Advanced)
        ButtonRegister.Text = If(Conf.AdvancedMode, My.Resources.Button_Register4, My.Resources.Button_Register3)
    End Sub

    Private Sub ButtonAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdvanced.Click
        ' The mode lives only in Conf; ShowMode then applies it to the controls.
        Conf.AdvancedMode = Not Conf.AdvancedMode
        ShowMode()
    End Sub

    Private Sub RadioButtonFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFixed.CheckedChanged
        PanelFixed.Enabled = RadioButtonFixed.Checked
    End Sub

    Private Sub ButtonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoad.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            LoadFile(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            SaveFile(SaveFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' If LoadXMLFile throws, the assignment never happens, so Conf and the controls keep their old
    ''' values.
    ''' </summary>
    Friend Sub LoadFile(ByVal filename As String)
        Try
            Dim advanced As Boolean = Conf.AdvancedMode
            Conf = ConfTableParser.LoadXMLFile(filename)
            ' The file doesn't hold the mode, so the window keeps its own
            Conf.AdvancedMode = advanced
            ShowConf()
        Catch ex As Exception
            MessageBox.Show(My.Resources.Message_FailedToLoadXML1 & filename & My.Resources.Message_FailedToLoadXML2, My.Resources.Failed, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Encoding.UTF8 makes WriteAllText start the file with a byte order mark.
    ''' </summary>
    Friend Sub SaveFile(ByVal filename As String)
        Try
            ReadConf()
            IO.File.WriteAllText(filename, Conf.ToXMLString(), System.Text.Encoding.UTF8)
        Catch ex As Exception
            MessageBox.Show(My.Resources.Message_FailedToSaveXML, My.Resources.Failed, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' The IPv4 broadcast address of a network interface, or Nothing when it has no IPv4 address
    Private Shared Function BroadcastAddressOf(ByVal adapter As NetworkInterface) As IPAddress
        For Each info As UnicastIPAddressInformation In adapter.GetIPProperties().UnicastAddresses
            If info.Address.AddressFamily = AddressFamily.InterNetwork Then
                Dim bytes As Byte() = info.Address.GetAddressBytes()
                Dim mask As Byte() = info.IPv4Mask.GetAddressBytes()
                For i As Integer = 0 To 3
                    ' Not on a Byte gives its bitwise complement as a Byte, so the inverted mask
                    ' keeps exactly the host bits.
                    bytes(i) = bytes(i) Or Not mask(i)
                Next
                Return New IPAddress(bytes)
            End If
        Next
        Return Nothing
    End Function

    Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
        For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If adapter.Name = ComboBoxAdapter.Text Then
                ' The adapter is matched by name against the combo text. Nothing starts if no
                ' adapter has that name.
                NetworkThread.BroadcastAddress = BroadcastAddressOf(adapter).ToString()
                NetworkThread.StartSearchThread()
            End If
        Next
    End Sub

    Private Shared Function IsIPv4Address(ByVal s As String) As Boolean
        Dim address As IPAddress = Nothing
        Return s.Split("."c).Length = 4 AndAlso IPAddress.TryParse(s, address) AndAlso address.AddressFamily = AddressFamily.InterNetwork
    End Function

    ' Why the settings can't be registered, or "" when they can
    Friend Function CheckRegister() As String
        ' Checks Conf, not the controls, so callers run ReadConf first. It returns the message for
        ' the first failing check, in this order: player, fixed addresses (only when Dhcp is off),
        ' proxy address, then each channel. Channels are numbered from 1 in the messages.
        If ListBoxPlayers.SelectedIndex < 0 Then Return My.Resources.Message_UnselectedIPAddress
        If Not Conf.Dhcp Then
            If Not IsIPv4Address(Conf.FixedIpAddress) Then Return My.Resources.Message_InvalidNewIPAddress
            If Not IsIPv4Address(Conf.FixedNetMask) Then Return My.Resources.Message_InvalidSubnetMask
            If Not IsIPv4Address(Conf.FixedGateWay) Then Return My.Resources.Message_InvalidGateway
            If Not IsIPv4Address(Conf.FixedNameServer) Then Return My.Resources.Message_InvalidNameServer
        End If
        If Conf.Proxy AndAlso Conf.ProxyAddress = "" Then Return My.Resources.Message_InvalidProxyAddress
        For n As Integer = 1 To Conf.Channels.Length
            Dim url As String = Conf.Channels(n - 1).URL
            Dim uri As Uri = Nothing
            If url = "" Then Return My.Resources.Message_EmptyChannelURL1 & n.ToString() & My.Resources.Message_EmptyChannelURL2
            ' A URL with no scheme, such as "example.com/rss", is not absolute and fails here.
            If Not Uri.TryCreate(url, UriKind.Absolute, uri) Then Return My.Resources.Message_InvalidChannelURL1 & n.ToString() & My.Resources.Message_InvalidChannelURL2
            ' Only the http scheme passes; https and ftp give this message.
            If uri.Scheme <> Uri.UriSchemeHttp Then Return My.Resources.Message_InvalidChannelURLNotHTTP
        Next
        Return ""
    End Function

    Private Sub ButtonRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRegister.Click
        ReadConf()
        Dim message As String = CheckRegister()
        If message <> "" Then
            MessageBox.Show(message, My.Resources.Failed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        For Each channel As ChannelInfo In Conf.Channels
            ' With IsUpdateIntervalSecond set the limit is 15*60 = 900, otherwise 15. So 600 with
            ' seconds set warns, and 20 without it doesn't. Exit For means the warning is asked at
            ' most once.
            If channel.UpdateInterval < If(channel.IsUpdateIntervalSecond, 15 * 60, 15) Then
                If MessageBox.Show(My.Resources.Message_AlertUnder15Minutes, My.Resources.Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return
                Exit For
            End If
        Next
        If MessageBox.Show(My.Resources.Message_AlertRegistration, My.Resources.Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        NetworkThread.TargetAddress = ListBoxPlayers.SelectedItem
        ' Target and bytes are handed over before the thread starts, which reads them.
        NetworkThread.RegisterBytes = System.Text.Encoding.UTF8.GetBytes(Conf.ToXMLString())
        NetworkThread.StartRegisterThread()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Only raises the flag; the running routine is what stops.
        NetworkThread.CancelRequested = True
    End Sub

    ' Shows how NetworkThread goes
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' A result list shorter than the list box means a new search has started, so the box is
        ' cleared and refilled, which drops the selection. Otherwise only new entries are
        ' appended: with 2 shown and 3 found, index 2 is added.
        If NetworkThread.SearchResult.Count < ListBoxPlayers.Items.Count Then ListBoxPlayers.Items.Clear()
        For i As Integer = ListBoxPlayers.Items.Count To NetworkThread.SearchResult.Count - 1
            ListBoxPlayers.Items.Add(NetworkThread.SearchResult(i))
        Next

        ' Running is read first: the thread sets its last Status before it stops running
        Dim running As Boolean = NetworkThread.ThreadRunning
        Dim status As NetworkThreadStatusEnum = NetworkThread.Status
        Dim text As String = My.Resources.Status_Ready
        ' Statuses not listed, such as SearchFinished and RegisterFinished, keep these defaults.
        ' They are shown as Status_Ready and count as final.
        Dim final As Boolean = True
        Select Case status
            Case NetworkThreadStatusEnum.Ready
                ' Nothing leaves the label as it is, so a finished message stays after the reset.
                text = Nothing
                final = False
            Case NetworkThreadStatusEnum.Search1, NetworkThreadStatusEnum.Search2, NetworkThreadStatusEnum.Search3
                text = My.Resources.Status_Search
                final = False
            Case NetworkThreadStatusEnum.RegisterSetModeIn
                text = My.Resources.Status_SetModeIn
                final = False
            Case NetworkThreadStatusEnum.RegisterWrite
                text = My.Resources.Status_Write
                final = False
            Case NetworkThreadStatusEnum.RegisterReboot
                text = My.Resources.Status_Reboot
                final = False
            Case NetworkThreadStatusEnum.RegisterWriteFailed
                ' The thread waits for an answer
                text = My.Resources.Status_WriteFailed
                final = False
            Case NetworkThreadStatusEnum.SearchFailed
                text = My.Resources.Status_SearchFailed
            Case NetworkThreadStatusEnum.RegisterSetModeInFailed
                text = My.Resources.Status_SetModeInFailed
            Case NetworkThreadStatusEnum.RegisterRebootFailed
                text = My.Resources.Status_RebootFailed
        End Select
        ' A routine that stops before a final Status was cancelled
        If Not running AndAlso Not final AndAlso text IsNot Nothing Then
            text = My.Resources.Status_Cancel
            final = True
        End If
        If text IsNot Nothing Then LabelStatus.Text = text
        ' Resetting after a final status is shown means the next tick sees Ready and leaves the
        ' label alone.
        If final Then NetworkThread.ResetReady()

        ButtonCancel.Enabled = running
        ButtonSearch.Enabled = Not running
        ButtonRegister.Enabled = Not running
        ButtonLoad.Enabled = Not running

        ' The question comes up only while the routine is still running in RegisterWriteFailed and
        ' no answer has been given yet. Yes sets ContinueRequested and No sets CancelRequested,
        ' which ends the question for later ticks.
        If running AndAlso status = NetworkThreadStatusEnum.RegisterWriteFailed AndAlso Not NetworkThread.ContinueRequested AndAlso Not NetworkThread.CancelRequested AndAlso Timer1.Enabled Then
            ' Stopped, so that no tick asks again while the question is open
            Timer1.Stop()
            If MessageBox.Show(My.Resources.Status_WriteFailed, My.Resources.Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                NetworkThread.ContinueRequested = True
            Else
                NetworkThread.CancelRequested = True
            End If
            Timer1.Start()
        End If
    End Sub
End Class

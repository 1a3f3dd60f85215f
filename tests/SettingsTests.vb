' Tests share My.Settings, the window and NetworkThread's Shared state, so they run one at a time
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SettingsTests
    ''' <summary>
    ''' Four channels instead of the parser's three, each with different values, so mixing up
    ''' channels shows. Channel 2 counts in seconds, and the password holds &amp; and &lt; to test
    ''' XML escaping.
    ''' </summary>
    Private Shared Function Sample() As ConfTable
        Dim conf As ConfTable = ConfTable.GetDefaultWithNoChannel()
        conf.SelectedAdapter = "lo"
        conf.SelectedChannel = 1
        conf.Dhcp = False
        conf.FixedIpAddress = "127.0.0.5"
        conf.FixedNetMask = "255.0.0.0"
        conf.FixedGateWay = "127.0.0.1"
        conf.FixedNameServer = "127.0.0.53"
        conf.Proxy = True
        conf.ProxyAddress = "proxy.example"
        conf.ProxyPort = 3128
        conf.ProxyAuth = True
        conf.ProxyAuthUserName = "user"
        conf.ProxyAuthPassword = "p&ss<word>"
        conf.Channels = New ChannelInfo(3) {}
        For i As Integer = 0 To 3
            conf.Channels(i) = New ChannelInfo() With {.URL = "http://example.com/feed" & i.ToString(), .ItemLimit = 5 + i, .UpdateInterval = 30 + i, .IsUpdateIntervalSecond = (i = 2)}
        Next
        Return conf
    End Function

    ''' <summary>
    ''' Show runs Form1_Load, which loads My.Settings, so Conf is replaced afterwards.
    ''' </summary>
    Private Shared Function ShownForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub WindowShowsEveryFieldAndReadsItBack()
        Dim form As Form1 = ShownForm()
        Dim expected As ConfTable = Sample()
        ' Set after Load, so ShowConf is needed to put it on screen.
        form.Conf = Sample()
        form.ShowConf()
        Assert.Equal(4, form.ComboBoxChannel.Items.Count)
        ' SelectedChannel 1 shows feed1.
        Assert.Equal("http://example.com/feed1", form.TextBoxURL.Text)
        Assert.True(form.PanelFixed.Enabled)
        ' Each channel keeps what was typed for it
        form.ComboBoxChannel.SelectedIndex = 2
        Assert.True(form.CheckBoxSecond.Checked)
        form.TextBoxURL.Text = "http://example.com/typed"
        form.NumericUpDownItemLimit.Value = 99
        ' Switching away stores what was typed into channel 2.
        form.ComboBoxChannel.SelectedIndex = 0
        form.ReadConf()
        ' Close runs FormClosing, which also writes My.Settings; the tests share that.
        form.Close()
        expected.Channels(2).URL = "http://example.com/typed"
        expected.Channels(2).ItemLimit = 99
        ' The sample selects channel 1, and this test ends on channel 0.
        expected.SelectedChannel = 0
        ' Comparing the serialized XML checks every field at once.
        Assert.Equal(expected.ToXMLString(), form.Conf.ToXMLString())
    End Sub

    <Fact>
    Public Sub QuickStartHidesNetworkAndProxy()
        Dim form As Form1 = ShownForm()
        form.Conf.AdvancedMode = False
        form.ShowConf()
        Assert.False(form.GroupBoxProxy.Visible)
        ' The click toggles the mode, so quick start turns into advanced.
        form.ButtonAdvanced.PerformClick()
        Assert.True(form.GroupBoxNetwork.Visible)
        Assert.True(form.GroupBoxProxy.Visible)
        Assert.Equal(icrp_sup.My.Resources.Button_QuickStart, form.ButtonAdvanced.Text)
        Assert.Equal(icrp_sup.My.Resources.Button_Register4, form.ButtonRegister.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub FileKeepsSettingsWithAnEncodedPassword()
        Dim filename As String = IO.Path.GetTempFileName()
        Dim form As Form1 = ShownForm()
        form.Conf = Sample()
        form.ShowConf()
        form.SaveFile(filename)
        Dim text As String = IO.File.ReadAllText(filename)
        ' The escaped plain password must not appear anywhere in the file.
        Assert.DoesNotContain("p&amp;ss", text)
        Assert.Contains("<ProxyAuthPassword>" & PasswordEncoder.Encode("p&ss<word>") & "</ProxyAuthPassword>", text)
        ' Blanked so that the asserts prove LoadFile brought the values back.
        form.TextBoxProxyPassword.Text = ""
        form.TextBoxURL.Text = ""
        form.LoadFile(filename)
        Assert.Equal("p&ss<word>", form.TextBoxProxyPassword.Text)
        ' The file keeps SelectedChannel 1, so feed1 is shown again.
        Assert.Equal("http://example.com/feed1", form.TextBoxURL.Text)
        form.Close()
        IO.File.Delete(filename)
    End Sub

    <Fact>
    Public Sub SettingsAreKeptForTheNextWindow()
        ' Works through My.Settings: FormClosing of the first window writes it and Form1_Load of
        ' the second reads it.
        Dim first As Form1 = ShownForm()
        first.TextBoxURL.Text = "http://example.com/kept"
        first.ButtonAdvanced.PerformClick()
        first.RadioButtonFixed.Checked = True
        first.TextBoxIpAddress.Text = "127.0.0.9"
        first.Close()
        Dim second As Form1 = ShownForm()
        Assert.Equal("http://example.com/kept", second.TextBoxURL.Text)
        Assert.Equal("127.0.0.9", second.TextBoxIpAddress.Text)
        Assert.True(second.RadioButtonFixed.Checked)
        second.Close()
    End Sub

    <Fact>
    Public Sub ParserGivesDefaultsAndPadsToThreeChannels()
        Dim conf As ConfTable = ConfTableParser.FromXMLString("<RSSSetUpper />")
        Assert.True(conf.Dhcp)
        Assert.False(conf.Proxy)
        Assert.Equal(8080, conf.ProxyPort)
        Assert.Equal(3, conf.Channels.Length)
        Assert.Equal(ChannelInfo.GetDefault(), conf.Channels(2))
        ' One channel is padded to three, and SelectedChannel 7 is clamped to the last index, 2.
        conf = ConfTableParser.FromXMLString("<RSSSetUpper><SelectedChannel>7</SelectedChannel><Channel><URL>http://a/</URL></Channel></RSSSetUpper>")
        Assert.Equal(3, conf.Channels.Length)
        Assert.Equal("http://a/", conf.Channels(0).URL)
        Assert.Equal(2, conf.SelectedChannel)
    End Sub

    <Fact>
    Public Sub ParserClampsNumbersAndReplacesBadOnes()
        ' Numbers out of range are clamped: -3 becomes 0, 70000 becomes 65535, ItemLimit 0 becomes
        ' 1, UpdateInterval 40000 becomes 32767 and -1 becomes 0. Unparsable values take the
        ' defaults: "x" gives 3, "y" gives False and "z" gives 15.
        Dim conf As ConfTable = ConfTableParser.FromXMLString("<RSSSetUpper><SelectedChannel>-3</SelectedChannel><ProxyPort>70000</ProxyPort>" &
            "<Channel><ItemLimit>0</ItemLimit><UpdateInterval>40000</UpdateInterval></Channel>" &
            "<Channel><ItemLimit>x</ItemLimit><UpdateInterval>-1</UpdateInterval><IsUpdateIntervalSecond>y</IsUpdateIntervalSecond></Channel>" &
            "<Channel><UpdateInterval>z</UpdateInterval></Channel></RSSSetUpper>")
        Assert.Equal(0, conf.SelectedChannel)
        Assert.Equal(65535, conf.ProxyPort)
        Assert.Equal(1, conf.Channels(0).ItemLimit)
        Assert.Equal(32767, conf.Channels(0).UpdateInterval)
        Assert.Equal(3, conf.Channels(1).ItemLimit)
        Assert.Equal(0, conf.Channels(1).UpdateInterval)
        Assert.False(conf.Channels(1).IsUpdateIntervalSecond)
        Assert.Equal(15, conf.Channels(2).UpdateInterval)
        Assert.Equal(0, ConfTableParser.FromXMLString("<RSSSetUpper><ProxyPort>-5</ProxyPort></RSSSetUpper>").ProxyPort)
        ' An unparsable port gives the default 8080, while -5 above is clamped to 0.
        Assert.Equal(8080, ConfTableParser.FromXMLString("<RSSSetUpper><ProxyPort>port</ProxyPort></RSSSetUpper>").ProxyPort)
    End Sub

    <Fact>
    Public Sub ParserRefusesAnotherRootElement()
        ' Only an RSSSetUpper root is accepted.
        Assert.ThrowsAny(Of Exception)(Function() ConfTableParser.FromXMLString("<Settings />"))
    End Sub

    <Fact>
    Public Sub DecodeOfForeignTextIsEmpty()
        ' Decode gives "" instead of throwing, both for text that is not Base64 and for Base64
        ' that Encode did not produce.
        Assert.Equal("", PasswordEncoder.Decode("not a password of ours"))
        Assert.Equal("", PasswordEncoder.Decode(Convert.ToBase64String(New Byte(15) {})))
    End Sub
End Class

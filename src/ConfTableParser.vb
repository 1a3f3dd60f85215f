Option Strict On
''' <summary>
''' Settings for one feed channel, held by value in ConfTable.Channels, where ToXMLString writes
''' each one as a Channel element.
''' </summary>
Public Structure ChannelInfo
    Public URL As String
    Public ItemLimit As Integer
    Public UpdateInterval As Integer
    Public IsUpdateIntervalSecond As Boolean
    ''' <summary>
    ''' The channel_id argument does not affect the result: every call returns the same defaults.
    ''' FromXML uses them to start each parsed Channel element and to pad the list.
    ''' </summary>
    Public Shared Function GetDefault(Optional ByVal channel_id As Integer = 0) As ChannelInfo
        Return New ChannelInfo() With {.URL = "", .ItemLimit = 10, .UpdateInterval = 15, .IsUpdateIntervalSecond = False}
    End Function
End Structure
''' <summary>
''' The whole setup as one value type. FromXML always returns a Channels array with at least three
''' entries, and a SelectedChannel that is a valid index into it.
''' </summary>
Public Structure ConfTable
    Public AdvancedMode As Boolean
    Public SelectedAdapter As String
    Public SelectedChannel As Integer
    Public Dhcp As Boolean
    Public FixedIpAddress As String
    Public FixedNetMask As String
    Public FixedGateWay As String
    Public FixedNameServer As String

    Public Proxy As Boolean
    Public ProxyAddress As String
    Public ProxyPort As Integer
    Public ProxyAuth As Boolean
    Public ProxyAuthUserName As String
    Public ProxyAuthPassword As String

    Public Channels As ChannelInfo()

    ''' <summary>
    ''' FromXML starts from this value, so any tag missing from the XML keeps the value set here.
    ''' Channels starts as an empty array rather than Nothing, so FromXML can add entries by growing
    ''' its length from zero.
    ''' </summary>
    Public Shared Function GetDefaultWithNoChannel() As ConfTable
        Return New ConfTable() With {.AdvancedMode = False, .SelectedAdapter = "", .SelectedChannel = 0, .Dhcp = True, _
                                     .FixedIpAddress = "", .FixedNetMask = "", .FixedGateWay = "", .FixedNameServer = "", _
                                     .Proxy = False, .ProxyAddress = "", .ProxyPort = 8080, .ProxyAuth = False, .ProxyAuthUserName = "", .ProxyAuthPassword = "", _
                                     .Channels = New ChannelInfo() {}}
    End Function

    ''' <summary>
    ''' The ampersand is replaced first so that the "&amp;" produced by "&amp;lt;" and "&amp;gt;" is
    ''' not escaped again; for example "a&lt;b&amp;c" becomes "a&amp;lt;b&amp;amp;c". Quotes are
    ''' left alone, which is enough for element text but not for attribute values.
    ''' </summary>
    Private Shared Function EscapeTag(ByVal s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function
    ''' <summary>
    ''' Builds the document by string concatenation in the tag layout FromXML reads back. Booleans
    ''' are written as 1 or 0, which FromXML reads as nonzero meaning True. Fields under a disabled
    ''' switch are left out, so after a round trip they return to their defaults.
    ''' </summary>
    Public Function ToXMLString() As String
        Dim xml As String
        xml = "<?xml version=""1.0"" encoding=""utf-8""?>" & ControlChars.CrLf
        xml += "<RSSSetUpper>" & ControlChars.CrLf
        ' This is a constant 0, not the AdvancedMode field. FromXML has no case for this tag, so
        ' AdvancedMode is False after reloading.
        xml += vbTab & "<AdvancedMode>0</AdvancedMode>" & ControlChars.CrLf

        ' アダプタの選択状況
        xml += vbTab & "<SelectedAdapter>" & EscapeTag(SelectedAdapter) & "</SelectedAdapter>" & ControlChars.CrLf
        xml += vbTab & "<SelectedChannel>" & SelectedChannel.ToString() & "</SelectedChannel>" & ControlChars.CrLf

        ' アドレス取得方法の選択状況
        If Dhcp Then
            xml += vbTab & "<Dhcp>1</Dhcp>" & ControlChars.CrLf
        Else
            ' The fixed address tags are written only when Dhcp is off. With Dhcp on, these values
            ' are lost on the next load.
            xml += vbTab & "<Dhcp>0</Dhcp>" & ControlChars.CrLf
            ' DHCPが選択されておらず固定アドレスが選択されている場合の設定値
            xml += vbTab & "<FixedIpAddress>" & EscapeTag(FixedIpAddress) & "</FixedIpAddress>" & ControlChars.CrLf
            xml += vbTab & "<FixedNetMask>" & EscapeTag(FixedNetMask) & "</FixedNetMask>" & ControlChars.CrLf
            xml += vbTab & "<FixedGateWay>" & EscapeTag(FixedGateWay) & "</FixedGateWay>" & ControlChars.CrLf
            xml += vbTab & "<FixedNameServer>" & EscapeTag(FixedNameServer) & "</FixedNameServer>" & ControlChars.CrLf
        End If

        ' Proxy要素
        If Proxy Then
            xml += vbTab & "<Proxy>1</Proxy>" & ControlChars.CrLf
            xml += vbTab & "<ProxyAddress>" & EscapeTag(ProxyAddress) & "</ProxyAddress>" & ControlChars.CrLf
            xml += vbTab & "<ProxyPort>" & ProxyPort.ToString() & "</ProxyPort>" & ControlChars.CrLf
            ' Proxyを使う場合しかProxy認証情報はいらない
            If ProxyAuth Then
                xml += vbTab & "<ProxyAuth>1</ProxyAuth>" & ControlChars.CrLf
                xml += vbTab & "<ProxyAuthUserName>" & EscapeTag(ProxyAuthUserName) & "</ProxyAuthUserName>" & ControlChars.CrLf
                ' The password goes through PasswordEncoder.Encode instead of EscapeTag. FromXML
                ' reverses it with PasswordEncoder.Decode.
                xml += vbTab & "<ProxyAuthPassword>" & PasswordEncoder.Encode(ProxyAuthPassword) & "</ProxyAuthPassword>" & ControlChars.CrLf
            Else
                xml += vbTab & "<ProxyAuth>0</ProxyAuth>" & ControlChars.CrLf
            End If
        Else
            xml += vbTab & "<Proxy>0</Proxy>" & ControlChars.CrLf
        End If

        ' チャンネルリスト
        Dim channel As ChannelInfo
        ' Channels must be an array, because For Each over Nothing throws. A structure made with
        ' New ConfTable() has Nothing here, while GetDefaultWithNoChannel and FromXML both supply
        ' an array.
        For Each channel In Channels
            xml += vbTab & "<Channel>" & ControlChars.CrLf
            xml += vbTab & vbTab & "<URL>" & EscapeTag(channel.URL) & "</URL>" & ControlChars.CrLf
            xml += vbTab & vbTab & "<ItemLimit>" & channel.ItemLimit.ToString() & "</ItemLimit>" & ControlChars.CrLf
            xml += vbTab & vbTab & "<UpdateInterval>" & channel.UpdateInterval.ToString() & "</UpdateInterval>" & ControlChars.CrLf
            If channel.IsUpdateIntervalSecond Then
                xml += vbTab & vbTab & "<IsUpdateIntervalSecond>1</IsUpdateIntervalSecond>" & ControlChars.CrLf
            Else
                xml += vbTab & vbTab & "<IsUpdateIntervalSecond>0</IsUpdateIntervalSecond>" & ControlChars.CrLf
            End If
            xml += vbTab & "</Channel>" & ControlChars.CrLf
        Next

        xml += "</RSSSetUpper>" & ControlChars.CrLf

        Return xml
    End Function
End Structure
Public Class ConfTableParser
    ''' <summary>
    ''' Reads only the direct children of the root by tag name and ignores unknown tags. If a
    ''' single-value tag appears twice, the last one wins. Bad numbers are clamped or replaced by a
    ''' fallback instead of throwing, but a wrong root name throws.
    ''' </summary>
    Private Shared Function FromXML(ByVal xml As Xml.XmlDocument) As ConfTable
        Dim conf As ConfTable = ConfTable.GetDefaultWithNoChannel()

        Dim root As Xml.XmlNode = xml.DocumentElement
        ' The comparison is case-sensitive, so a root named "rsssetupper" is rejected.
        If root.Name <> "RSSSetUpper" Then
            Throw New Exception("Route tag must be RSSSetUpper.")
        End If

        Dim rootChildNodes As Xml.XmlNodeList = root.ChildNodes
        Dim rootNode As Xml.XmlNode
        Dim element As Xml.XmlNode
        Dim elements As Xml.XmlNodeList
        Dim channel_idx As Integer

        For Each rootNode In rootChildNodes
            Select Case rootNode.Name
                Case "SelectedAdapter"
                    conf.SelectedAdapter = rootNode.InnerText
                Case "SelectedChannel"
                    Try
                        ' A negative value becomes 0 and non-numeric text also becomes 0. The
                        ' upper bound is checked only at the end, after the channel list has been
                        ' padded.
                        conf.SelectedChannel = Integer.Parse(rootNode.InnerText)
                        If conf.SelectedChannel < 0 Then
                            conf.SelectedChannel = 0
                        End If
                    Catch ex As Exception
                        conf.SelectedChannel = 0
                    End Try
                Case "Dhcp"
                    Try
                        ' Any nonzero number counts as True, so "2" turns DHCP on. Text that does
                        ' not parse also falls back to True.
                        conf.Dhcp = Integer.Parse(rootNode.InnerText) <> 0
                    Catch ex As Exception
                        conf.Dhcp = True
                    End Try
                Case "FixedIpAddress"
                    conf.FixedIpAddress = rootNode.InnerText
                Case "FixedNetMask"
                    conf.FixedNetMask = rootNode.InnerText
                Case "FixedGateWay"
                    conf.FixedGateWay = rootNode.InnerText
                Case "FixedNameServer"
                    conf.FixedNameServer = rootNode.InnerText
                Case "Proxy"
                    Try
                        conf.Proxy = Integer.Parse(rootNode.InnerText) <> 0
                    Catch ex As Exception
                        conf.Proxy = False
                    End Try
                Case "ProxyAddress"
                    conf.ProxyAddress = rootNode.InnerText
                Case "ProxyPort"
                    Try
                        conf.ProxyPort = Integer.Parse(rootNode.InnerText)
                        If conf.ProxyPort < 0 Then
                            conf.ProxyPort = 0
                        End If
                        ' For example, 70000 becomes 65535, -1 becomes 0, and "abc" falls back to
                        ' 8080.
                        If conf.ProxyPort > 65535 Then
                            conf.ProxyPort = 65535
                        End If
                    Catch ex As Exception
                        conf.ProxyPort = 8080
                    End Try
                Case "ProxyAuth"
                    Try
                        conf.ProxyAuth = Integer.Parse(rootNode.InnerText) <> 0
                    Catch ex As Exception
                        conf.ProxyAuth = False
                    End Try
                Case "ProxyAuthUserName"
                    conf.ProxyAuthUserName = rootNode.InnerText
                Case "ProxyAuthPassword"
                    ' The password is kept decoded in memory; ToXMLString encodes it again when
                    ' saving.
                    conf.ProxyAuthPassword = PasswordEncoder.Decode(rootNode.InnerText)
                Case "Channel"
                    ' Each Channel element adds one entry. ReDim Preserve grows the array by one,
                    ' and the new entry is filled with defaults, so child tags missing from the
                    ' XML keep their default values.
                    channel_idx = conf.Channels.Length
                    ReDim Preserve conf.Channels(channel_idx)
                    conf.Channels(channel_idx) = ChannelInfo.GetDefault(0)

                    elements = rootNode.ChildNodes
                    For Each element In elements
                        Select Case element.Name
                            Case "URL"
                                conf.Channels(channel_idx).URL = element.InnerText
                            Case "ItemLimit"
                                Try
                                    conf.Channels(channel_idx).ItemLimit = Integer.Parse(element.InnerText)
                                    ' ItemLimit is clamped to the range 1 to 65535; for example, 0
                                    ' becomes 1.
                                    If conf.Channels(channel_idx).ItemLimit < 1 Then
                                        conf.Channels(channel_idx).ItemLimit = 1
                                    End If
                                    If conf.Channels(channel_idx).ItemLimit > 65535 Then
                                        conf.Channels(channel_idx).ItemLimit = 65535
                                    End If
                                Catch ex As Exception
                                    ' This parse-failure fallback of 3 differs from the default of
                                    ' 10 used when the tag is missing altogether.
                                    conf.Channels(channel_idx).ItemLimit = 3
                                End Try
                            Case "UpdateInterval"
                                Try
                                    conf.Channels(channel_idx).UpdateInterval = Integer.Parse(element.InnerText)
                                    If conf.Channels(channel_idx).UpdateInterval < 0 Then
                                        conf.Channels(channel_idx).UpdateInterval = 0
                                    End If
                                    ' UpdateInterval is clamped to the range 0 to 32767; for
                                    ' example, 40000 becomes 32767.
                                    If conf.Channels(channel_idx).UpdateInterval > 32767 Then
                                        conf.Channels(channel_idx).UpdateInterval = 32767
                                    End If
                                Catch ex As Exception
                                    conf.Channels(channel_idx).UpdateInterval = 15
                                End Try
                            Case "IsUpdateIntervalSecond"
                                Try
                                    conf.Channels(channel_idx).IsUpdateIntervalSecond = Integer.Parse(element.InnerText) <> 0
                                Catch ex As Exception
                                    conf.Channels(channel_idx).IsUpdateIntervalSecond = False
                                End Try
                        End Select
                    Next
            End Select
        Next

        ' Pads the list to at least three entries with defaults, keeping the parsed entries first.
        ' A list of four or more is left as it is.
        If conf.Channels.Length = 0 Then
            conf.Channels = New ChannelInfo(2) {}
            conf.Channels(0) = ChannelInfo.GetDefault(0)
            conf.Channels(1) = ChannelInfo.GetDefault(1)
            conf.Channels(2) = ChannelInfo.GetDefault(2)
        ElseIf conf.Channels.Length = 1 Then
            ReDim Preserve conf.Channels(2)
            conf.Channels(1) = ChannelInfo.GetDefault(1)
            conf.Channels(2) = ChannelInfo.GetDefault(2)
        ElseIf conf.Channels.Length = 2 Then
            ReDim Preserve conf.Channels(2)
            conf.Channels(2) = ChannelInfo.GetDefault(2)
        End If

        ' This runs after the padding, so the upper bound is at least 2. For example, with three
        ' channels a SelectedChannel of 7 becomes 2.
        If conf.SelectedChannel < 0 Then
            conf.SelectedChannel = 0
        ElseIf conf.SelectedChannel >= conf.Channels.Length Then
            conf.SelectedChannel = conf.Channels.Length - 1
        End If

        Return conf
    End Function

    Public Shared Function FromXMLString(ByVal xmlstr As String) As ConfTable
        Dim xml As New Xml.XmlDocument
        ' With no resolver, no external DTD or entity is fetched while loading. Malformed XML
        ' makes LoadXml throw to the caller.
        xml.XmlResolver = Nothing
        xml.LoadXml(xmlstr)
        Return FromXML(xml)
    End Function
    Public Shared Function LoadXMLFile(ByVal xmlfilename As String) As ConfTable
        Dim xml As New Xml.XmlDocument
        ' Load opens the given path the same way. File and parse errors reach the caller, and the
        ' checks in FromXML then apply.
        xml.XmlResolver = Nothing
        xml.Load(xmlfilename)
        Return FromXML(xml)
    End Function
End Class

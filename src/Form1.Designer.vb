<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxSearch = New System.Windows.Forms.GroupBox()
        Me.LabelAdapter = New System.Windows.Forms.Label()
        Me.ComboBoxAdapter = New System.Windows.Forms.ComboBox()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.ListBoxPlayers = New System.Windows.Forms.ListBox()
        Me.GroupBoxChannel = New System.Windows.Forms.GroupBox()
        Me.ComboBoxChannel = New System.Windows.Forms.ComboBox()
        Me.LabelURL = New System.Windows.Forms.Label()
        Me.TextBoxURL = New System.Windows.Forms.TextBox()
        Me.LabelItemLimit = New System.Windows.Forms.Label()
        Me.NumericUpDownItemLimit = New System.Windows.Forms.NumericUpDown()
        Me.LabelUpdateInterval = New System.Windows.Forms.Label()
        Me.NumericUpDownUpdateInterval = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxSecond = New System.Windows.Forms.CheckBox()
        Me.GroupBoxNetwork = New System.Windows.Forms.GroupBox()
        Me.RadioButtonDhcp = New System.Windows.Forms.RadioButton()
        Me.RadioButtonFixed = New System.Windows.Forms.RadioButton()
        Me.PanelFixed = New System.Windows.Forms.Panel()
        Me.LabelIpAddress = New System.Windows.Forms.Label()
        Me.TextBoxIpAddress = New System.Windows.Forms.TextBox()
        Me.LabelNetMask = New System.Windows.Forms.Label()
        Me.TextBoxNetMask = New System.Windows.Forms.TextBox()
        Me.LabelGateway = New System.Windows.Forms.Label()
        Me.TextBoxGateway = New System.Windows.Forms.TextBox()
        Me.LabelNameServer = New System.Windows.Forms.Label()
        Me.TextBoxNameServer = New System.Windows.Forms.TextBox()
        Me.GroupBoxProxy = New System.Windows.Forms.GroupBox()
        Me.CheckBoxProxy = New System.Windows.Forms.CheckBox()
        Me.LabelProxyAddress = New System.Windows.Forms.Label()
        Me.TextBoxProxyAddress = New System.Windows.Forms.TextBox()
        Me.LabelProxyPort = New System.Windows.Forms.Label()
        Me.NumericUpDownProxyPort = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxProxyAuth = New System.Windows.Forms.CheckBox()
        Me.LabelProxyUserName = New System.Windows.Forms.Label()
        Me.TextBoxProxyUserName = New System.Windows.Forms.TextBox()
        Me.LabelProxyPassword = New System.Windows.Forms.Label()
        Me.TextBoxProxyPassword = New System.Windows.Forms.TextBox()
        Me.ButtonRegister = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonAdvanced = New System.Windows.Forms.Button()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBoxSearch.SuspendLayout()
        Me.GroupBoxChannel.SuspendLayout()
        Me.GroupBoxNetwork.SuspendLayout()
        Me.PanelFixed.SuspendLayout()
        Me.GroupBoxProxy.SuspendLayout()
        CType(Me.NumericUpDownItemLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownUpdateInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxSearch
        '
        Me.GroupBoxSearch.Controls.Add(Me.LabelAdapter)
        Me.GroupBoxSearch.Controls.Add(Me.ComboBoxAdapter)
        Me.GroupBoxSearch.Controls.Add(Me.ButtonSearch)
        Me.GroupBoxSearch.Controls.Add(Me.ListBoxPlayers)
        Me.GroupBoxSearch.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxSearch.Name = "GroupBoxSearch"
        Me.GroupBoxSearch.Size = New System.Drawing.Size(340, 170)
        Me.GroupBoxSearch.TabIndex = 0
        Me.GroupBoxSearch.TabStop = False
        Me.GroupBoxSearch.Text = "1. Search for players"
        '
        'LabelAdapter
        '
        Me.LabelAdapter.AutoSize = True
        Me.LabelAdapter.Location = New System.Drawing.Point(10, 20)
        Me.LabelAdapter.Name = "LabelAdapter"
        Me.LabelAdapter.TabIndex = 0
        Me.LabelAdapter.Text = "Network interface:"
        '
        'ComboBoxAdapter
        '
        Me.ComboBoxAdapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAdapter.FormattingEnabled = True
        Me.ComboBoxAdapter.Location = New System.Drawing.Point(10, 38)
        Me.ComboBoxAdapter.Name = "ComboBoxAdapter"
        Me.ComboBoxAdapter.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxAdapter.TabIndex = 1
        '
        'ButtonSearch
        '
        Me.ButtonSearch.Location = New System.Drawing.Point(240, 36)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(90, 25)
        Me.ButtonSearch.TabIndex = 2
        Me.ButtonSearch.Text = "Search"
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'ListBoxPlayers
        '
        Me.ListBoxPlayers.FormattingEnabled = True
        Me.ListBoxPlayers.Location = New System.Drawing.Point(10, 67)
        Me.ListBoxPlayers.Name = "ListBoxPlayers"
        Me.ListBoxPlayers.Size = New System.Drawing.Size(320, 95)
        Me.ListBoxPlayers.TabIndex = 3
        '
        'GroupBoxChannel
        '
        Me.GroupBoxChannel.Controls.Add(Me.ComboBoxChannel)
        Me.GroupBoxChannel.Controls.Add(Me.LabelURL)
        Me.GroupBoxChannel.Controls.Add(Me.TextBoxURL)
        Me.GroupBoxChannel.Controls.Add(Me.LabelItemLimit)
        Me.GroupBoxChannel.Controls.Add(Me.NumericUpDownItemLimit)
        Me.GroupBoxChannel.Controls.Add(Me.LabelUpdateInterval)
        Me.GroupBoxChannel.Controls.Add(Me.NumericUpDownUpdateInterval)
        Me.GroupBoxChannel.Controls.Add(Me.CheckBoxSecond)
        Me.GroupBoxChannel.Location = New System.Drawing.Point(12, 188)
        Me.GroupBoxChannel.Name = "GroupBoxChannel"
        Me.GroupBoxChannel.Size = New System.Drawing.Size(340, 136)
        Me.GroupBoxChannel.TabIndex = 1
        Me.GroupBoxChannel.TabStop = False
        Me.GroupBoxChannel.Text = "2. Channels"
        '
        'ComboBoxChannel
        '
        Me.ComboBoxChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxChannel.FormattingEnabled = True
        Me.ComboBoxChannel.Location = New System.Drawing.Point(10, 20)
        Me.ComboBoxChannel.Name = "ComboBoxChannel"
        Me.ComboBoxChannel.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxChannel.TabIndex = 0
        '
        'LabelURL
        '
        Me.LabelURL.AutoSize = True
        Me.LabelURL.Location = New System.Drawing.Point(10, 53)
        Me.LabelURL.Name = "LabelURL"
        Me.LabelURL.TabIndex = 1
        Me.LabelURL.Text = "URL:"
        '
        'TextBoxURL
        '
        Me.TextBoxURL.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxURL.Name = "TextBoxURL"
        Me.TextBoxURL.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxURL.TabIndex = 2
        '
        'LabelItemLimit
        '
        Me.LabelItemLimit.AutoSize = True
        Me.LabelItemLimit.Location = New System.Drawing.Point(10, 79)
        Me.LabelItemLimit.Name = "LabelItemLimit"
        Me.LabelItemLimit.TabIndex = 3
        Me.LabelItemLimit.Text = "Item limit:"
        '
        'NumericUpDownItemLimit
        '
        Me.NumericUpDownItemLimit.Location = New System.Drawing.Point(110, 76)
        Me.NumericUpDownItemLimit.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDownItemLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownItemLimit.Name = "NumericUpDownItemLimit"
        Me.NumericUpDownItemLimit.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownItemLimit.TabIndex = 4
        Me.NumericUpDownItemLimit.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LabelUpdateInterval
        '
        Me.LabelUpdateInterval.AutoSize = True
        Me.LabelUpdateInterval.Location = New System.Drawing.Point(10, 105)
        Me.LabelUpdateInterval.Name = "LabelUpdateInterval"
        Me.LabelUpdateInterval.TabIndex = 5
        Me.LabelUpdateInterval.Text = "Update interval:"
        '
        'NumericUpDownUpdateInterval
        '
        Me.NumericUpDownUpdateInterval.Location = New System.Drawing.Point(110, 102)
        Me.NumericUpDownUpdateInterval.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.NumericUpDownUpdateInterval.Name = "NumericUpDownUpdateInterval"
        Me.NumericUpDownUpdateInterval.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownUpdateInterval.TabIndex = 6
        Me.NumericUpDownUpdateInterval.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'CheckBoxSecond
        '
        Me.CheckBoxSecond.AutoSize = True
        Me.CheckBoxSecond.Location = New System.Drawing.Point(200, 103)
        Me.CheckBoxSecond.Name = "CheckBoxSecond"
        Me.CheckBoxSecond.TabIndex = 7
        Me.CheckBoxSecond.Text = "In seconds"
        Me.CheckBoxSecond.UseVisualStyleBackColor = True
        '
        'GroupBoxNetwork
        '
        Me.GroupBoxNetwork.Controls.Add(Me.RadioButtonDhcp)
        Me.GroupBoxNetwork.Controls.Add(Me.RadioButtonFixed)
        Me.GroupBoxNetwork.Controls.Add(Me.PanelFixed)
        Me.GroupBoxNetwork.Location = New System.Drawing.Point(358, 12)
        Me.GroupBoxNetwork.Name = "GroupBoxNetwork"
        Me.GroupBoxNetwork.Size = New System.Drawing.Size(300, 170)
        Me.GroupBoxNetwork.TabIndex = 2
        Me.GroupBoxNetwork.TabStop = False
        Me.GroupBoxNetwork.Text = "3. Network"
        '
        'RadioButtonDhcp
        '
        Me.RadioButtonDhcp.AutoSize = True
        Me.RadioButtonDhcp.Location = New System.Drawing.Point(10, 20)
        Me.RadioButtonDhcp.Name = "RadioButtonDhcp"
        Me.RadioButtonDhcp.TabIndex = 0
        Me.RadioButtonDhcp.TabStop = True
        Me.RadioButtonDhcp.Text = "Get an address by DHCP"
        Me.RadioButtonDhcp.UseVisualStyleBackColor = True
        '
        'RadioButtonFixed
        '
        Me.RadioButtonFixed.AutoSize = True
        Me.RadioButtonFixed.Location = New System.Drawing.Point(10, 42)
        Me.RadioButtonFixed.Name = "RadioButtonFixed"
        Me.RadioButtonFixed.TabIndex = 1
        Me.RadioButtonFixed.Text = "Use a fixed address"
        Me.RadioButtonFixed.UseVisualStyleBackColor = True
        '
        'PanelFixed
        '
        Me.PanelFixed.Controls.Add(Me.LabelIpAddress)
        Me.PanelFixed.Controls.Add(Me.TextBoxIpAddress)
        Me.PanelFixed.Controls.Add(Me.LabelNetMask)
        Me.PanelFixed.Controls.Add(Me.TextBoxNetMask)
        Me.PanelFixed.Controls.Add(Me.LabelGateway)
        Me.PanelFixed.Controls.Add(Me.TextBoxGateway)
        Me.PanelFixed.Controls.Add(Me.LabelNameServer)
        Me.PanelFixed.Controls.Add(Me.TextBoxNameServer)
        Me.PanelFixed.Enabled = False
        Me.PanelFixed.Location = New System.Drawing.Point(10, 64)
        Me.PanelFixed.Name = "PanelFixed"
        Me.PanelFixed.Size = New System.Drawing.Size(284, 100)
        Me.PanelFixed.TabIndex = 2
        '
        'LabelIpAddress
        '
        Me.LabelIpAddress.AutoSize = True
        Me.LabelIpAddress.Location = New System.Drawing.Point(16, 6)
        Me.LabelIpAddress.Name = "LabelIpAddress"
        Me.LabelIpAddress.TabIndex = 0
        Me.LabelIpAddress.Text = "IP address:"
        '
        'TextBoxIpAddress
        '
        Me.TextBoxIpAddress.Location = New System.Drawing.Point(120, 3)
        Me.TextBoxIpAddress.Name = "TextBoxIpAddress"
        Me.TextBoxIpAddress.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxIpAddress.TabIndex = 1
        '
        'LabelNetMask
        '
        Me.LabelNetMask.AutoSize = True
        Me.LabelNetMask.Location = New System.Drawing.Point(16, 32)
        Me.LabelNetMask.Name = "LabelNetMask"
        Me.LabelNetMask.TabIndex = 2
        Me.LabelNetMask.Text = "Subnet mask:"
        '
        'TextBoxNetMask
        '
        Me.TextBoxNetMask.Location = New System.Drawing.Point(120, 29)
        Me.TextBoxNetMask.Name = "TextBoxNetMask"
        Me.TextBoxNetMask.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxNetMask.TabIndex = 3
        '
        'LabelGateway
        '
        Me.LabelGateway.AutoSize = True
        Me.LabelGateway.Location = New System.Drawing.Point(16, 58)
        Me.LabelGateway.Name = "LabelGateway"
        Me.LabelGateway.TabIndex = 4
        Me.LabelGateway.Text = "Gateway:"
        '
        'TextBoxGateway
        '
        Me.TextBoxGateway.Location = New System.Drawing.Point(120, 55)
        Me.TextBoxGateway.Name = "TextBoxGateway"
        Me.TextBoxGateway.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxGateway.TabIndex = 5
        '
        'LabelNameServer
        '
        Me.LabelNameServer.AutoSize = True
        Me.LabelNameServer.Location = New System.Drawing.Point(16, 84)
        Me.LabelNameServer.Name = "LabelNameServer"
        Me.LabelNameServer.TabIndex = 6
        Me.LabelNameServer.Text = "Name server:"
        '
        'TextBoxNameServer
        '
        Me.TextBoxNameServer.Location = New System.Drawing.Point(120, 81)
        Me.TextBoxNameServer.Name = "TextBoxNameServer"
        Me.TextBoxNameServer.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxNameServer.TabIndex = 7
        '
        'GroupBoxProxy
        '
        Me.GroupBoxProxy.Controls.Add(Me.CheckBoxProxy)
        Me.GroupBoxProxy.Controls.Add(Me.LabelProxyAddress)
        Me.GroupBoxProxy.Controls.Add(Me.TextBoxProxyAddress)
        Me.GroupBoxProxy.Controls.Add(Me.LabelProxyPort)
        Me.GroupBoxProxy.Controls.Add(Me.NumericUpDownProxyPort)
        Me.GroupBoxProxy.Controls.Add(Me.CheckBoxProxyAuth)
        Me.GroupBoxProxy.Controls.Add(Me.LabelProxyUserName)
        Me.GroupBoxProxy.Controls.Add(Me.TextBoxProxyUserName)
        Me.GroupBoxProxy.Controls.Add(Me.LabelProxyPassword)
        Me.GroupBoxProxy.Controls.Add(Me.TextBoxProxyPassword)
        Me.GroupBoxProxy.Location = New System.Drawing.Point(358, 188)
        Me.GroupBoxProxy.Name = "GroupBoxProxy"
        Me.GroupBoxProxy.Size = New System.Drawing.Size(300, 184)
        Me.GroupBoxProxy.TabIndex = 3
        Me.GroupBoxProxy.TabStop = False
        Me.GroupBoxProxy.Text = "3. Proxy"
        '
        'CheckBoxProxy
        '
        Me.CheckBoxProxy.AutoSize = True
        Me.CheckBoxProxy.Location = New System.Drawing.Point(10, 20)
        Me.CheckBoxProxy.Name = "CheckBoxProxy"
        Me.CheckBoxProxy.TabIndex = 0
        Me.CheckBoxProxy.Text = "Use a proxy"
        Me.CheckBoxProxy.UseVisualStyleBackColor = True
        '
        'LabelProxyAddress
        '
        Me.LabelProxyAddress.AutoSize = True
        Me.LabelProxyAddress.Location = New System.Drawing.Point(26, 46)
        Me.LabelProxyAddress.Name = "LabelProxyAddress"
        Me.LabelProxyAddress.TabIndex = 1
        Me.LabelProxyAddress.Text = "Address:"
        '
        'TextBoxProxyAddress
        '
        Me.TextBoxProxyAddress.Location = New System.Drawing.Point(130, 43)
        Me.TextBoxProxyAddress.Name = "TextBoxProxyAddress"
        Me.TextBoxProxyAddress.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxProxyAddress.TabIndex = 2
        '
        'LabelProxyPort
        '
        Me.LabelProxyPort.AutoSize = True
        Me.LabelProxyPort.Location = New System.Drawing.Point(26, 72)
        Me.LabelProxyPort.Name = "LabelProxyPort"
        Me.LabelProxyPort.TabIndex = 3
        Me.LabelProxyPort.Text = "Port:"
        '
        'NumericUpDownProxyPort
        '
        Me.NumericUpDownProxyPort.Location = New System.Drawing.Point(130, 69)
        Me.NumericUpDownProxyPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDownProxyPort.Name = "NumericUpDownProxyPort"
        Me.NumericUpDownProxyPort.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDownProxyPort.TabIndex = 4
        Me.NumericUpDownProxyPort.Value = New Decimal(New Integer() {8080, 0, 0, 0})
        '
        'CheckBoxProxyAuth
        '
        Me.CheckBoxProxyAuth.AutoSize = True
        Me.CheckBoxProxyAuth.Location = New System.Drawing.Point(26, 98)
        Me.CheckBoxProxyAuth.Name = "CheckBoxProxyAuth"
        Me.CheckBoxProxyAuth.TabIndex = 5
        Me.CheckBoxProxyAuth.Text = "Authentication"
        Me.CheckBoxProxyAuth.UseVisualStyleBackColor = True
        '
        'LabelProxyUserName
        '
        Me.LabelProxyUserName.AutoSize = True
        Me.LabelProxyUserName.Location = New System.Drawing.Point(42, 126)
        Me.LabelProxyUserName.Name = "LabelProxyUserName"
        Me.LabelProxyUserName.TabIndex = 6
        Me.LabelProxyUserName.Text = "User name:"
        '
        'TextBoxProxyUserName
        '
        Me.TextBoxProxyUserName.Location = New System.Drawing.Point(130, 123)
        Me.TextBoxProxyUserName.Name = "TextBoxProxyUserName"
        Me.TextBoxProxyUserName.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxProxyUserName.TabIndex = 7
        '
        'LabelProxyPassword
        '
        Me.LabelProxyPassword.AutoSize = True
        Me.LabelProxyPassword.Location = New System.Drawing.Point(42, 152)
        Me.LabelProxyPassword.Name = "LabelProxyPassword"
        Me.LabelProxyPassword.TabIndex = 8
        Me.LabelProxyPassword.Text = "Password:"
        '
        'TextBoxProxyPassword
        '
        Me.TextBoxProxyPassword.Location = New System.Drawing.Point(130, 149)
        Me.TextBoxProxyPassword.Name = "TextBoxProxyPassword"
        Me.TextBoxProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxProxyPassword.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxProxyPassword.TabIndex = 9
        '
        'ButtonRegister
        '
        Me.ButtonRegister.Location = New System.Drawing.Point(12, 330)
        Me.ButtonRegister.Name = "ButtonRegister"
        Me.ButtonRegister.Size = New System.Drawing.Size(110, 30)
        Me.ButtonRegister.TabIndex = 4
        Me.ButtonRegister.Text = "3. Register"
        Me.ButtonRegister.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Enabled = False
        Me.ButtonCancel.Location = New System.Drawing.Point(128, 330)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 30)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonAdvanced
        '
        Me.ButtonAdvanced.Location = New System.Drawing.Point(222, 330)
        Me.ButtonAdvanced.Name = "ButtonAdvanced"
        Me.ButtonAdvanced.Size = New System.Drawing.Size(130, 30)
        Me.ButtonAdvanced.TabIndex = 6
        Me.ButtonAdvanced.Text = "Advanced mode >>"
        Me.ButtonAdvanced.UseVisualStyleBackColor = True
        '
        'ButtonLoad
        '
        Me.ButtonLoad.Location = New System.Drawing.Point(12, 366)
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.Size = New System.Drawing.Size(80, 25)
        Me.ButtonLoad.TabIndex = 7
        Me.ButtonLoad.Text = "Load..."
        Me.ButtonLoad.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(98, 366)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 25)
        Me.ButtonSave.TabIndex = 8
        Me.ButtonSave.Text = "Save..."
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelStatus.Location = New System.Drawing.Point(12, 397)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(340, 20)
        Me.LabelStatus.TabIndex = 9
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xml"
        Me.SaveFileDialog1.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(670, 429)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonLoad)
        Me.Controls.Add(Me.ButtonAdvanced)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonRegister)
        Me.Controls.Add(Me.GroupBoxProxy)
        Me.Controls.Add(Me.GroupBoxNetwork)
        Me.Controls.Add(Me.GroupBoxChannel)
        Me.Controls.Add(Me.GroupBoxSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.Text = "RSS player setup"
        Me.GroupBoxProxy.ResumeLayout(False)
        Me.GroupBoxProxy.PerformLayout()
        Me.PanelFixed.ResumeLayout(False)
        Me.PanelFixed.PerformLayout()
        Me.GroupBoxNetwork.ResumeLayout(False)
        Me.GroupBoxNetwork.PerformLayout()
        Me.GroupBoxChannel.ResumeLayout(False)
        Me.GroupBoxChannel.PerformLayout()
        Me.GroupBoxSearch.ResumeLayout(False)
        CType(Me.NumericUpDownItemLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownUpdateInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxSearch As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAdapter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAdapter As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents ListBoxPlayers As System.Windows.Forms.ListBox
    Friend WithEvents GroupBoxChannel As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxChannel As System.Windows.Forms.ComboBox
    Friend WithEvents LabelURL As System.Windows.Forms.Label
    Friend WithEvents TextBoxURL As System.Windows.Forms.TextBox
    Friend WithEvents LabelItemLimit As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownItemLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelUpdateInterval As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownUpdateInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxSecond As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDhcp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFixed As System.Windows.Forms.RadioButton
    Friend WithEvents PanelFixed As System.Windows.Forms.Panel
    Friend WithEvents LabelIpAddress As System.Windows.Forms.Label
    Friend WithEvents TextBoxIpAddress As System.Windows.Forms.TextBox
    Friend WithEvents LabelNetMask As System.Windows.Forms.Label
    Friend WithEvents TextBoxNetMask As System.Windows.Forms.TextBox
    Friend WithEvents LabelGateway As System.Windows.Forms.Label
    Friend WithEvents TextBoxGateway As System.Windows.Forms.TextBox
    Friend WithEvents LabelNameServer As System.Windows.Forms.Label
    Friend WithEvents TextBoxNameServer As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxProxy As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxProxy As System.Windows.Forms.CheckBox
    Friend WithEvents LabelProxyAddress As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyAddress As System.Windows.Forms.TextBox
    Friend WithEvents LabelProxyPort As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownProxyPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxProxyAuth As System.Windows.Forms.CheckBox
    Friend WithEvents LabelProxyUserName As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyUserName As System.Windows.Forms.TextBox
    Friend WithEvents LabelProxyPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRegister As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonAdvanced As System.Windows.Forms.Button
    Friend WithEvents ButtonLoad As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class

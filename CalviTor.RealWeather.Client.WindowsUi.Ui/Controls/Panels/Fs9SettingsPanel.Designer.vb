Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fs9SettingsPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fs9SettingsPanel))
        Me.PanelBackground = New System.Windows.Forms.Panel()
        Me.LabelTitle = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PanelSettings = New System.Windows.Forms.Panel()
        Me.PanelVisibility = New System.Windows.Forms.Panel()
        Me.CheckLimitVisibility = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelLimitVisibility = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.TrackBarVisibilityLimit = New System.Windows.Forms.TrackBar()
        Me.CheckVisibilityControl = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelVisibilityControl = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LinkVisibility = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.LinkNetworkBridge = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.PanelNetworkBridge = New System.Windows.Forms.Panel()
        Me.PanelNetworkBridgeSettings = New System.Windows.Forms.Panel()
        Me.EditorSecondaryBridges = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Editors.NetworkBridgeListEditor()
        Me.LabelSecondaryBridgesInfo = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LabelSecondaryBridges = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.TextPort = New System.Windows.Forms.TextBox()
        Me.LabelPort = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LinkTestConnection = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.TextHost = New System.Windows.Forms.TextBox()
        Me.LabelHost = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LabelPrimaryBridgeInfo = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LabelPrimaryBridge = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.CheckUseNetworkBridge = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelUseNetworkBridge = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PanelAi = New System.Windows.Forms.Panel()
        Me.LabelLockRadius = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LabelLockRadiusInfo = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.TrackBarLockRadius = New System.Windows.Forms.TrackBar()
        Me.LinkAi = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.PanelSpecial = New System.Windows.Forms.Panel()
        Me.CheckResetAi = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelResetAi = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LinkSpecial = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.PanelEngine = New System.Windows.Forms.Panel()
        Me.CheckTransferTurbulence = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelTransferTurbulence = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.CheckTransferWinds = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
        Me.LabelTransferWinds = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PictureBoxSelection = New System.Windows.Forms.PictureBox()
        Me.PanelSeparator = New System.Windows.Forms.Panel()
        Me.LinkEngine = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.LinkNext = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.LinkPrevious = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.PanelBackground.SuspendLayout()
        Me.PanelSettings.SuspendLayout()
        Me.PanelVisibility.SuspendLayout()
        CType(Me.TrackBarVisibilityLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNetworkBridge.SuspendLayout()
        Me.PanelNetworkBridgeSettings.SuspendLayout()
        Me.PanelAi.SuspendLayout()
        CType(Me.TrackBarLockRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSpecial.SuspendLayout()
        Me.PanelEngine.SuspendLayout()
        CType(Me.PictureBoxSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.BackColor = System.Drawing.Color.White
        Me.PanelBackground.Controls.Add(Me.LabelTitle)
        Me.PanelBackground.Controls.Add(Me.PanelSettings)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(1, 1)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(926, 644)
        Me.PanelBackground.TabIndex = 3
        '
        'LabelTitle
        '
        Me.LabelTitle.AutoSize = True
        Me.LabelTitle.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LabelTitle.Location = New System.Drawing.Point(30, 30)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(269, 32)
        Me.LabelTitle.TabIndex = 3
        Me.LabelTitle.Text = "FS9 AI Settings"
        '
        'PanelSettings
        '
        Me.PanelSettings.Controls.Add(Me.PanelVisibility)
        Me.PanelSettings.Controls.Add(Me.LinkVisibility)
        Me.PanelSettings.Controls.Add(Me.LinkNetworkBridge)
        Me.PanelSettings.Controls.Add(Me.PanelNetworkBridge)
        Me.PanelSettings.Controls.Add(Me.PanelAi)
        Me.PanelSettings.Controls.Add(Me.LinkAi)
        Me.PanelSettings.Controls.Add(Me.PanelSpecial)
        Me.PanelSettings.Controls.Add(Me.LinkSpecial)
        Me.PanelSettings.Controls.Add(Me.PanelEngine)
        Me.PanelSettings.Controls.Add(Me.PictureBoxSelection)
        Me.PanelSettings.Controls.Add(Me.PanelSeparator)
        Me.PanelSettings.Controls.Add(Me.LinkEngine)
        Me.PanelSettings.Controls.Add(Me.LinkNext)
        Me.PanelSettings.Controls.Add(Me.LinkPrevious)
        Me.PanelSettings.Location = New System.Drawing.Point(25, 78)
        Me.PanelSettings.Name = "PanelSettings"
        Me.PanelSettings.Size = New System.Drawing.Size(882, 465)
        Me.PanelSettings.TabIndex = 4
        '
        'PanelVisibility
        '
        Me.PanelVisibility.Controls.Add(Me.CheckLimitVisibility)
        Me.PanelVisibility.Controls.Add(Me.LabelLimitVisibility)
        Me.PanelVisibility.Controls.Add(Me.TrackBarVisibilityLimit)
        Me.PanelVisibility.Controls.Add(Me.CheckVisibilityControl)
        Me.PanelVisibility.Controls.Add(Me.LabelVisibilityControl)
        Me.PanelVisibility.Location = New System.Drawing.Point(141, 308)
        Me.PanelVisibility.Name = "PanelVisibility"
        Me.PanelVisibility.Size = New System.Drawing.Size(47, 39)
        Me.PanelVisibility.TabIndex = 39
        Me.PanelVisibility.Visible = False
        '
        'CheckLimitVisibility
        '
        Me.CheckLimitVisibility.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckLimitVisibility.ForeColor = System.Drawing.Color.DimGray
        Me.CheckLimitVisibility.Location = New System.Drawing.Point(0, 92)
        Me.CheckLimitVisibility.Name = "CheckLimitVisibility"
        Me.CheckLimitVisibility.Size = New System.Drawing.Size(278, 25)
        Me.CheckLimitVisibility.TabIndex = 39
        Me.CheckLimitVisibility.Text = "Limit maximum visibility to "
        Me.CheckLimitVisibility.UseVisualStyleBackColor = True
        '
        'LabelLimitVisibility
        '
        Me.LabelLimitVisibility.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLimitVisibility.ForeColor = System.Drawing.Color.Gray
        Me.LabelLimitVisibility.Location = New System.Drawing.Point(17, 117)
        Me.LabelLimitVisibility.Name = "LabelLimitVisibility"
        Me.LabelLimitVisibility.Size = New System.Drawing.Size(553, 43)
        Me.LabelLimitVisibility.TabIndex = 38
        Me.LabelLimitVisibility.Text = "Maximum visibility as seen through manually dialed weather settings (nm)."
        '
        'TrackBarVisibilityLimit
        '
        Me.TrackBarVisibilityLimit.Enabled = False
        Me.TrackBarVisibilityLimit.LargeChange = 2
        Me.TrackBarVisibilityLimit.Location = New System.Drawing.Point(284, 89)
        Me.TrackBarVisibilityLimit.Maximum = 30
        Me.TrackBarVisibilityLimit.Minimum = 8
        Me.TrackBarVisibilityLimit.Name = "TrackBarVisibilityLimit"
        Me.TrackBarVisibilityLimit.Size = New System.Drawing.Size(289, 45)
        Me.TrackBarVisibilityLimit.TabIndex = 40
        Me.TrackBarVisibilityLimit.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBarVisibilityLimit.Value = 24
        '
        'CheckVisibilityControl
        '
        Me.CheckVisibilityControl.AutoSize = True
        Me.CheckVisibilityControl.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckVisibilityControl.ForeColor = System.Drawing.Color.DimGray
        Me.CheckVisibilityControl.Location = New System.Drawing.Point(0, 0)
        Me.CheckVisibilityControl.Name = "CheckVisibilityControl"
        Me.CheckVisibilityControl.Size = New System.Drawing.Size(335, 25)
        Me.CheckVisibilityControl.TabIndex = 28
        Me.CheckVisibilityControl.Text = "Apply visibility settings from dialed weather"
        Me.CheckVisibilityControl.UseVisualStyleBackColor = True
        '
        'LabelVisibilityControl
        '
        Me.LabelVisibilityControl.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVisibilityControl.ForeColor = System.Drawing.Color.Gray
        Me.LabelVisibilityControl.Location = New System.Drawing.Point(17, 25)
        Me.LabelVisibilityControl.Name = "LabelVisibilityControl"
        Me.LabelVisibilityControl.Size = New System.Drawing.Size(547, 57)
        Me.LabelVisibilityControl.TabIndex = 27
        Me.LabelVisibilityControl.Text = "Please note that, even if this option is disabled, FS9 will use the visibility s" &
    "ettings you dial directly in the base FS9 engine."
        '
        'LinkVisibility
        '
        Me.LinkVisibility.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkVisibility.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkVisibility.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkVisibility.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkVisibility.LinkColor = System.Drawing.Color.DimGray
        Me.LinkVisibility.Location = New System.Drawing.Point(13, 32)
        Me.LinkVisibility.Name = "LinkVisibility"
        Me.LinkVisibility.Size = New System.Drawing.Size(204, 21)
        Me.LinkVisibility.TabIndex = 44
        Me.LinkVisibility.TabStop = True
        Me.LinkVisibility.Text = "Visibility..."
        Me.LinkVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkVisibility.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'LinkNetworkBridge
        '
        Me.LinkNetworkBridge.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkNetworkBridge.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkNetworkBridge.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkNetworkBridge.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkNetworkBridge.LinkColor = System.Drawing.Color.DimGray
        Me.LinkNetworkBridge.Location = New System.Drawing.Point(13, 116)
        Me.LinkNetworkBridge.Name = "LinkNetworkBridge"
        Me.LinkNetworkBridge.Size = New System.Drawing.Size(204, 21)
        Me.LinkNetworkBridge.TabIndex = 43
        Me.LinkNetworkBridge.TabStop = True
        Me.LinkNetworkBridge.Text = "Network bridges..."
        Me.LinkNetworkBridge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkNetworkBridge.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'PanelNetworkBridge
        '
        Me.PanelNetworkBridge.Controls.Add(Me.PanelNetworkBridgeSettings)
        Me.PanelNetworkBridge.Controls.Add(Me.CheckUseNetworkBridge)
        Me.PanelNetworkBridge.Controls.Add(Me.LabelUseNetworkBridge)
        Me.PanelNetworkBridge.Location = New System.Drawing.Point(265, 7)
        Me.PanelNetworkBridge.Name = "PanelNetworkBridge"
        Me.PanelNetworkBridge.Size = New System.Drawing.Size(610, 425)
        Me.PanelNetworkBridge.TabIndex = 42
        Me.PanelNetworkBridge.Visible = False
        '
        'PanelNetworkBridgeSettings
        '
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.EditorSecondaryBridges)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelSecondaryBridgesInfo)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelSecondaryBridges)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.TextPort)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelPort)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LinkTestConnection)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.TextHost)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelHost)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelPrimaryBridgeInfo)
        Me.PanelNetworkBridgeSettings.Controls.Add(Me.LabelPrimaryBridge)
        Me.PanelNetworkBridgeSettings.Location = New System.Drawing.Point(34, 77)
        Me.PanelNetworkBridgeSettings.Name = "PanelNetworkBridgeSettings"
        Me.PanelNetworkBridgeSettings.Size = New System.Drawing.Size(543, 334)
        Me.PanelNetworkBridgeSettings.TabIndex = 64
        '
        'EditorSecondaryBridges
        '
        Me.EditorSecondaryBridges.BackColor = System.Drawing.Color.White
        Me.EditorSecondaryBridges.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.EditorSecondaryBridges.ForeColor = System.Drawing.Color.DimGray
        Me.EditorSecondaryBridges.Location = New System.Drawing.Point(8, 196)
        Me.EditorSecondaryBridges.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EditorSecondaryBridges.Name = "EditorSecondaryBridges"
        Me.EditorSecondaryBridges.Size = New System.Drawing.Size(534, 124)
        Me.EditorSecondaryBridges.TabIndex = 58
        '
        'LabelSecondaryBridgesInfo
        '
        Me.LabelSecondaryBridgesInfo.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSecondaryBridgesInfo.ForeColor = System.Drawing.Color.Gray
        Me.LabelSecondaryBridgesInfo.Location = New System.Drawing.Point(3, 155)
        Me.LabelSecondaryBridgesInfo.Name = "LabelSecondaryBridgesInfo"
        Me.LabelSecondaryBridgesInfo.Size = New System.Drawing.Size(542, 47)
        Me.LabelSecondaryBridgesInfo.TabIndex = 57
        Me.LabelSecondaryBridgesInfo.Text = "Please use the field above to enter the hosts (use their IP or DNS names) of the " &
    "networks bridges for any other network in case you use more than one network bri" &
    "dge."
        '
        'LabelSecondaryBridges
        '
        Me.LabelSecondaryBridges.AutoSize = True
        Me.LabelSecondaryBridges.Font = New System.Drawing.Font("Segoe UI Light", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSecondaryBridges.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LabelSecondaryBridges.Location = New System.Drawing.Point(2, 135)
        Me.LabelSecondaryBridges.Name = "LabelSecondaryBridges"
        Me.LabelSecondaryBridges.Size = New System.Drawing.Size(355, 20)
        Me.LabelSecondaryBridges.TabIndex = 56
        Me.LabelSecondaryBridges.Text = "Additional network bridge(s) for other network(s)..."
        '
        'TextPort
        '
        Me.TextPort.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.TextPort.ForeColor = System.Drawing.Color.DimGray
        Me.TextPort.Location = New System.Drawing.Point(273, 75)
        Me.TextPort.Name = "TextPort"
        Me.TextPort.Size = New System.Drawing.Size(74, 25)
        Me.TextPort.TabIndex = 54
        Me.TextPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelPort
        '
        Me.LabelPort.AutoSize = True
        Me.LabelPort.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.LabelPort.ForeColor = System.Drawing.Color.DimGray
        Me.LabelPort.Location = New System.Drawing.Point(233, 77)
        Me.LabelPort.Name = "LabelPort"
        Me.LabelPort.Size = New System.Drawing.Size(88, 19)
        Me.LabelPort.TabIndex = 55
        Me.LabelPort.Text = "Network port:"
        '
        'LinkTestConnection
        '
        Me.LinkTestConnection.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkTestConnection.AutoSize = True
        Me.LinkTestConnection.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkTestConnection.Font = New System.Drawing.Font("Segoe UI Light", 9.0!)
        Me.LinkTestConnection.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkTestConnection.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkTestConnection.Location = New System.Drawing.Point(3, 102)
        Me.LinkTestConnection.Name = "LinkTestConnection"
        Me.LinkTestConnection.Size = New System.Drawing.Size(316, 15)
        Me.LinkTestConnection.TabIndex = 44
        Me.LinkTestConnection.TabStop = True
        Me.LinkTestConnection.Text = "Check connection with network bridge"
        Me.LinkTestConnection.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LinkTestConnection.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'TextHost
        '
        Me.TextHost.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.TextHost.ForeColor = System.Drawing.Color.DimGray
        Me.TextHost.Location = New System.Drawing.Point(62, 76)
        Me.TextHost.Name = "TextHost"
        Me.TextHost.Size = New System.Drawing.Size(152, 25)
        Me.TextHost.TabIndex = 45
        Me.TextHost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelHost
        '
        Me.LabelHost.AutoSize = True
        Me.LabelHost.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.LabelHost.ForeColor = System.Drawing.Color.DimGray
        Me.LabelHost.Location = New System.Drawing.Point(1, 78)
        Me.LabelHost.Name = "LabelHost"
        Me.LabelHost.Size = New System.Drawing.Size(89, 19)
        Me.LabelHost.TabIndex = 53
        Me.LabelHost.Text = "Network host:"
        '
        'LabelPrimaryBridgeInfo
        '
        Me.LabelPrimaryBridgeInfo.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrimaryBridgeInfo.ForeColor = System.Drawing.Color.Gray
        Me.LabelPrimaryBridgeInfo.Location = New System.Drawing.Point(1, 20)
        Me.LabelPrimaryBridgeInfo.Name = "LabelPrimaryBridgeInfo"
        Me.LabelPrimaryBridgeInfo.Size = New System.Drawing.Size(542, 60)
        Me.LabelPrimaryBridgeInfo.TabIndex = 51
        Me.LabelPrimaryBridgeInfo.Text = "The network bridge connects to your simulation via a network connection so that d" &
    "ata can be processed. The network bridge must me manually installed and startup."
        '
        'LabelPrimaryBridge
        '
        Me.LabelPrimaryBridge.AutoSize = True
        Me.LabelPrimaryBridge.Font = New System.Drawing.Font("Segoe UI Light", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrimaryBridge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LabelPrimaryBridge.Location = New System.Drawing.Point(0, 0)
        Me.LabelPrimaryBridge.Name = "LabelPrimaryBridge"
        Me.LabelPrimaryBridge.Size = New System.Drawing.Size(337, 20)
        Me.LabelPrimaryBridge.TabIndex = 48
        Me.LabelPrimaryBridge.Text = "Primary network bridge for local simulation..."
        '
        'CheckUseNetworkBridge
        '
        Me.CheckUseNetworkBridge.AutoSize = True
        Me.CheckUseNetworkBridge.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckUseNetworkBridge.ForeColor = System.Drawing.Color.DimGray
        Me.CheckUseNetworkBridge.Location = New System.Drawing.Point(0, 4)
        Me.CheckUseNetworkBridge.Name = "CheckUseNetworkBridge"
        Me.CheckUseNetworkBridge.Size = New System.Drawing.Size(340, 25)
        Me.CheckUseNetworkBridge.TabIndex = 63
        Me.CheckUseNetworkBridge.Text = "Activate network bridge on local desktop"
        Me.CheckUseNetworkBridge.UseVisualStyleBackColor = True
        '
        'LabelUseNetworkBridge
        '
        Me.LabelUseNetworkBridge.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUseNetworkBridge.ForeColor = System.Drawing.Color.Gray
        Me.LabelUseNetworkBridge.Location = New System.Drawing.Point(-3, 27)
        Me.LabelUseNetworkBridge.Name = "LabelUseNetworkBridge"
        Me.LabelUseNetworkBridge.Size = New System.Drawing.Size(580, 47)
        Me.LabelUseNetworkBridge.TabIndex = 59
        Me.LabelUseNetworkBridge.Text = "Using network bridges on your desktop is the preferable usage if you have a faste" &
    "r machine. This allows you to circumvent all current FS9 addon compatibility pro" &
    "blems."
        '
        'PanelAi
        '
        Me.PanelAi.Controls.Add(Me.LabelLockRadius)
        Me.PanelAi.Controls.Add(Me.LabelLockRadiusInfo)
        Me.PanelAi.Controls.Add(Me.TrackBarLockRadius)
        Me.PanelAi.Location = New System.Drawing.Point(17, 180)
        Me.PanelAi.Name = "PanelAi"
        Me.PanelAi.Size = New System.Drawing.Size(102, 21)
        Me.PanelAi.TabIndex = 41
        Me.PanelAi.Visible = False
        '
        'LabelLockRadius
        '
        Me.LabelLockRadius.AutoSize = True
        Me.LabelLockRadius.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LabelLockRadius.ForeColor = System.Drawing.Color.DimGray
        Me.LabelLockRadius.Location = New System.Drawing.Point(16, -1)
        Me.LabelLockRadius.Name = "LabelLockRadius"
        Me.LabelLockRadius.Size = New System.Drawing.Size(309, 21)
        Me.LabelLockRadius.TabIndex = 26
        Me.LabelLockRadius.Text = "Adjust AI lock weather region radius to "
        '
        'LabelLockRadiusInfo
        '
        Me.LabelLockRadiusInfo.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLockRadiusInfo.ForeColor = System.Drawing.Color.Gray
        Me.LabelLockRadiusInfo.Location = New System.Drawing.Point(17, 25)
        Me.LabelLockRadiusInfo.Name = "LabelLockRadiusInfo"
        Me.LabelLockRadiusInfo.Size = New System.Drawing.Size(570, 164)
        Me.LabelLockRadiusInfo.TabIndex = 20
        Me.LabelLockRadiusInfo.Text = "To ensure optimum performance, FS9 Ai lock radius can be adjusted. Please note th" &
    "at when you increase this value, update intervals will increase. We recommend th" &
    "is to be set at 20nm for a stable framerate, however you can change it down to " &
    "5nm for a highly accurate AI traffic experience."
        '
        'TrackBarLockRadius
        '
        Me.TrackBarLockRadius.LargeChange = 2
        Me.TrackBarLockRadius.Location = New System.Drawing.Point(281, -4)
        Me.TrackBarLockRadius.Maximum = 20
        Me.TrackBarLockRadius.Name = "TrackBarLockRadius"
        Me.TrackBarLockRadius.Size = New System.Drawing.Size(304, 45)
        Me.TrackBarLockRadius.TabIndex = 38
        Me.TrackBarLockRadius.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBarLockRadius.Value = 20
        '
        'LinkAi
        '
        Me.LinkAi.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkAi.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkAi.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkAi.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkAi.LinkColor = System.Drawing.Color.DimGray
        Me.LinkAi.Location = New System.Drawing.Point(13, 4)
        Me.LinkAi.Name = "LinkAi"
        Me.LinkAi.Size = New System.Drawing.Size(204, 21)
        Me.LinkAi.TabIndex = 40
        Me.LinkAi.TabStop = True
        Me.LinkAi.Text = "AI settings..."
        Me.LinkAi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkAi.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'PanelSpecial
        '
        Me.PanelSpecial.Controls.Add(Me.CheckResetAi)
        Me.PanelSpecial.Controls.Add(Me.LabelResetAi)
        Me.PanelSpecial.Location = New System.Drawing.Point(17, 207)
        Me.PanelSpecial.Name = "PanelSpecial"
        Me.PanelSpecial.Size = New System.Drawing.Size(47, 37)
        Me.PanelSpecial.TabIndex = 38
        Me.PanelSpecial.Visible = False
        '
        'CheckResetAi
        '
        Me.CheckResetAi.AutoSize = True
        Me.CheckResetAi.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckResetAi.ForeColor = System.Drawing.Color.DimGray
        Me.CheckResetAi.Location = New System.Drawing.Point(0, 0)
        Me.CheckResetAi.Name = "CheckResetAi"
        Me.CheckResetAi.Size = New System.Drawing.Size(241, 25)
        Me.CheckResetAi.TabIndex = 28
        Me.CheckResetAi.Text = "Ignore AI traffic collisions"
        Me.CheckResetAi.UseVisualStyleBackColor = True
        '
        'LabelResetAi
        '
        Me.LabelResetAi.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResetAi.ForeColor = System.Drawing.Color.Gray
        Me.LabelResetAi.Location = New System.Drawing.Point(17, 25)
        Me.LabelResetAi.Name = "LabelResetAi"
        Me.LabelResetAi.Size = New System.Drawing.Size(547, 178)
        Me.LabelResetAi.TabIndex = 27
        Me.LabelResetAi.Text = "FS9 can ignore AI traffic generated from Scruffys AI Traffic series free of charg" &
    "e. Simply transfer the traffic profile, activate FS9 AI settings, activate Auto " &
    "Delete AI Traffic on takeoff failure / reroute and you can enjoy free AI traffic" &
    " creation."
        '
        'LinkSpecial
        '
        Me.LinkSpecial.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkSpecial.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkSpecial.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkSpecial.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkSpecial.LinkColor = System.Drawing.Color.DimGray
        Me.LinkSpecial.Location = New System.Drawing.Point(13, 88)
        Me.LinkSpecial.Name = "LinkSpecial"
        Me.LinkSpecial.Size = New System.Drawing.Size(204, 21)
        Me.LinkSpecial.TabIndex = 37
        Me.LinkSpecial.TabStop = True
        Me.LinkSpecial.Text = "Special settings..."
        Me.LinkSpecial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkSpecial.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'PanelEngine
        '
        Me.PanelEngine.Controls.Add(Me.CheckTransferTurbulence)
        Me.PanelEngine.Controls.Add(Me.LabelTransferTurbulence)
        Me.PanelEngine.Controls.Add(Me.CheckTransferWinds)
        Me.PanelEngine.Controls.Add(Me.LabelTransferWinds)
        Me.PanelEngine.Location = New System.Drawing.Point(8, 379)
        Me.PanelEngine.Name = "PanelEngine"
        Me.PanelEngine.Size = New System.Drawing.Size(56, 28)
        Me.PanelEngine.TabIndex = 35
        Me.PanelEngine.Visible = False
        '
        'CheckTransferTurbulence
        '
        Me.CheckTransferTurbulence.AutoSize = True
        Me.CheckTransferTurbulence.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckTransferTurbulence.ForeColor = System.Drawing.Color.DimGray
        Me.CheckTransferTurbulence.Location = New System.Drawing.Point(0, 75)
        Me.CheckTransferTurbulence.Name = "CheckTransferTurbulence"
        Me.CheckTransferTurbulence.Size = New System.Drawing.Size(320, 25)
        Me.CheckTransferTurbulence.TabIndex = 25
        Me.CheckTransferTurbulence.Text = "Remove AI only situated in high traffic airports"
        Me.CheckTransferTurbulence.UseVisualStyleBackColor = True
        '
        'LabelTransferTurbulence
        '
        Me.LabelTransferTurbulence.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTransferTurbulence.ForeColor = System.Drawing.Color.Gray
        Me.LabelTransferTurbulence.Location = New System.Drawing.Point(16, 99)
        Me.LabelTransferTurbulence.Name = "LabelTransferTurbulence"
        Me.LabelTransferTurbulence.Size = New System.Drawing.Size(551, 64)
        Me.LabelTransferTurbulence.TabIndex = 24
        Me.LabelTransferTurbulence.Text = "Useful if you suffer from low framerate when generating AI traffic. Some small, de" &
    "tailed airports like Portofino McFarland do not feature ATC and jams may occur."
        '
        'CheckTransferWinds
        '
        Me.CheckTransferWinds.AutoSize = True
        Me.CheckTransferWinds.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.CheckTransferWinds.ForeColor = System.Drawing.Color.DimGray
        Me.CheckTransferWinds.Location = New System.Drawing.Point(0, 0)
        Me.CheckTransferWinds.Name = "CheckTransferWinds"
        Me.CheckTransferWinds.Size = New System.Drawing.Size(407, 25)
        Me.CheckTransferWinds.TabIndex = 21
        Me.CheckTransferWinds.Text = "Transfer high altitude winds and temperatures to FS9"
        Me.CheckTransferWinds.UseVisualStyleBackColor = True
        '
        'LabelTransferWinds
        '
        Me.LabelTransferWinds.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTransferWinds.ForeColor = System.Drawing.Color.Gray
        Me.LabelTransferWinds.Location = New System.Drawing.Point(16, 23)
        Me.LabelTransferWinds.Name = "LabelTransferWinds"
        Me.LabelTransferWinds.Size = New System.Drawing.Size(551, 52)
        Me.LabelTransferWinds.TabIndex = 20
        Me.LabelTransferWinds.Text = "If a weather profile is active, enabling this is highly recommended in order to " &
    "ensure smooth crosswind landings in FS9."
        '
        'PictureBoxSelection
        '
        Me.PictureBoxSelection.Image = CType(resources.GetObject("PictureBoxSelection.Image"), System.Drawing.Image)
        Me.PictureBoxSelection.Location = New System.Drawing.Point(2, 37)
        Me.PictureBoxSelection.Name = "PictureBoxSelection"
        Me.PictureBoxSelection.Size = New System.Drawing.Size(7, 12)
        Me.PictureBoxSelection.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxSelection.TabIndex = 33
        Me.PictureBoxSelection.TabStop = False
        '
        'PanelSeparator
        '
        Me.PanelSeparator.BackColor = System.Drawing.Color.DarkGray
        Me.PanelSeparator.Location = New System.Drawing.Point(244, 7)
        Me.PanelSeparator.Name = "PanelSeparator"
        Me.PanelSeparator.Size = New System.Drawing.Size(1, 400)
        Me.PanelSeparator.TabIndex = 32
        '
        'LinkEngine
        '
        Me.LinkEngine.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkEngine.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkEngine.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkEngine.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkEngine.LinkColor = System.Drawing.Color.DimGray
        Me.LinkEngine.Location = New System.Drawing.Point(13, 60)
        Me.LinkEngine.Name = "LinkEngine"
        Me.LinkEngine.Size = New System.Drawing.Size(204, 21)
        Me.LinkEngine.TabIndex = 30
        Me.LinkEngine.TabStop = True
        Me.LinkEngine.Text = "FS9 engine..."
        Me.LinkEngine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkEngine.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'LinkNext
        '
        Me.LinkNext.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkNext.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkNext.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkNext.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkNext.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkNext.Location = New System.Drawing.Point(736, 435)
        Me.LinkNext.Name = "LinkNext"
        Me.LinkNext.Size = New System.Drawing.Size(139, 21)
        Me.LinkNext.TabIndex = 21
        Me.LinkNext.TabStop = True
        Me.LinkNext.Text = "Next step..."
        Me.LinkNext.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LinkNext.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'LinkPrevious
        '
        Me.LinkPrevious.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkPrevious.AutoSize = True
        Me.LinkPrevious.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkPrevious.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.LinkPrevious.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkPrevious.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkPrevious.Location = New System.Drawing.Point(-4, 435)
        Me.LinkPrevious.Name = "LinkPrevious"
        Me.LinkPrevious.Size = New System.Drawing.Size(139, 21)
        Me.LinkPrevious.TabIndex = 8
        Me.LinkPrevious.TabStop = True
        Me.LinkPrevious.Text = "Previous step..."
        Me.LinkPrevious.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'Fs9SettingsPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Fs9SettingsPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(928, 646)
        Me.PanelBackground.ResumeLayout(False)
        Me.PanelBackground.PerformLayout()
        Me.PanelSettings.ResumeLayout(False)
        Me.PanelSettings.PerformLayout()
        Me.PanelVisibility.ResumeLayout(False)
        Me.PanelVisibility.PerformLayout()
        CType(Me.TrackBarVisibilityLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNetworkBridge.ResumeLayout(False)
        Me.PanelNetworkBridge.PerformLayout()
        Me.PanelNetworkBridgeSettings.ResumeLayout(False)
        Me.PanelNetworkBridgeSettings.PerformLayout()
        Me.PanelAi.ResumeLayout(False)
        Me.PanelAi.PerformLayout()
        CType(Me.TrackBarLockRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSpecial.ResumeLayout(False)
        Me.PanelSpecial.PerformLayout()
        Me.PanelEngine.ResumeLayout(False)
        Me.PanelEngine.PerformLayout()
        CType(Me.PictureBoxSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelBackground As Panel
    Friend WithEvents LabelTitle As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PanelSettings As Panel
    Friend WithEvents LinkPrevious As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents LinkNext As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents LinkEngine As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PanelSeparator As Panel
    Friend WithEvents PictureBoxSelection As PictureBox
    Friend WithEvents PanelEngine As Panel
    Friend WithEvents CheckTransferTurbulence As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelTransferTurbulence As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CheckTransferWinds As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelTransferWinds As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LinkSpecial As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PanelSpecial As Panel
    Friend WithEvents CheckResetAi As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelResetAi As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LinkAi As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PanelAi As Panel
    Friend WithEvents LabelLockRadius As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LabelLockRadiusInfo As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TrackBarLockRadius As TrackBar
    Friend WithEvents LinkNetworkBridge As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PanelNetworkBridge As Panel
    Friend WithEvents LinkVisibility As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PanelVisibility As Panel
    Friend WithEvents CheckVisibilityControl As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelVisibilityControl As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CheckLimitVisibility As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelLimitVisibility As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TrackBarVisibilityLimit As TrackBar
    Friend WithEvents CheckUseNetworkBridge As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
    Friend WithEvents LabelUseNetworkBridge As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PanelNetworkBridgeSettings As Panel
    Friend WithEvents EditorSecondaryBridges As Client.WindowsUi.Ui.Controls.Editors.NetworkBridgeListEditor
    Friend WithEvents LabelSecondaryBridgesInfo As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LabelSecondaryBridges As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TextPort As TextBox
    Friend WithEvents LabelPort As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LinkTestConnection As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents TextHost As TextBox
    Friend WithEvents LabelHost As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LabelPrimaryBridgeInfo As Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LabelPrimaryBridge As Library.Common.Ui.Controls.Texts.LocalizedLabel
End Class
End Namespace

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.WeatherMenu = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.DownloadWeatherItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.LoadWeatherItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.WeatherSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.StartEngineItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.StopEngineItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.ExitSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.SimulatorMenu = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.SettingsMenu = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.GeneralSettingsItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.Fs9SettingsItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.XPlaneSettingsItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.EspTestItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.HelpMenu = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.CheckForUpdatesItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.PurchaseItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.AboutItem = New CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem()
        Me.MainStatus = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContentPnl = New System.Windows.Forms.Panel()
        Me.LiveWeatherPnl = New System.Windows.Forms.Panel()
        Me.SituationPnl = New CalviTor.RealWeather.Library.Common.Ui.Controls.Panels.WeatherSituationPanel()
        Me.WeatherMapCtl = New CalviTor.RealWeather.Library.Common.Ui.Controls.Mapping.WeatherMap()
        Me.StartUpPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.StartUpPanel()
        Me.DownloadWeatherPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.DownloadWeatherPanel()
        Me.DownloadUpdatePnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.DownloadUpdatePanel()
        Me.GeneralSettingsPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.GeneralSettingsPanel()
        Me.Fs9SettingsPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Fs9SettingsPanel()
        Me.XPlaneSettingsPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.XPlaneSettingsPanel()
        Me.Purchase1Pnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase1Panel()
        Me.Purchase2Pnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase2Panel()
        Me.Purchase3Pnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase3Panel()
        Me.AboutPnl = New CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.AboutPanel()
        Me.MainMenu.SuspendLayout()
        Me.MainStatus.SuspendLayout()
        Me.ContentPnl.SuspendLayout()
        Me.LiveWeatherPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WeatherMenu, Me.SimulatorMenu, Me.SettingsMenu, Me.HelpMenu})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(943, 24)
        Me.MainMenu.TabIndex = 0
        '
        'WeatherMenu
        '
        Me.WeatherMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadWeatherItem, Me.LoadWeatherItem, Me.WeatherSeparator, Me.StartEngineItem, Me.StopEngineItem, Me.ExitSeparator, Me.ExitItem})
        Me.WeatherMenu.Name = "WeatherMenu"
        Me.WeatherMenu.Text = "&Weather"
        '
        'DownloadWeatherItem
        '
        Me.DownloadWeatherItem.Name = "DownloadWeatherItem"
        Me.DownloadWeatherItem.Text = "&Download weather"
        '
        'LoadWeatherItem
        '
        Me.LoadWeatherItem.Name = "LoadWeatherItem"
        Me.LoadWeatherItem.Text = "&Load the last downloaded weather"
        '
        'WeatherSeparator
        '
        Me.WeatherSeparator.Name = "WeatherSeparator"
        '
        'StartEngineItem
        '
        Me.StartEngineItem.Name = "StartEngineItem"
        Me.StartEngineItem.Text = "&Start weather injection"
        '
        'StopEngineItem
        '
        Me.StopEngineItem.Name = "StopEngineItem"
        Me.StopEngineItem.Text = "S&top weather injection"
        '
        'ExitSeparator
        '
        Me.ExitSeparator.Name = "ExitSeparator"
        '
        'ExitItem
        '
        Me.ExitItem.Name = "ExitItem"
        Me.ExitItem.Text = "E&xit"
        '
        'SimulatorMenu
        '
        Me.SimulatorMenu.Name = "SimulatorMenu"
        Me.SimulatorMenu.Text = "&Simulator"
        '
        'SettingsMenu
        '
        Me.SettingsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralSettingsItem, Me.Fs9SettingsItem, Me.XPlaneSettingsItem, Me.EspTestItem})
        Me.SettingsMenu.Name = "SettingsMenu"
        Me.SettingsMenu.Text = "S&ettings"
        '
        'GeneralSettingsItem
        '
        Me.GeneralSettingsItem.Name = "GeneralSettingsItem"
        Me.GeneralSettingsItem.Text = "&General settings..."
        '
        'Fs9SettingsItem
        '
        Me.Fs9SettingsItem.Name = "Fs9SettingsItem"
        Me.Fs9SettingsItem.Text = "&Flight Simulator 2004 settings..."
        '
        'XPlaneSettingsItem
        '
        Me.XPlaneSettingsItem.Name = "XPlaneSettingsItem"
        Me.XPlaneSettingsItem.Text = "&X-Plane settings..."
        '
        'EspTestItem
        '
        Me.EspTestItem.Name = "EspTestItem"
        Me.EspTestItem.Text = "&ESP connection test..."
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesItem, Me.PurchaseItem, Me.AboutItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "&Help"
        '
        'CheckForUpdatesItem
        '
        Me.CheckForUpdatesItem.Name = "CheckForUpdatesItem"
        Me.CheckForUpdatesItem.Text = "&Check for updates"
        '
        'PurchaseItem
        '
        Me.PurchaseItem.Name = "PurchaseItem"
        Me.PurchaseItem.Text = "&Purchase..."
        '
        'AboutItem
        '
        Me.AboutItem.Name = "AboutItem"
        Me.AboutItem.Text = "&About..."
        '
        'MainStatus
        '
        Me.MainStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.MainStatus.Location = New System.Drawing.Point(0, 671)
        Me.MainStatus.Name = "MainStatus"
        Me.MainStatus.Size = New System.Drawing.Size(943, 22)
        Me.MainStatus.TabIndex = 2
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Spring = True
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusLabel.Text = "Ready"
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.LiveWeatherPnl, Me.StartUpPnl, Me.DownloadWeatherPnl, Me.DownloadUpdatePnl, Me.GeneralSettingsPnl, Me.Fs9SettingsPnl, Me.XPlaneSettingsPnl, Me.Purchase1Pnl, Me.Purchase2Pnl, Me.Purchase3Pnl, Me.AboutPnl})
        Me.ContentPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPnl.Location = New System.Drawing.Point(0, 24)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(943, 647)
        Me.ContentPnl.TabIndex = 1
        '
        'LiveWeatherPnl
        '
        Me.LiveWeatherPnl.Controls.Add(Me.SituationPnl)
        Me.LiveWeatherPnl.Controls.Add(Me.WeatherMapCtl)
        Me.LiveWeatherPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LiveWeatherPnl.Name = "LiveWeatherPnl"
        Me.LiveWeatherPnl.Visible = False
        '
        'WeatherMapCtl
        '
        Me.WeatherMapCtl.BackColor = System.Drawing.Color.White
        Me.WeatherMapCtl.Dock = System.Windows.Forms.DockStyle.Top
        Me.WeatherMapCtl.MapMode = CalviTor.RealWeather.Library.Common.Ui.Controls.Mapping.WeatherMapMode.Satellite
        Me.WeatherMapCtl.Name = "WeatherMapCtl"
        Me.WeatherMapCtl.Size = New System.Drawing.Size(943, 310)
        '
        'SituationPnl
        '
        Me.SituationPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SituationPnl.Name = "SituationPnl"
        '
        'StartUpPnl
        '
        Me.StartUpPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartUpPnl.Name = "StartUpPnl"
        Me.StartUpPnl.Visible = False
        '
        'DownloadWeatherPnl
        '
        Me.DownloadWeatherPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DownloadWeatherPnl.Name = "DownloadWeatherPnl"
        Me.DownloadWeatherPnl.Visible = False
        '
        'DownloadUpdatePnl
        '
        Me.DownloadUpdatePnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DownloadUpdatePnl.Name = "DownloadUpdatePnl"
        Me.DownloadUpdatePnl.Visible = False
        '
        'GeneralSettingsPnl
        '
        Me.GeneralSettingsPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GeneralSettingsPnl.Name = "GeneralSettingsPnl"
        Me.GeneralSettingsPnl.Visible = False
        '
        'Fs9SettingsPnl
        '
        Me.Fs9SettingsPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Fs9SettingsPnl.Name = "Fs9SettingsPnl"
        Me.Fs9SettingsPnl.Visible = False
        '
        'XPlaneSettingsPnl
        '
        Me.XPlaneSettingsPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XPlaneSettingsPnl.Name = "XPlaneSettingsPnl"
        Me.XPlaneSettingsPnl.Visible = False
        '
        'Purchase1Pnl
        '
        Me.Purchase1Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Purchase1Pnl.Name = "Purchase1Pnl"
        Me.Purchase1Pnl.Visible = False
        '
        'Purchase2Pnl
        '
        Me.Purchase2Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Purchase2Pnl.Name = "Purchase2Pnl"
        Me.Purchase2Pnl.Visible = False
        '
        'Purchase3Pnl
        '
        Me.Purchase3Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Purchase3Pnl.Name = "Purchase3Pnl"
        Me.Purchase3Pnl.Visible = False
        '
        'AboutPnl
        '
        Me.AboutPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AboutPnl.Name = "AboutPnl"
        Me.AboutPnl.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(943, 693)
        Me.Controls.Add(Me.ContentPnl)
        Me.Controls.Add(Me.MainStatus)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RealWeather Client"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.MainStatus.ResumeLayout(False)
        Me.MainStatus.PerformLayout()
        Me.ContentPnl.ResumeLayout(False)
        Me.LiveWeatherPnl.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents WeatherMenu As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents DownloadWeatherItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents LoadWeatherItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents WeatherSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StartEngineItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents StopEngineItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents ExitSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents SimulatorMenu As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents SettingsMenu As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents GeneralSettingsItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents Fs9SettingsItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents XPlaneSettingsItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents EspTestItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents HelpMenu As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents CheckForUpdatesItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents PurchaseItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents AboutItem As CalviTor.RealWeather.Library.Common.Ui.Controls.Tools.LocalizedMenuItem
    Friend WithEvents MainStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents LiveWeatherPnl As System.Windows.Forms.Panel
    Friend WithEvents SituationPnl As CalviTor.RealWeather.Library.Common.Ui.Controls.Panels.WeatherSituationPanel
    Friend WithEvents WeatherMapCtl As CalviTor.RealWeather.Library.Common.Ui.Controls.Mapping.WeatherMap
    Friend WithEvents StartUpPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.StartUpPanel
    Friend WithEvents DownloadWeatherPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.DownloadWeatherPanel
    Friend WithEvents DownloadUpdatePnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.DownloadUpdatePanel
    Friend WithEvents GeneralSettingsPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.GeneralSettingsPanel
    Friend WithEvents Fs9SettingsPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Fs9SettingsPanel
    Friend WithEvents XPlaneSettingsPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.XPlaneSettingsPanel
    Friend WithEvents Purchase1Pnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase1Panel
    Friend WithEvents Purchase2Pnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase2Panel
    Friend WithEvents Purchase3Pnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase3Panel
    Friend WithEvents AboutPnl As CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.AboutPanel
End Class
End Namespace

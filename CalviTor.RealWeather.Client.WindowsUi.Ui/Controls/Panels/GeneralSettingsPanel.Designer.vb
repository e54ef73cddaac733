Namespace Controls.Panels

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class GeneralSettingsPanel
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

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.OuterPanel = New System.Windows.Forms.Panel()
            Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.InnerPanel = New System.Windows.Forms.Panel()
            Me.UpdateWeatherOnGroundCheckBox = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
            Me.UpdateWeatherDescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.EnableDataExchangeCheckBox = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
            Me.DataExchangeDescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.DataExchangeHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.RealismDescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.RealismLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.RealismSlider = New System.Windows.Forms.TrackBar()
            Me.RealismHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.SaveLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
            Me.UpdatesHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.CheckForUpdatesCheckBox = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedCheckbox()
            Me.BackLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
            Me.FooterNoteLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.OuterPanel.SuspendLayout()
            Me.InnerPanel.SuspendLayout()
            CType(Me.RealismSlider, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'OuterPanel
            '
            Me.OuterPanel.BackColor = System.Drawing.Color.White
            Me.OuterPanel.Controls.Add(Me.TitleLabel)
            Me.OuterPanel.Controls.Add(Me.InnerPanel)
            Me.OuterPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.OuterPanel.Location = New System.Drawing.Point(1, 1)
            Me.OuterPanel.Name = "lpnContainer"
            Me.OuterPanel.Size = New System.Drawing.Size(871, 644)
            Me.OuterPanel.TabIndex = 3
            '
            'TitleLabel
            '
            Me.TitleLabel.AutoSize = True
            Me.TitleLabel.Font = New System.Drawing.Font("Open Sans", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
            Me.TitleLabel.Name = "lblGeneralSettings"
            Me.TitleLabel.Size = New System.Drawing.Size(318, 32)
            Me.TitleLabel.TabIndex = 3
            Me.TitleLabel.Text = "Configure your system"
            '
            'InnerPanel
            '
            Me.InnerPanel.Controls.Add(Me.UpdateWeatherOnGroundCheckBox)
            Me.InnerPanel.Controls.Add(Me.UpdateWeatherDescriptionLabel)
            Me.InnerPanel.Controls.Add(Me.EnableDataExchangeCheckBox)
            Me.InnerPanel.Controls.Add(Me.DataExchangeDescriptionLabel)
            Me.InnerPanel.Controls.Add(Me.DataExchangeHeadingLabel)
            Me.InnerPanel.Controls.Add(Me.RealismDescriptionLabel)
            Me.InnerPanel.Controls.Add(Me.RealismLabel)
            Me.InnerPanel.Controls.Add(Me.RealismSlider)
            Me.InnerPanel.Controls.Add(Me.RealismHeadingLabel)
            Me.InnerPanel.Controls.Add(Me.SaveLink)
            Me.InnerPanel.Controls.Add(Me.UpdatesHeadingLabel)
            Me.InnerPanel.Controls.Add(Me.CheckForUpdatesCheckBox)
            Me.InnerPanel.Controls.Add(Me.BackLink)
            Me.InnerPanel.Controls.Add(Me.FooterNoteLabel)
            Me.InnerPanel.Location = New System.Drawing.Point(25, 78)
            Me.InnerPanel.Name = "lpnSettings"
            Me.InnerPanel.Size = New System.Drawing.Size(817, 514)
            Me.InnerPanel.TabIndex = 4
            '
            'UpdateWeatherOnGroundCheckBox
            '
            Me.UpdateWeatherOnGroundCheckBox.AutoSize = True
            Me.UpdateWeatherOnGroundCheckBox.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.UpdateWeatherOnGroundCheckBox.ForeColor = System.Drawing.Color.DimGray
            Me.UpdateWeatherOnGroundCheckBox.Location = New System.Drawing.Point(69, 121)
            Me.UpdateWeatherOnGroundCheckBox.Name = "chkUpdateWeather"
            Me.UpdateWeatherOnGroundCheckBox.Size = New System.Drawing.Size(400, 25)
            Me.UpdateWeatherOnGroundCheckBox.TabIndex = 53
            Me.UpdateWeatherOnGroundCheckBox.Text = "Update around your Airplane"
            Me.UpdateWeatherOnGroundCheckBox.UseVisualStyleBackColor = True
            '
            'UpdateWeatherDescriptionLabel
            '
            Me.UpdateWeatherDescriptionLabel.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.UpdateWeatherDescriptionLabel.ForeColor = System.Drawing.Color.Gray
            Me.UpdateWeatherDescriptionLabel.Location = New System.Drawing.Point(87, 143)
            Me.UpdateWeatherDescriptionLabel.Name = "lblDescribeUpdateWeather"
            Me.UpdateWeatherDescriptionLabel.Size = New System.Drawing.Size(722, 59)
            Me.UpdateWeatherDescriptionLabel.TabIndex = 52
            Me.UpdateWeatherDescriptionLabel.Text = "This engine can use the ground conditions data to update the weather around your " & _
    "airplane, if your flight simulator supports it."
            '
            'EnableDataExchangeCheckBox
            '
            Me.EnableDataExchangeCheckBox.AutoSize = True
            Me.EnableDataExchangeCheckBox.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.EnableDataExchangeCheckBox.ForeColor = System.Drawing.Color.DimGray
            Me.EnableDataExchangeCheckBox.Location = New System.Drawing.Point(69, 352)
            Me.EnableDataExchangeCheckBox.Name = "chkEnableDataExchange"
            Me.EnableDataExchangeCheckBox.Size = New System.Drawing.Size(364, 25)
            Me.EnableDataExchangeCheckBox.TabIndex = 50
            Me.EnableDataExchangeCheckBox.Text = "Enable communication with FSX"
            Me.EnableDataExchangeCheckBox.UseVisualStyleBackColor = True
            '
            'DataExchangeDescriptionLabel
            '
            Me.DataExchangeDescriptionLabel.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.DataExchangeDescriptionLabel.ForeColor = System.Drawing.Color.Gray
            Me.DataExchangeDescriptionLabel.Location = New System.Drawing.Point(87, 373)
            Me.DataExchangeDescriptionLabel.Name = "LocalizedLabel2"
            Me.DataExchangeDescriptionLabel.Size = New System.Drawing.Size(720, 75)
            Me.DataExchangeDescriptionLabel.TabIndex = 49
            Me.DataExchangeDescriptionLabel.Text = "If communication is enabled, this weather engine will automatically detect the ru" & _
    "nning instance of your flight simulator and exchange weather data. Otherwise, th" & _
    "e weather engine will operate alone."
            '
            'DataExchangeHeadingLabel
            '
            Me.DataExchangeHeadingLabel.AutoSize = True
            Me.DataExchangeHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.DataExchangeHeadingLabel.Location = New System.Drawing.Point(6, 326)
            Me.DataExchangeHeadingLabel.Name = "lblCommunication"
            Me.DataExchangeHeadingLabel.Size = New System.Drawing.Size(359, 25)
            Me.DataExchangeHeadingLabel.TabIndex = 41
            Me.DataExchangeHeadingLabel.Text = "Communication with your simulator"
            '
            'RealismDescriptionLabel
            '
            Me.RealismDescriptionLabel.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.RealismDescriptionLabel.ForeColor = System.Drawing.Color.Gray
            Me.RealismDescriptionLabel.Location = New System.Drawing.Point(90, 57)
            Me.RealismDescriptionLabel.Name = "lblRealismValue"
            Me.RealismDescriptionLabel.Size = New System.Drawing.Size(717, 59)
            Me.RealismDescriptionLabel.TabIndex = 22
            Me.RealismDescriptionLabel.Text = "The realism value defines how often the weather data is updated. Longer update int" & _
    "ervals with higher values provide a more fluid aviation experience, while shorte" & _
    "r update intervals are necessary for more responsive weather changes."
            '
            'RealismLabel
            '
            Me.RealismLabel.AutoSize = True
            Me.RealismLabel.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.RealismLabel.ForeColor = System.Drawing.Color.DimGray
            Me.RealismLabel.Location = New System.Drawing.Point(86, 29)
            Me.RealismLabel.Name = "lblRealism"
            Me.RealismLabel.Size = New System.Drawing.Size(289, 21)
            Me.RealismLabel.TabIndex = 39
            Me.RealismLabel.Text = "Set the realism value of the engine to"
            '
            'RealismSlider
            '
            Me.RealismSlider.LargeChange = 1
            Me.RealismSlider.Location = New System.Drawing.Point(602, 19)
            Me.RealismSlider.Name = "trbRealism"
            Me.RealismSlider.Size = New System.Drawing.Size(212, 45)
            Me.RealismSlider.TabIndex = 40
            Me.RealismSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
            Me.RealismSlider.Value = 10
            '
            'RealismHeadingLabel
            '
            Me.RealismHeadingLabel.AutoSize = True
            Me.RealismHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.RealismHeadingLabel.Location = New System.Drawing.Point(3, 0)
            Me.RealismHeadingLabel.Name = "lblEngineSettings"
            Me.RealismHeadingLabel.Size = New System.Drawing.Size(452, 25)
            Me.RealismHeadingLabel.TabIndex = 24
            Me.RealismHeadingLabel.Text = "Settings regarding the weather engine"
            '
            'SaveLink
            '
            Me.SaveLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.SaveLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
            Me.SaveLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.Location = New System.Drawing.Point(678, 490)
            Me.SaveLink.Name = "btnUpdates"
            Me.SaveLink.Size = New System.Drawing.Size(139, 21)
            Me.SaveLink.TabIndex = 21
            Me.SaveLink.TabStop = True
            Me.SaveLink.Text = "View all updates"
            Me.SaveLink.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.SaveLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            '
            'UpdatesHeadingLabel
            '
            Me.UpdatesHeadingLabel.AutoSize = True
            Me.UpdatesHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.UpdatesHeadingLabel.Location = New System.Drawing.Point(6, 219)
            Me.UpdatesHeadingLabel.Name = "lblDataFileLocation"
            Me.UpdatesHeadingLabel.Size = New System.Drawing.Size(372, 25)
            Me.UpdatesHeadingLabel.TabIndex = 15
            Me.UpdatesHeadingLabel.Text = "Data file location"
            '
            'CheckForUpdatesCheckBox
            '
            Me.CheckForUpdatesCheckBox.AutoSize = True
            Me.CheckForUpdatesCheckBox.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.CheckForUpdatesCheckBox.ForeColor = System.Drawing.Color.DimGray
            Me.CheckForUpdatesCheckBox.Location = New System.Drawing.Point(69, 245)
            Me.CheckForUpdatesCheckBox.Name = "chkCheckForUpdates"
            Me.CheckForUpdatesCheckBox.Size = New System.Drawing.Size(410, 25)
            Me.CheckForUpdatesCheckBox.TabIndex = 14
            Me.CheckForUpdatesCheckBox.Text = "Check for updates automatically"
            Me.CheckForUpdatesCheckBox.UseVisualStyleBackColor = True
            '
            'BackLink
            '
            Me.BackLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BackLink.AutoSize = True
            Me.BackLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BackLink.Font = New System.Drawing.Font("Open Sans", 12.0!)
            Me.BackLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
            Me.BackLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BackLink.Location = New System.Drawing.Point(0, 490)
            Me.BackLink.Name = "btnSearchLocation"
            Me.BackLink.Size = New System.Drawing.Size(139, 21)
            Me.BackLink.TabIndex = 8
            Me.BackLink.TabStop = True
            Me.BackLink.Text = "Search location"
            Me.BackLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            '
            'FooterNoteLabel
            '
            Me.FooterNoteLabel.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FooterNoteLabel.ForeColor = System.Drawing.Color.Gray
            Me.FooterNoteLabel.Location = New System.Drawing.Point(85, 266)
            Me.FooterNoteLabel.Name = "lblVersionDetail"
            Me.FooterNoteLabel.Size = New System.Drawing.Size(722, 60)
            Me.FooterNoteLabel.TabIndex = 2
            Me.FooterNoteLabel.Text = "Detail engine versions of GlobalWeather are being developed frequently. It's good" & _
    " to check for updates."
            '
            'GeneralSettingsPanel
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.BackColor = System.Drawing.Color.Silver
            Me.Controls.Add(Me.OuterPanel)
            Me.Font = New System.Drawing.Font("Open Sans", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Name = "GeneralSettingsPanel"
            Me.Padding = New System.Windows.Forms.Padding(1)
            Me.Size = New System.Drawing.Size(873, 646)
            Me.OuterPanel.ResumeLayout(False)
            Me.OuterPanel.PerformLayout()
            Me.InnerPanel.ResumeLayout(False)
            Me.InnerPanel.PerformLayout()
            CType(Me.RealismSlider, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents OuterPanel As System.Windows.Forms.Panel
        Friend WithEvents TitleLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents InnerPanel As System.Windows.Forms.Panel
        Friend WithEvents BackLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
        Friend WithEvents CheckForUpdatesCheckBox As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
        Friend WithEvents UpdatesHeadingLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents SaveLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
        Friend WithEvents RealismHeadingLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents FooterNoteLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents RealismSlider As TrackBar
        Friend WithEvents RealismLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents RealismDescriptionLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents DataExchangeHeadingLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents EnableDataExchangeCheckBox As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
        Friend WithEvents DataExchangeDescriptionLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents UpdateWeatherOnGroundCheckBox As Library.Common.Ui.Controls.Fields.LocalizedCheckbox
        Friend WithEvents UpdateWeatherDescriptionLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
    End Class

End Namespace

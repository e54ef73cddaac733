Namespace Controls.Panels
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class XPlaneSettingsPanel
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
            Me.MainPanel = New System.Windows.Forms.Panel()
            Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.ContentPanel = New System.Windows.Forms.Panel()
            Me.UpdateCycleValueLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.DescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.UpdateCycleSlider = New System.Windows.Forms.TrackBar()
            Me.PortSeparatorLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.UdpHostTextBox = New System.Windows.Forms.TextBox()
            Me.UdpPortTextBox = New System.Windows.Forms.TextBox()
            Me.UdpHostLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.BrowseLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
            Me.PathTextBox = New System.Windows.Forms.TextBox()
            Me.PathLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.HeaderLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.SaveLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
            Me.CancelLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
            Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
            Me.TurbulenceLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
            Me.TurbulenceSlider = New System.Windows.Forms.TrackBar()
            Me.MainPanel.SuspendLayout()
            Me.ContentPanel.SuspendLayout()
            CType(Me.UpdateCycleSlider, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.TurbulenceSlider, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'MainPanel
            '
            Me.MainPanel.BackColor = System.Drawing.Color.White
            Me.MainPanel.Controls.Add(Me.TitleLabel)
            Me.MainPanel.Controls.Add(Me.ContentPanel)
            Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.MainPanel.Location = New System.Drawing.Point(1, 1)
            Me.MainPanel.Name = "Panel1"
            Me.MainPanel.Size = New System.Drawing.Size(871, 644)
            Me.MainPanel.TabIndex = 3
            '
            'TitleLabel
            '
            Me.TitleLabel.AutoSize = True
            Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI Light", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
            Me.TitleLabel.Name = "LocalizedLabel7"
            Me.TitleLabel.Size = New System.Drawing.Size(308, 32)
            Me.TitleLabel.TabIndex = 3
            Me.TitleLabel.Text = "XPLANE 10 SETTINGS"
            '
            'ContentPanel
            '
            Me.ContentPanel.Controls.Add(Me.TurbulenceLabel)
            Me.ContentPanel.Controls.Add(Me.TurbulenceSlider)
            Me.ContentPanel.Controls.Add(Me.UpdateCycleValueLabel)
            Me.ContentPanel.Controls.Add(Me.DescriptionLabel)
            Me.ContentPanel.Controls.Add(Me.UpdateCycleSlider)
            Me.ContentPanel.Controls.Add(Me.PortSeparatorLabel)
            Me.ContentPanel.Controls.Add(Me.UdpHostTextBox)
            Me.ContentPanel.Controls.Add(Me.UdpPortTextBox)
            Me.ContentPanel.Controls.Add(Me.UdpHostLabel)
            Me.ContentPanel.Controls.Add(Me.BrowseLink)
            Me.ContentPanel.Controls.Add(Me.PathTextBox)
            Me.ContentPanel.Controls.Add(Me.PathLabel)
            Me.ContentPanel.Controls.Add(Me.HeaderLabel)
            Me.ContentPanel.Controls.Add(Me.SaveLink)
            Me.ContentPanel.Controls.Add(Me.CancelLink)
            Me.ContentPanel.Location = New System.Drawing.Point(25, 78)
            Me.ContentPanel.Name = "Panel2"
            Me.ContentPanel.Size = New System.Drawing.Size(817, 514)
            Me.ContentPanel.TabIndex = 4
            '
            'UpdateCycleValueLabel
            '
            Me.UpdateCycleValueLabel.AutoSize = True
            Me.UpdateCycleValueLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.UpdateCycleValueLabel.ForeColor = System.Drawing.Color.DimGray
            Me.UpdateCycleValueLabel.Location = New System.Drawing.Point(86, 109)
            Me.UpdateCycleValueLabel.Name = "LocalizedLabel17"
            Me.UpdateCycleValueLabel.Size = New System.Drawing.Size(343, 21)
            Me.UpdateCycleValueLabel.TabIndex = 53
            Me.UpdateCycleValueLabel.Text = "Update cycle specified in minutes"
            '
            'DescriptionLabel
            '
            Me.DescriptionLabel.Font = New System.Drawing.Font("Segoe UI Light", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.DescriptionLabel.ForeColor = System.Drawing.Color.Gray
            Me.DescriptionLabel.Location = New System.Drawing.Point(89, 138)
            Me.DescriptionLabel.Name = "LocalizedLabel18"
            Me.DescriptionLabel.Size = New System.Drawing.Size(495, 56)
            Me.DescriptionLabel.TabIndex = 52
            Me.DescriptionLabel.Text = "The default setting of 15 minutes for the weather update cycle is fine. Select ot" & _
    "her update cycles with caution especially without a dedicated server."
            '
            'UpdateCycleSlider
            '
            Me.UpdateCycleSlider.AutoSize = False
            Me.UpdateCycleSlider.LargeChange = 2
            Me.UpdateCycleSlider.Location = New System.Drawing.Point(397, 106)
            Me.UpdateCycleSlider.Maximum = 60
            Me.UpdateCycleSlider.Minimum = 5
            Me.UpdateCycleSlider.Name = "TrackBar1"
            Me.UpdateCycleSlider.Size = New System.Drawing.Size(355, 44)
            Me.UpdateCycleSlider.TabIndex = 54
            Me.UpdateCycleSlider.TickFrequency = 5
            Me.UpdateCycleSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
            Me.UpdateCycleSlider.Value = 16
            '
            'PortSeparatorLabel
            '
            Me.PortSeparatorLabel.AutoSize = True
            Me.PortSeparatorLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.PortSeparatorLabel.ForeColor = System.Drawing.Color.DimGray
            Me.PortSeparatorLabel.Location = New System.Drawing.Point(616, 60)
            Me.PortSeparatorLabel.Name = "LocalizedLabel16"
            Me.PortSeparatorLabel.Size = New System.Drawing.Size(14, 21)
            Me.PortSeparatorLabel.TabIndex = 51
            Me.PortSeparatorLabel.Text = ":"
            '
            'UdpHostTextBox
            '
            Me.UdpHostTextBox.Font = New System.Drawing.Font("Segoe UI", 10.0!)
            Me.UdpHostTextBox.ForeColor = System.Drawing.Color.DimGray
            Me.UdpHostTextBox.Location = New System.Drawing.Point(401, 60)
            Me.UdpHostTextBox.Name = "TextBox4"
            Me.UdpHostTextBox.Size = New System.Drawing.Size(209, 25)
            Me.UdpHostTextBox.TabIndex = 50
            Me.UdpHostTextBox.Text = "127.0.0.1"
            Me.UdpHostTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'UdpPortTextBox
            '
            Me.UdpPortTextBox.Font = New System.Drawing.Font("Segoe UI", 10.0!)
            Me.UdpPortTextBox.ForeColor = System.Drawing.Color.DimGray
            Me.UdpPortTextBox.Location = New System.Drawing.Point(636, 60)
            Me.UdpPortTextBox.Name = "TextBox3"
            Me.UdpPortTextBox.Size = New System.Drawing.Size(116, 25)
            Me.UdpPortTextBox.TabIndex = 49
            Me.UdpPortTextBox.Text = "49000"
            Me.UdpPortTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'UdpHostLabel
            '
            Me.UdpHostLabel.AutoSize = True
            Me.UdpHostLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.UdpHostLabel.ForeColor = System.Drawing.Color.DimGray
            Me.UdpHostLabel.Location = New System.Drawing.Point(86, 61)
            Me.UdpHostLabel.Name = "LocalizedLabel15"
            Me.UdpHostLabel.Size = New System.Drawing.Size(339, 21)
            Me.UdpHostLabel.TabIndex = 48
            Me.UdpHostLabel.Text = "XPlane UDP listener ( IP address : port)"
            '
            'BrowseLink
            '
            Me.BrowseLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BrowseLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BrowseLink.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.BrowseLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
            Me.BrowseLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.BrowseLink.Location = New System.Drawing.Point(753, 30)
            Me.BrowseLink.Name = "LocalizedHyperlink1"
            Me.BrowseLink.Size = New System.Drawing.Size(25, 21)
            Me.BrowseLink.TabIndex = 47
            Me.BrowseLink.TabStop = True
            Me.BrowseLink.Text = "..."
            Me.BrowseLink.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.BrowseLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            '
            'PathTextBox
            '
            Me.PathTextBox.Font = New System.Drawing.Font("Segoe UI", 10.0!)
            Me.PathTextBox.ForeColor = System.Drawing.Color.DimGray
            Me.PathTextBox.Location = New System.Drawing.Point(401, 29)
            Me.PathTextBox.Name = "TextBox2"
            Me.PathTextBox.Size = New System.Drawing.Size(351, 25)
            Me.PathTextBox.TabIndex = 46
            '
            'PathLabel
            '
            Me.PathLabel.AutoSize = True
            Me.PathLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.PathLabel.ForeColor = System.Drawing.Color.DimGray
            Me.PathLabel.Location = New System.Drawing.Point(86, 29)
            Me.PathLabel.Name = "LocalizedLabel14"
            Me.PathLabel.Size = New System.Drawing.Size(282, 21)
            Me.PathLabel.TabIndex = 39
            Me.PathLabel.Text = "XPlane 10 root installation directory"
            '
            'HeaderLabel
            '
            Me.HeaderLabel.AutoSize = True
            Me.HeaderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.HeaderLabel.Location = New System.Drawing.Point(3, 0)
            Me.HeaderLabel.Name = "LocalizedLabel13"
            Me.HeaderLabel.Size = New System.Drawing.Size(363, 25)
            Me.HeaderLabel.TabIndex = 24
            Me.HeaderLabel.Text = "Configure your integration through Project Magenta "
            '
            'SaveLink
            '
            Me.SaveLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.SaveLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
            Me.SaveLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.SaveLink.Location = New System.Drawing.Point(678, 490)
            Me.SaveLink.Name = "LocalizedHyperlink2"
            Me.SaveLink.Size = New System.Drawing.Size(139, 21)
            Me.SaveLink.TabIndex = 21
            Me.SaveLink.TabStop = True
            Me.SaveLink.Text = "RESET TO DEFAULT"
            Me.SaveLink.TextAlign = System.Drawing.ContentAlignment.TopRight
            Me.SaveLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            '
            'CancelLink
            '
            Me.CancelLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.CancelLink.AutoSize = True
            Me.CancelLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.CancelLink.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.CancelLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
            Me.CancelLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.CancelLink.Location = New System.Drawing.Point(0, 490)
            Me.CancelLink.Name = "LocalizedHyperlink3"
            Me.CancelLink.Size = New System.Drawing.Size(139, 21)
            Me.CancelLink.TabIndex = 8
            Me.CancelLink.TabStop = True
            Me.CancelLink.Text = "SAVE & APPLY"
            Me.CancelLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
            '
            'FolderDialog
            '
            Me.FolderDialog.ShowNewFolderButton = False
            '
            'TurbulenceLabel
            '
            Me.TurbulenceLabel.AutoSize = True
            Me.TurbulenceLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
            Me.TurbulenceLabel.ForeColor = System.Drawing.Color.DimGray
            Me.TurbulenceLabel.Location = New System.Drawing.Point(86, 200)
            Me.TurbulenceLabel.Name = "LocalizedLabel1"
            Me.TurbulenceLabel.Size = New System.Drawing.Size(337, 21)
            Me.TurbulenceLabel.TabIndex = 55
            Me.TurbulenceLabel.Text = "RealWeather built-in air turbulence strength"
            '
            'TurbulenceSlider
            '
            Me.TurbulenceSlider.AutoSize = False
            Me.TurbulenceSlider.LargeChange = 1
            Me.TurbulenceSlider.Location = New System.Drawing.Point(397, 197)
            Me.TurbulenceSlider.Maximum = 5
            Me.TurbulenceSlider.Name = "TrackBar2"
            Me.TurbulenceSlider.Size = New System.Drawing.Size(355, 44)
            Me.TurbulenceSlider.TabIndex = 56
            Me.TurbulenceSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
            Me.TurbulenceSlider.Value = 5
            '
            'XPlaneSettingsPanel
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.BackColor = System.Drawing.Color.Silver
            Me.Controls.Add(Me.MainPanel)
            Me.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Name = "XPlaneSettingsPanel"
            Me.Padding = New System.Windows.Forms.Padding(1)
            Me.Size = New System.Drawing.Size(873, 646)
            Me.MainPanel.ResumeLayout(False)
            Me.MainPanel.PerformLayout()
            Me.ContentPanel.ResumeLayout(False)
            Me.ContentPanel.PerformLayout()
            CType(Me.UpdateCycleSlider, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.TurbulenceSlider, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents MainPanel As System.Windows.Forms.Panel
        Friend WithEvents TitleLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents ContentPanel As System.Windows.Forms.Panel
        Friend WithEvents CancelLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
        Friend WithEvents SaveLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
        Friend WithEvents HeaderLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents PathLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
        Friend WithEvents BrowseLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink
        Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
        Friend WithEvents UdpPortTextBox As System.Windows.Forms.TextBox
        Friend WithEvents UdpHostLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents UdpHostTextBox As System.Windows.Forms.TextBox
        Friend WithEvents PortSeparatorLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents UpdateCycleValueLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents DescriptionLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents UpdateCycleSlider As System.Windows.Forms.TrackBar
        Friend WithEvents TurbulenceLabel As Library.Common.Ui.Controls.Texts.LocalizedLabel
        Friend WithEvents TurbulenceSlider As System.Windows.Forms.TrackBar

    End Class
End Namespace

Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartUpPanel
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.FooterNoteLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.FooterLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.DividerLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.ThirdLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.SecondDetailLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.SecondLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.FirstDetailLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.FirstLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Controls.Add(Me.ContentPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainPanel.Name = "pnlDialog"
        Me.MainPanel.Size = New System.Drawing.Size(781, 520)
        Me.MainPanel.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(230, 32)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Getting Started:"
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.FooterNoteLabel)
        Me.ContentPanel.Controls.Add(Me.FooterLink)
        Me.ContentPanel.Controls.Add(Me.DividerLabel)
        Me.ContentPanel.Controls.Add(Me.DetailLabel)
        Me.ContentPanel.Controls.Add(Me.ThirdLink)
        Me.ContentPanel.Controls.Add(Me.SecondDetailLabel)
        Me.ContentPanel.Controls.Add(Me.SecondLink)
        Me.ContentPanel.Controls.Add(Me.FirstDetailLabel)
        Me.ContentPanel.Controls.Add(Me.FirstLink)
        Me.ContentPanel.Location = New System.Drawing.Point(192, 78)
        Me.ContentPanel.Name = "pnlMessage"
        Me.ContentPanel.Size = New System.Drawing.Size(439, 407)
        Me.ContentPanel.TabIndex = 4
        '
        'FooterNoteLabel
        '
        Me.FooterNoteLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterNoteLabel.ForeColor = System.Drawing.Color.Gray
        Me.FooterNoteLabel.Location = New System.Drawing.Point(28, 325)
        Me.FooterNoteLabel.Name = "lblSettings"
        Me.FooterNoteLabel.Size = New System.Drawing.Size(404, 56)
        Me.FooterNoteLabel.TabIndex = 9
        Me.FooterNoteLabel.Text = "Specify the location of temperature values on a weather map, the color scale for " & _
            "isotherms and isobars, as well as the units of measurements for speed, temperatur" & _
            "e, and barometric pressure."
        '
        'FooterLink
        '
        Me.FooterLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FooterLink.AutoSize = True
        Me.FooterLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FooterLink.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.FooterLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.FooterLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FooterLink.Location = New System.Drawing.Point(-4, 304)
        Me.FooterLink.Name = "lnkSettings"
        Me.FooterLink.Size = New System.Drawing.Size(304, 21)
        Me.FooterLink.TabIndex = 8
        Me.FooterLink.TabStop = True
        Me.FooterLink.Text = "Customize display settings"
        Me.FooterLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'DividerLabel
        '
        Me.DividerLabel.BackColor = System.Drawing.Color.Silver
        Me.DividerLabel.Location = New System.Drawing.Point(1, 295)
        Me.DividerLabel.Name = "lblLine"
        Me.DividerLabel.Size = New System.Drawing.Size(438, 1)
        Me.DividerLabel.TabIndex = 7
        '
        'DetailLabel
        '
        Me.DetailLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.ForeColor = System.Drawing.Color.Gray
        Me.DetailLabel.Location = New System.Drawing.Point(28, 209)
        Me.DetailLabel.Name = "lblForecast"
        Me.DetailLabel.Size = New System.Drawing.Size(404, 82)
        Me.DetailLabel.TabIndex = 6
        Me.DetailLabel.Text = "Download a map with the latest weather also to see temperature, pressure, wind an" & _
            "d other readings for many cities across the United States."
        '
        'ThirdLink
        '
        Me.ThirdLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ThirdLink.AutoSize = True
        Me.ThirdLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ThirdLink.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ThirdLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.ThirdLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ThirdLink.Location = New System.Drawing.Point(-4, 188)
        Me.ThirdLink.Name = "lnkForecasts"
        Me.ThirdLink.Size = New System.Drawing.Size(329, 21)
        Me.ThirdLink.TabIndex = 5
        Me.ThirdLink.TabStop = True
        Me.ThirdLink.Text = "Download current weather forecasts"
        Me.ThirdLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'SecondDetailLabel
        '
        Me.SecondDetailLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondDetailLabel.ForeColor = System.Drawing.Color.Gray
        Me.SecondDetailLabel.Location = New System.Drawing.Point(28, 111)
        Me.SecondDetailLabel.Name = "lblHelp"
        Me.SecondDetailLabel.Size = New System.Drawing.Size(404, 57)
        Me.SecondDetailLabel.TabIndex = 4
        Me.SecondDetailLabel.Text = "Learn how to interpret a weather map. And draw isotherms and isobars on your own." & _
            ""
        '
        'SecondLink
        '
        Me.SecondLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SecondLink.AutoSize = True
        Me.SecondLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SecondLink.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.SecondLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.SecondLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SecondLink.Location = New System.Drawing.Point(-4, 90)
        Me.SecondLink.Name = "lnkHelp"
        Me.SecondLink.Size = New System.Drawing.Size(307, 21)
        Me.SecondLink.TabIndex = 3
        Me.SecondLink.TabStop = True
        Me.SecondLink.Text = "Learn more about weather modeling"
        Me.SecondLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'FirstDetailLabel
        '
        Me.FirstDetailLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstDetailLabel.ForeColor = System.Drawing.Color.Gray
        Me.FirstDetailLabel.Location = New System.Drawing.Point(32, 21)
        Me.FirstDetailLabel.Name = "lblCities"
        Me.FirstDetailLabel.Size = New System.Drawing.Size(404, 69)
        Me.FirstDetailLabel.TabIndex = 2
        Me.FirstDetailLabel.Text = "Select cities to analyze their past weather or to review an archived weather map."
        '
        'FirstLink
        '
        Me.FirstLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FirstLink.AutoSize = True
        Me.FirstLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FirstLink.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.FirstLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.FirstLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FirstLink.Location = New System.Drawing.Point(0, 0)
        Me.FirstLink.Name = "lnkCities"
        Me.FirstLink.Size = New System.Drawing.Size(268, 21)
        Me.FirstLink.TabIndex = 1
        Me.FirstLink.TabStop = True
        Me.FirstLink.Text = "Select Cities and Download Forecasts"
        Me.FirstLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'StartUpPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.MainPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "StartUpPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(783, 522)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ThirdLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents SecondDetailLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents SecondLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents FirstDetailLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents FirstLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents FooterNoteLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents FooterLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents DividerLabel As System.Windows.Forms.Label

End Class
End Namespace

Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadWeatherPanel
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
        Me.ProgressPanel = New System.Windows.Forms.Panel()
        Me.DownloadProgressBar = New CalviTor.RealWeather.Library.Common.Ui.Controls.Bars.ProgressBar()
        Me.StatusLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.MainPanel.SuspendLayout()
        Me.ProgressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Controls.Add(Me.ProgressPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainPanel.Name = "panelDownloadFrame"
        Me.MainPanel.Size = New System.Drawing.Size(751, 412)
        Me.MainPanel.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
        Me.TitleLabel.Name = "labelDownloadIntroduction"
        Me.TitleLabel.Size = New System.Drawing.Size(350, 32)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Download weather matrix ..."
        '
        'ProgressPanel
        '
        Me.ProgressPanel.Controls.Add(Me.DownloadProgressBar)
        Me.ProgressPanel.Controls.Add(Me.StatusLabel)
        Me.ProgressPanel.Location = New System.Drawing.Point(130, 137)
        Me.ProgressPanel.Name = "panelBox"
        Me.ProgressPanel.Size = New System.Drawing.Size(536, 83)
        Me.ProgressPanel.TabIndex = 4
        '
        'DownloadProgressBar
        '
        Me.DownloadProgressBar.BackColor = System.Drawing.Color.White
        Me.DownloadProgressBar.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownloadProgressBar.Location = New System.Drawing.Point(0, 42)
        Me.DownloadProgressBar.MaximumValue = 0
        Me.DownloadProgressBar.Name = "progressBarDownload"
        Me.DownloadProgressBar.Padding = New System.Windows.Forms.Padding(1)
        Me.DownloadProgressBar.Size = New System.Drawing.Size(536, 38)
        Me.DownloadProgressBar.TabIndex = 3
        Me.DownloadProgressBar.Value = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Gray
        Me.StatusLabel.Location = New System.Drawing.Point(-3, 0)
        Me.StatusLabel.Name = "labelDownloadingInformation"
        Me.StatusLabel.Size = New System.Drawing.Size(539, 39)
        Me.StatusLabel.TabIndex = 2
        Me.StatusLabel.Text = "Information affiché lors du téléchargement."
        '
        'DownloadWeatherPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.MainPanel)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "DownloadWeatherPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(753, 414)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ProgressPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ProgressPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents DownloadProgressBar As CalviTor.RealWeather.Library.Common.Ui.Controls.Bars.ProgressBar

End Class
End Namespace

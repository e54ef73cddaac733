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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
      Me.SimulatorPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.SimulatorPanel()
      Me.LicensePnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.LicensePanel()
      Me.FinishedPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.FinishedPanel()
      Me.ChangeLogPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.ChangeLogPanel()
      Me.InstallPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.InstallPanel()
      Me.ChooseLocationPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.ChooseLocationPanel()
      Me.LanguagePnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.LanguagePanel()
      Me.LicenseWarningPnl = New CalviTor.RealWeather.Setup.Ui.Controls.Panels.LicenseWarningPanel()
      Me.SuspendLayout()
      '
      'SimulatorPnl
      '
      Me.SimulatorPnl.BackColor = System.Drawing.Color.Silver
      Me.SimulatorPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.SimulatorPnl.Location = New System.Drawing.Point(414, 153)
      Me.SimulatorPnl.Name = "SimulatorPnl"
      Me.SimulatorPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.SimulatorPnl.Size = New System.Drawing.Size(178, 73)
      Me.SimulatorPnl.TabIndex = 6
      '
      'LicensePnl
      '
      Me.LicensePnl.BackColor = System.Drawing.Color.Silver
      Me.LicensePnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LicensePnl.Location = New System.Drawing.Point(366, 308)
      Me.LicensePnl.Name = "LicensePnl"
      Me.LicensePnl.Padding = New System.Windows.Forms.Padding(1)
      Me.LicensePnl.Size = New System.Drawing.Size(226, 60)
      Me.LicensePnl.TabIndex = 5
      '
      'FinishedPnl
      '
      Me.FinishedPnl.BackColor = System.Drawing.Color.Silver
      Me.FinishedPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FinishedPnl.Location = New System.Drawing.Point(43, 359)
      Me.FinishedPnl.Name = "FinishedPnl"
      Me.FinishedPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.FinishedPnl.Size = New System.Drawing.Size(285, 71)
      Me.FinishedPnl.TabIndex = 4
      Me.FinishedPnl.Visible = False
      '
      'ChangeLogPnl
      '
      Me.ChangeLogPnl.BackColor = System.Drawing.Color.Silver
      Me.ChangeLogPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ChangeLogPnl.Location = New System.Drawing.Point(43, 294)
      Me.ChangeLogPnl.Name = "ChangeLogPnl"
      Me.ChangeLogPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.ChangeLogPnl.Size = New System.Drawing.Size(256, 58)
      Me.ChangeLogPnl.TabIndex = 3
      Me.ChangeLogPnl.Visible = False
      '
      'InstallPnl
      '
      Me.InstallPnl.BackColor = System.Drawing.Color.Silver
      Me.InstallPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.InstallPnl.Location = New System.Drawing.Point(43, 220)
      Me.InstallPnl.Name = "InstallPnl"
      Me.InstallPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.InstallPnl.Size = New System.Drawing.Size(353, 68)
      Me.InstallPnl.TabIndex = 2
      Me.InstallPnl.Visible = False
      '
      'ChooseLocationPnl
      '
      Me.ChooseLocationPnl.BackColor = System.Drawing.Color.Silver
      Me.ChooseLocationPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ChooseLocationPnl.Location = New System.Drawing.Point(43, 141)
      Me.ChooseLocationPnl.Name = "ChooseLocationPnl"
      Me.ChooseLocationPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.ChooseLocationPnl.Size = New System.Drawing.Size(364, 73)
      Me.ChooseLocationPnl.TabIndex = 1
      Me.ChooseLocationPnl.Visible = False
      '
      'LanguagePnl
      '
      Me.LanguagePnl.BackColor = System.Drawing.Color.Silver
      Me.LanguagePnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LanguagePnl.Location = New System.Drawing.Point(43, 38)
      Me.LanguagePnl.Name = "LanguagePnl"
      Me.LanguagePnl.Padding = New System.Windows.Forms.Padding(1)
      Me.LanguagePnl.Size = New System.Drawing.Size(307, 75)
      Me.LanguagePnl.TabIndex = 0
      '
      'LicenseWarningPnl
      '
      Me.LicenseWarningPnl.BackColor = System.Drawing.Color.Silver
      Me.LicenseWarningPnl.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LicenseWarningPnl.Location = New System.Drawing.Point(437, 61)
      Me.LicenseWarningPnl.Name = "LicenseWarningPnl"
      Me.LicenseWarningPnl.Padding = New System.Windows.Forms.Padding(1)
      Me.LicenseWarningPnl.Size = New System.Drawing.Size(101, 52)
      Me.LicenseWarningPnl.TabIndex = 7
      '
      'MainForm
      '
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.BackColor = System.Drawing.Color.White
      Me.ClientSize = New System.Drawing.Size(624, 442)
      Me.Controls.Add(Me.LicenseWarningPnl)
      Me.Controls.Add(Me.SimulatorPnl)
      Me.Controls.Add(Me.LicensePnl)
      Me.Controls.Add(Me.FinishedPnl)
      Me.Controls.Add(Me.ChangeLogPnl)
      Me.Controls.Add(Me.InstallPnl)
      Me.Controls.Add(Me.ChooseLocationPnl)
      Me.Controls.Add(Me.LanguagePnl)
      Me.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
      Me.MaximizeBox = False
      Me.Name = "MainForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "CalviTor Real Weather (X-Plane-Edition) Setup"
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LanguagePnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.LanguagePanel
    Friend WithEvents ChooseLocationPnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.ChooseLocationPanel
    Friend WithEvents InstallPnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.InstallPanel
    Friend WithEvents ChangeLogPnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.ChangeLogPanel
    Friend WithEvents FinishedPnl As Ui.Controls.Panels.FinishedPanel
    Friend WithEvents LicensePnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.LicensePanel
    Friend WithEvents SimulatorPnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.SimulatorPanel
    Friend WithEvents LicenseWarningPnl As CalviTor.RealWeather.Setup.Ui.Controls.Panels.LicenseWarningPanel

  End Class
End Namespace

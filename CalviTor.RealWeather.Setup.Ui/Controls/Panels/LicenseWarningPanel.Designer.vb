Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseWarningPanel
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
        Me.BackgroundPnl = New System.Windows.Forms.Panel()
        Me.WarningPbx = New System.Windows.Forms.PictureBox()
        Me.TitleLbl = New System.Windows.Forms.Label()
        Me.ContentPnl = New System.Windows.Forms.Panel()
        Me.NextHlk = New System.Windows.Forms.LinkLabel()
        Me.BackHlk = New System.Windows.Forms.LinkLabel()
        Me.WarningLbl = New System.Windows.Forms.Label()
        Me.BrowseFolderDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.BackgroundPnl.SuspendLayout()
        CType(Me.WarningPbx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPnl
        '
        Me.BackgroundPnl.BackColor = System.Drawing.Color.White
        Me.BackgroundPnl.Controls.Add(Me.WarningPbx)
        Me.BackgroundPnl.Controls.Add(Me.TitleLbl)
        Me.BackgroundPnl.Controls.Add(Me.ContentPnl)
        Me.BackgroundPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPnl.Location = New System.Drawing.Point(1, 1)
        Me.BackgroundPnl.Name = "BackgroundPnl"
        Me.BackgroundPnl.Size = New System.Drawing.Size(598, 398)
        Me.BackgroundPnl.TabIndex = 0
        '
        'WarningPbx
        '
        Me.WarningPbx.Image = Global.CalviTor.RealWeather.Setup.Ui.My.Resources.Resources.Image_C_Warning
        Me.WarningPbx.Location = New System.Drawing.Point(266, 15)
        Me.WarningPbx.Name = "WarningPbx"
        Me.WarningPbx.Size = New System.Drawing.Size(64, 64)
        Me.WarningPbx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.WarningPbx.TabIndex = 10
        Me.WarningPbx.TabStop = False
        '
        'TitleLbl
        '
        Me.TitleLbl.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLbl.Location = New System.Drawing.Point(-1, 79)
        Me.TitleLbl.Name = "TitleLbl"
        Me.TitleLbl.Size = New System.Drawing.Size(600, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "Change Log"
        Me.TitleLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.NextHlk)
        Me.ContentPnl.Controls.Add(Me.BackHlk)
        Me.ContentPnl.Controls.Add(Me.WarningLbl)
        Me.ContentPnl.Location = New System.Drawing.Point(52, 126)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 254)
        Me.ContentPnl.TabIndex = 8
        '
        'NextHlk
        '
        Me.NextHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.NextHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Location = New System.Drawing.Point(386, 233)
        Me.NextHlk.Name = "NextHlk"
        Me.NextHlk.Size = New System.Drawing.Size(122, 21)
        Me.NextHlk.TabIndex = 16
        Me.NextHlk.TabStop = True
        Me.NextHlk.Text = "Next >>"
        Me.NextHlk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NextHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'BackHlk
        '
        Me.BackHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackHlk.AutoSize = True
        Me.BackHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.BackHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackHlk.Location = New System.Drawing.Point(-3, 233)
        Me.BackHlk.Name = "BackHlk"
        Me.BackHlk.Size = New System.Drawing.Size(65, 21)
        Me.BackHlk.TabIndex = 14
        Me.BackHlk.TabStop = True
        Me.BackHlk.Text = "<< Back"
        Me.BackHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'WarningLbl
        '
        Me.WarningLbl.Font = New System.Drawing.Font("Segoe UI Light", 11.0!)
        Me.WarningLbl.ForeColor = System.Drawing.Color.DimGray
        Me.WarningLbl.Location = New System.Drawing.Point(3, 0)
        Me.WarningLbl.Name = "WarningLbl"
        Me.WarningLbl.Size = New System.Drawing.Size(506, 222)
        Me.WarningLbl.TabIndex = 11
        Me.WarningLbl.Text = "The following list contains all changes for all released versions of CalviTor Re" & _
            "al Weather."
        '
        'LicenseWarningPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "LicenseWarningPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(600, 400)
        Me.BackgroundPnl.ResumeLayout(False)
        Me.BackgroundPnl.PerformLayout()
        CType(Me.WarningPbx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPnl.ResumeLayout(False)
        Me.ContentPnl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPnl As System.Windows.Forms.Panel
    Friend WithEvents TitleLbl As System.Windows.Forms.Label
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents WarningLbl As System.Windows.Forms.Label
    Friend WithEvents BackHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents BrowseFolderDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents NextHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents WarningPbx As System.Windows.Forms.PictureBox
End Class
End Namespace

Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimulatorPanel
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
        Me.TitleLbl = New System.Windows.Forms.Label()
        Me.ContentPnl = New System.Windows.Forms.Panel()
        Me.FsuipcDescriptionLbl = New System.Windows.Forms.Label()
        Me.FsuipcInstallationLbl = New System.Windows.Forms.Label()
        Me.BackHlk = New System.Windows.Forms.LinkLabel()
        Me.InstallHlk = New System.Windows.Forms.LinkLabel()
        Me.FsxP3dFld = New System.Windows.Forms.CheckBox()
        Me.BrowseFolderDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.BackgroundPnl.SuspendLayout()
        Me.ContentPnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPnl
        '
        Me.BackgroundPnl.BackColor = System.Drawing.Color.White
        Me.BackgroundPnl.Controls.Add(Me.TitleLbl)
        Me.BackgroundPnl.Controls.Add(Me.ContentPnl)
        Me.BackgroundPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPnl.Location = New System.Drawing.Point(1, 1)
        Me.BackgroundPnl.Name = "BackgroundPnl"
        Me.BackgroundPnl.Size = New System.Drawing.Size(598, 398)
        Me.BackgroundPnl.TabIndex = 0
        '
        'TitleLbl
        '
        Me.TitleLbl.AutoSize = True
        Me.TitleLbl.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLbl.Location = New System.Drawing.Point(18, 18)
        Me.TitleLbl.Name = "TitleLbl"
        Me.TitleLbl.Size = New System.Drawing.Size(202, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "Select Simulators"
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.FsuipcDescriptionLbl)
        Me.ContentPnl.Controls.Add(Me.FsuipcInstallationLbl)
        Me.ContentPnl.Controls.Add(Me.BackHlk)
        Me.ContentPnl.Controls.Add(Me.InstallHlk)
        Me.ContentPnl.Controls.Add(Me.FsxP3dFld)
        Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
        Me.ContentPnl.TabIndex = 8
        '
        'FsuipcDescriptionLbl
        '
        Me.FsuipcDescriptionLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsuipcDescriptionLbl.ForeColor = System.Drawing.Color.Gray
        Me.FsuipcDescriptionLbl.Location = New System.Drawing.Point(19, 43)
        Me.FsuipcDescriptionLbl.Name = "FsuipcDescriptionLbl"
        Me.FsuipcDescriptionLbl.Size = New System.Drawing.Size(468, 24)
        Me.FsuipcDescriptionLbl.TabIndex = 11
        Me.FsuipcDescriptionLbl.Text = "Please choose for which simulators you want the install FSUIPC:"
        '
        'FsuipcInstallationLbl
        '
        Me.FsuipcInstallationLbl.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsuipcInstallationLbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FsuipcInstallationLbl.Location = New System.Drawing.Point(18, 26)
        Me.FsuipcInstallationLbl.Name = "FsuipcInstallationLbl"
        Me.FsuipcInstallationLbl.Size = New System.Drawing.Size(145, 22)
        Me.FsuipcInstallationLbl.TabIndex = 17
        Me.FsuipcInstallationLbl.Text = "FSUIPC Installation"
        '
        'BackHlk
        '
        Me.BackHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackHlk.AutoSize = True
        Me.BackHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.BackHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackHlk.Location = New System.Drawing.Point(-3, 293)
        Me.BackHlk.Name = "BackHlk"
        Me.BackHlk.Size = New System.Drawing.Size(65, 21)
        Me.BackHlk.TabIndex = 16
        Me.BackHlk.TabStop = True
        Me.BackHlk.Text = "<< Back"
        Me.BackHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'InstallHlk
        '
        Me.InstallHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.InstallHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.InstallHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.InstallHlk.Location = New System.Drawing.Point(386, 293)
        Me.InstallHlk.Name = "InstallHlk"
        Me.InstallHlk.Size = New System.Drawing.Size(122, 21)
        Me.InstallHlk.TabIndex = 15
        Me.InstallHlk.TabStop = True
        Me.InstallHlk.Text = "Next >>"
        Me.InstallHlk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.InstallHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'FsxP3dFld
        '
        Me.FsxP3dFld.AutoSize = True
        Me.FsxP3dFld.Checked = True
        Me.FsxP3dFld.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FsxP3dFld.Location = New System.Drawing.Point(54, 65)
        Me.FsxP3dFld.Name = "FsxP3dFld"
        Me.FsxP3dFld.Size = New System.Drawing.Size(83, 29)
        Me.FsxP3dFld.TabIndex = 14
        Me.FsxP3dFld.Text = "P3Dv4"
        Me.FsxP3dFld.UseVisualStyleBackColor = True
        '
        'SimulatorPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SimulatorPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(600, 400)
        Me.BackgroundPnl.ResumeLayout(False)
        Me.BackgroundPnl.PerformLayout()
        Me.ContentPnl.ResumeLayout(False)
        Me.ContentPnl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPnl As System.Windows.Forms.Panel
    Friend WithEvents TitleLbl As System.Windows.Forms.Label
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents FsuipcDescriptionLbl As System.Windows.Forms.Label
    Friend WithEvents BrowseFolderDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FsxP3dFld As System.Windows.Forms.CheckBox
    Friend WithEvents BackHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents InstallHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents FsuipcInstallationLbl As System.Windows.Forms.Label

End Class
End Namespace

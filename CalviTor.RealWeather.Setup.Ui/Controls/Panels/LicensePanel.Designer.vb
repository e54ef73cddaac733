Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicensePanel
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
        Me.NextHlk = New System.Windows.Forms.LinkLabel()
        Me.AgreeFld = New System.Windows.Forms.CheckBox()
        Me.LicenseFld = New System.Windows.Forms.TextBox()
        Me.BackHlk = New System.Windows.Forms.LinkLabel()
        Me.DescriptionLbl = New System.Windows.Forms.Label()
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
        Me.TitleLbl.Size = New System.Drawing.Size(94, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "License"
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.NextHlk)
        Me.ContentPnl.Controls.Add(Me.AgreeFld)
        Me.ContentPnl.Controls.Add(Me.LicenseFld)
        Me.ContentPnl.Controls.Add(Me.BackHlk)
        Me.ContentPnl.Controls.Add(Me.DescriptionLbl)
        Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
        Me.ContentPnl.TabIndex = 8
        '
        'NextHlk
        '
        Me.NextHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Enabled = False
        Me.NextHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.NextHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Location = New System.Drawing.Point(386, 293)
        Me.NextHlk.Name = "NextHlk"
        Me.NextHlk.Size = New System.Drawing.Size(122, 21)
        Me.NextHlk.TabIndex = 17
        Me.NextHlk.TabStop = True
        Me.NextHlk.Text = "Next / Weiter >>"
        Me.NextHlk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NextHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'AgreeFld
        '
        Me.AgreeFld.AutoSize = True
        Me.AgreeFld.Location = New System.Drawing.Point(1, 246)
        Me.AgreeFld.Name = "AgreeFld"
        Me.AgreeFld.Size = New System.Drawing.Size(91, 29)
        Me.AgreeFld.TabIndex = 16
        Me.AgreeFld.Text = "I agree!"
        Me.AgreeFld.UseVisualStyleBackColor = True
        '
        'LicenseFld
        '
        Me.LicenseFld.BackColor = System.Drawing.Color.White
        Me.LicenseFld.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseFld.ForeColor = System.Drawing.Color.DimGray
        Me.LicenseFld.Location = New System.Drawing.Point(0, 41)
        Me.LicenseFld.Multiline = True
        Me.LicenseFld.Name = "LicenseFld"
        Me.LicenseFld.ReadOnly = True
        Me.LicenseFld.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LicenseFld.Size = New System.Drawing.Size(508, 199)
        Me.LicenseFld.TabIndex = 15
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
        Me.BackHlk.TabIndex = 14
        Me.BackHlk.TabStop = True
        Me.BackHlk.Text = "<< Back"
        Me.BackHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'DescriptionLbl
        '
        Me.DescriptionLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLbl.ForeColor = System.Drawing.Color.Gray
        Me.DescriptionLbl.Location = New System.Drawing.Point(-3, 12)
        Me.DescriptionLbl.Name = "DescriptionLbl"
        Me.DescriptionLbl.Size = New System.Drawing.Size(511, 19)
        Me.DescriptionLbl.TabIndex = 11
        Me.DescriptionLbl.Text = "Please read the license agreement carefully and check the field below if you agre" & _
    "e."
        '
        'LicensePanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "LicensePanel"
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
    Friend WithEvents DescriptionLbl As System.Windows.Forms.Label
    Friend WithEvents BackHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents LicenseFld As System.Windows.Forms.TextBox
    Friend WithEvents BrowseFolderDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents AgreeFld As System.Windows.Forms.CheckBox
    Friend WithEvents NextHlk As System.Windows.Forms.LinkLabel
End Class
End Namespace

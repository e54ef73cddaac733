Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseLocationPanel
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
        Me.BrowseHlk = New System.Windows.Forms.LinkLabel()
        Me.PathFld = New System.Windows.Forms.TextBox()
        Me.BackHlk = New System.Windows.Forms.LinkLabel()
        Me.NextHlk = New System.Windows.Forms.LinkLabel()
        Me.DescriptionLbl = New System.Windows.Forms.Label()
        Me.FolderPbx = New System.Windows.Forms.PictureBox()
        Me.BrowseFolderDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.BackgroundPnl.SuspendLayout()
        Me.ContentPnl.SuspendLayout()
        CType(Me.FolderPbx, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TitleLbl.Size = New System.Drawing.Size(298, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "Choose Installation Folder"
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.BrowseHlk)
        Me.ContentPnl.Controls.Add(Me.PathFld)
        Me.ContentPnl.Controls.Add(Me.BackHlk)
        Me.ContentPnl.Controls.Add(Me.NextHlk)
        Me.ContentPnl.Controls.Add(Me.DescriptionLbl)
        Me.ContentPnl.Controls.Add(Me.FolderPbx)
        Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
        Me.ContentPnl.TabIndex = 8
        '
        'BrowseHlk
        '
        Me.BrowseHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BrowseHlk.AutoSize = True
        Me.BrowseHlk.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.BrowseHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BrowseHlk.Location = New System.Drawing.Point(56, 163)
        Me.BrowseHlk.Name = "BrowseHlk"
        Me.BrowseHlk.Size = New System.Drawing.Size(102, 19)
        Me.BrowseHlk.TabIndex = 16
        Me.BrowseHlk.TabStop = True
        Me.BrowseHlk.Text = "Browse Folder..."
        Me.BrowseHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'PathFld
        '
        Me.PathFld.Location = New System.Drawing.Point(60, 129)
        Me.PathFld.Name = "PathFld"
        Me.PathFld.Size = New System.Drawing.Size(428, 33)
        Me.PathFld.TabIndex = 15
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
        'NextHlk
        '
        Me.NextHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.NextHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Location = New System.Drawing.Point(386, 293)
        Me.NextHlk.Name = "NextHlk"
        Me.NextHlk.Size = New System.Drawing.Size(122, 21)
        Me.NextHlk.TabIndex = 9
        Me.NextHlk.TabStop = True
        Me.NextHlk.Text = "Next >>"
        Me.NextHlk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NextHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'DescriptionLbl
        '
        Me.DescriptionLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLbl.ForeColor = System.Drawing.Color.Gray
        Me.DescriptionLbl.Location = New System.Drawing.Point(19, 33)
        Me.DescriptionLbl.Name = "DescriptionLbl"
        Me.DescriptionLbl.Size = New System.Drawing.Size(469, 59)
        Me.DescriptionLbl.TabIndex = 11
        Me.DescriptionLbl.Text = "Please choose the folder you want CalviTor Real Weather to be installed in. This" & _ 
    " can be any folder on your computer and does not have to be the folder of your f" & _ 
    "light simulator."
        '
        'FolderPbx
        '
        Me.FolderPbx.Image = Global.CalviTor.RealWeather.Setup.Ui.My.Resources.Resources.Image_C_Folder
        Me.FolderPbx.Location = New System.Drawing.Point(22, 129)
        Me.FolderPbx.Name = "FolderPbx"
        Me.FolderPbx.Size = New System.Drawing.Size(32, 32)
        Me.FolderPbx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FolderPbx.TabIndex = 9
        Me.FolderPbx.TabStop = False
        '
        'ChooseLocationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ChooseLocationPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(600, 400)
        Me.BackgroundPnl.ResumeLayout(False)
        Me.BackgroundPnl.PerformLayout()
        Me.ContentPnl.ResumeLayout(False)
        Me.ContentPnl.PerformLayout()
        CType(Me.FolderPbx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPnl As System.Windows.Forms.Panel
    Friend WithEvents TitleLbl As System.Windows.Forms.Label
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLbl As System.Windows.Forms.Label
    Friend WithEvents FolderPbx As System.Windows.Forms.PictureBox
    Friend WithEvents NextHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents BackHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents BrowseHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents PathFld As System.Windows.Forms.TextBox
    Friend WithEvents BrowseFolderDlg As System.Windows.Forms.FolderBrowserDialog

End Class
End Namespace

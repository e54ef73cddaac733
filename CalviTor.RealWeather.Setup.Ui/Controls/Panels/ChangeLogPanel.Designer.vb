Namespace Controls.Panels
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class ChangeLogPanel
    Inherits System.Windows.Forms.UserControl

    'Das UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.BackgroundPnl = New System.Windows.Forms.Panel()
      Me.TitleLbl = New System.Windows.Forms.Label()
      Me.ContentPnl = New System.Windows.Forms.Panel()
      Me.InstallHlk = New System.Windows.Forms.LinkLabel()
      Me.ChangeLogFld = New System.Windows.Forms.TextBox()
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
      Me.TitleLbl.Size = New System.Drawing.Size(145, 32)
      Me.TitleLbl.TabIndex = 1
      Me.TitleLbl.Text = "Change Log"
      '
      'ContentPnl
      '
      Me.ContentPnl.Controls.Add(Me.InstallHlk)
      Me.ContentPnl.Controls.Add(Me.ChangeLogFld)
      Me.ContentPnl.Controls.Add(Me.BackHlk)
      Me.ContentPnl.Controls.Add(Me.DescriptionLbl)
      Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
      Me.ContentPnl.Name = "ContentPnl"
      Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
      Me.ContentPnl.TabIndex = 8
      '
      'InstallHlk
      '
      Me.InstallHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.InstallHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
      Me.InstallHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.InstallHlk.Location = New System.Drawing.Point(320, 293)
      Me.InstallHlk.Name = "InstallHlk"
      Me.InstallHlk.Size = New System.Drawing.Size(188, 21)
      Me.InstallHlk.TabIndex = 16
      Me.InstallHlk.TabStop = True
      Me.InstallHlk.Text = "Next >>"
      Me.InstallHlk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.InstallHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      '
      'ChangeLogFld
      '
      Me.ChangeLogFld.BackColor = System.Drawing.Color.White
      Me.ChangeLogFld.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ChangeLogFld.ForeColor = System.Drawing.Color.DimGray
      Me.ChangeLogFld.Location = New System.Drawing.Point(0, 41)
      Me.ChangeLogFld.Multiline = True
      Me.ChangeLogFld.Name = "ChangeLogFld"
      Me.ChangeLogFld.ReadOnly = True
      Me.ChangeLogFld.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.ChangeLogFld.Size = New System.Drawing.Size(508, 233)
      Me.ChangeLogFld.TabIndex = 15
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
      Me.DescriptionLbl.Text = "The following list contains all changes for all released versions of CalviTor Re" & _
    "al Weather."
      '
      'ChangeLogPanel
      '
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.BackColor = System.Drawing.Color.Silver
      Me.Controls.Add(Me.BackgroundPnl)
      Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Name = "ChangeLogPanel"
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
    Friend WithEvents ChangeLogFld As System.Windows.Forms.TextBox
    Friend WithEvents BrowseFolderDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents InstallHlk As System.Windows.Forms.LinkLabel
  End Class
End Namespace

Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallPanel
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
        Me.InstallProgressBar = New CalviTor.RealWeather.Setup.Ui.Controls.Bars.ProgressBar()
        Me.DescriptionLbl = New System.Windows.Forms.Label()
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
        Me.TitleLbl.Size = New System.Drawing.Size(132, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "Installing..."
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.InstallProgressBar)
        Me.ContentPnl.Controls.Add(Me.DescriptionLbl)
        Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
        Me.ContentPnl.TabIndex = 8
        '
        'InstallProgressBar
        '
        Me.InstallProgressBar.BackColor = System.Drawing.Color.White
        Me.InstallProgressBar.Location = New System.Drawing.Point(19, 127)
        Me.InstallProgressBar.Name = "InstallProgressBar"
        Me.InstallProgressBar.Padding = New System.Windows.Forms.Padding(1)
        Me.InstallProgressBar.Size = New System.Drawing.Size(469, 24)
        Me.InstallProgressBar.TabIndex = 12
        '
        'DescriptionLbl
        '
        Me.DescriptionLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLbl.ForeColor = System.Drawing.Color.Gray
        Me.DescriptionLbl.Location = New System.Drawing.Point(19, 33)
        Me.DescriptionLbl.Name = "DescriptionLbl"
        Me.DescriptionLbl.Size = New System.Drawing.Size(469, 82)
        Me.DescriptionLbl.TabIndex = 11
        Me.DescriptionLbl.Text = "Please wait while CalviTor Real Weather is installed with the given configurat" & _
    "ion settings. This may take a few minutes."
        '
        'InstallPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "InstallPanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(600, 400)
        Me.BackgroundPnl.ResumeLayout(False)
        Me.BackgroundPnl.PerformLayout()
        Me.ContentPnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPnl As System.Windows.Forms.Panel
    Friend WithEvents TitleLbl As System.Windows.Forms.Label
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLbl As System.Windows.Forms.Label
    Friend WithEvents InstallProgressBar As CalviTor.RealWeather.Setup.Ui.Controls.Bars.ProgressBar
End Class
End Namespace

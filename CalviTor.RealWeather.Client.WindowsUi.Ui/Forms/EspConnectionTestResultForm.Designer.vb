Namespace Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EspConnectionTestResultForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EspConnectionTestResultForm))
        Me.EsSimConLabel = New System.Windows.Forms.Label()
        Me.FsXConLabel = New System.Windows.Forms.Label()
        Me.BackButtonHyperlink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.FsxYesPictureBx = New System.Windows.Forms.PictureBox()
        Me.FsxNoPictureBx = New System.Windows.Forms.PictureBox()
        Me.FsXLabel = New System.Windows.Forms.Label()
        Me.FsxV2PictureBx = New System.Windows.Forms.PictureBox()
        Me.Fsx2NoPictureBx = New System.Windows.Forms.PictureBox()
        Me.FsX2Label = New System.Windows.Forms.Label()
        Me.Fsx3YesPictureBx = New System.Windows.Forms.PictureBox()
        Me.Fsx3NoPictureBx = New System.Windows.Forms.PictureBox()
        Me.FsX3Label = New System.Windows.Forms.Label()
        Me.FsxSePictureBx = New System.Windows.Forms.PictureBox()
        Me.Fsx9NoPictureBx = New System.Windows.Forms.PictureBox()
        Me.FsX9Label = New System.Windows.Forms.Label()
        Me.Fsx10YesPictureBx = New System.Windows.Forms.PictureBox()
        Me.Fsx10NoPictureBx = New System.Windows.Forms.PictureBox()
        Me.Fsx10label = New System.Windows.Forms.Label()
        CType(Me.FsxYesPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FsxNoPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FsxV2PictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx2NoPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx3YesPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx3NoPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FsxSePictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx9NoPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx10YesPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fsx10NoPictureBx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EsSimConLabel
        '
        Me.EsSimConLabel.AutoSize = True
        Me.EsSimConLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EsSimConLabel.Location = New System.Drawing.Point(20, 62)
        Me.EsSimConLabel.Name = "EsSimConLabel"
        Me.EsSimConLabel.Size = New System.Drawing.Size(102, 21)
        Me.EsSimConLabel.TabIndex = 0
        Me.EsSimConLabel.Text = "Not connected"
        '
        'FsXConLabel
        '
        Me.FsXConLabel.AutoSize = True
        Me.FsXConLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsXConLabel.Location = New System.Drawing.Point(20, 114)
        Me.FsXConLabel.Name = "FsXConLabel"
        Me.FsXConLabel.Size = New System.Drawing.Size(66, 21)
        Me.FsXConLabel.TabIndex = 1
        Me.FsXConLabel.Text = "Error FSX"
        '
        'BackButtonHyperlink
        '
        Me.BackButtonHyperlink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackButtonHyperlink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackButtonHyperlink.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.BackButtonHyperlink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.BackButtonHyperlink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BackButtonHyperlink.Location = New System.Drawing.Point(420, 155)
        Me.BackButtonHyperlink.Name = "BackButtonHyperlink"
        Me.BackButtonHyperlink.Size = New System.Drawing.Size(165, 27)
        Me.BackButtonHyperlink.TabIndex = 9
        Me.BackButtonHyperlink.TabStop = True
        Me.BackButtonHyperlink.Text = "Close"
        Me.BackButtonHyperlink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BackButtonHyperlink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'FsxYesPictureBx
        '
        Me.FsxYesPictureBx.Image = CType(resources.GetObject("FsxYesPictureBx.Image"), System.Drawing.Image)
        Me.FsxYesPictureBx.Location = New System.Drawing.Point(220, 109)
        Me.FsxYesPictureBx.Name = "FsxYesPictureBx"
        Me.FsxYesPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.FsxYesPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FsxYesPictureBx.TabIndex = 39
        Me.FsxYesPictureBx.TabStop = False
        '
        'FsxNoPictureBx
        '
        Me.FsxNoPictureBx.Image = CType(resources.GetObject("FsxNoPictureBx.Image"), System.Drawing.Image)
        Me.FsxNoPictureBx.Location = New System.Drawing.Point(220, 57)
        Me.FsxNoPictureBx.Name = "FsxNoPictureBx"
        Me.FsxNoPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.FsxNoPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FsxNoPictureBx.TabIndex = 38
        Me.FsxNoPictureBx.TabStop = False
        '
        'FsXLabel
        '
        Me.FsXLabel.AutoSize = True
        Me.FsXLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsXLabel.Location = New System.Drawing.Point(206, 32)
        Me.FsXLabel.Name = "FsXLabel"
        Me.FsXLabel.Size = New System.Drawing.Size(55, 17)
        Me.FsXLabel.TabIndex = 37
        Me.FsXLabel.Text = "  FSX"
        '
        'FsxV2PictureBx
        '
        Me.FsxV2PictureBx.Image = CType(resources.GetObject("FsxV2PictureBx.Image"), System.Drawing.Image)
        Me.FsxV2PictureBx.Location = New System.Drawing.Point(302, 109)
        Me.FsxV2PictureBx.Name = "FsxV2PictureBx"
        Me.FsxV2PictureBx.Size = New System.Drawing.Size(32, 32)
        Me.FsxV2PictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FsxV2PictureBx.TabIndex = 42
        Me.FsxV2PictureBx.TabStop = False
        '
        'Fsx2NoPictureBx
        '
        Me.Fsx2NoPictureBx.Image = CType(resources.GetObject("Fsx2NoPictureBx.Image"), System.Drawing.Image)
        Me.Fsx2NoPictureBx.Location = New System.Drawing.Point(302, 57)
        Me.Fsx2NoPictureBx.Name = "Fsx2NoPictureBx"
        Me.Fsx2NoPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx2NoPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx2NoPictureBx.TabIndex = 41
        Me.Fsx2NoPictureBx.TabStop = False
        '
        'FsX2Label
        '
        Me.FsX2Label.AutoSize = True
        Me.FsX2Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsX2Label.Location = New System.Drawing.Point(288, 32)
        Me.FsX2Label.Name = "FsX2Label"
        Me.FsX2Label.Size = New System.Drawing.Size(55, 17)
        Me.FsX2Label.TabIndex = 40
        Me.FsX2Label.Text = "  FSX2"
        '
        'Fsx3YesPictureBx
        '
        Me.Fsx3YesPictureBx.Image = CType(resources.GetObject("Fsx3YesPictureBx.Image"), System.Drawing.Image)
        Me.Fsx3YesPictureBx.Location = New System.Drawing.Point(381, 109)
        Me.Fsx3YesPictureBx.Name = "Fsx3YesPictureBx"
        Me.Fsx3YesPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx3YesPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx3YesPictureBx.TabIndex = 45
        Me.Fsx3YesPictureBx.TabStop = False
        '
        'Fsx3NoPictureBx
        '
        Me.Fsx3NoPictureBx.Image = CType(resources.GetObject("Fsx3NoPictureBx.Image"), System.Drawing.Image)
        Me.Fsx3NoPictureBx.Location = New System.Drawing.Point(381, 57)
        Me.Fsx3NoPictureBx.Name = "Fsx3NoPictureBx"
        Me.Fsx3NoPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx3NoPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx3NoPictureBx.TabIndex = 44
        Me.Fsx3NoPictureBx.TabStop = False
        '
        'FsX3Label
        '
        Me.FsX3Label.AutoSize = True
        Me.FsX3Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsX3Label.Location = New System.Drawing.Point(367, 32)
        Me.FsX3Label.Name = "FsX3Label"
        Me.FsX3Label.Size = New System.Drawing.Size(55, 17)
        Me.FsX3Label.TabIndex = 43
        Me.FsX3Label.Text = "  FSX3"
        '
        'FsxSePictureBx
        '
        Me.FsxSePictureBx.Image = CType(resources.GetObject("FsxSePictureBx.Image"), System.Drawing.Image)
        Me.FsxSePictureBx.Location = New System.Drawing.Point(464, 109)
        Me.FsxSePictureBx.Name = "FsxSePictureBx"
        Me.FsxSePictureBx.Size = New System.Drawing.Size(32, 32)
        Me.FsxSePictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FsxSePictureBx.TabIndex = 48
        Me.FsxSePictureBx.TabStop = False
        '
        'Fsx9NoPictureBx
        '
        Me.Fsx9NoPictureBx.Image = CType(resources.GetObject("Fsx9NoPictureBx.Image"), System.Drawing.Image)
        Me.Fsx9NoPictureBx.Location = New System.Drawing.Point(464, 57)
        Me.Fsx9NoPictureBx.Name = "Fsx9NoPictureBx"
        Me.Fsx9NoPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx9NoPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx9NoPictureBx.TabIndex = 47
        Me.Fsx9NoPictureBx.TabStop = False
        '
        'FsX9Label
        '
        Me.FsX9Label.AutoSize = True
        Me.FsX9Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FsX9Label.Location = New System.Drawing.Point(450, 32)
        Me.FsX9Label.Name = "FsX9Label"
        Me.FsX9Label.Size = New System.Drawing.Size(55, 17)
        Me.FsX9Label.TabIndex = 46
        Me.FsX9Label.Text = "  FSX-SE"
        '
        'Fsx10YesPictureBx
        '
        Me.Fsx10YesPictureBx.Image = CType(resources.GetObject("Fsx10YesPictureBx.Image"), System.Drawing.Image)
        Me.Fsx10YesPictureBx.Location = New System.Drawing.Point(544, 109)
        Me.Fsx10YesPictureBx.Name = "Fsx10YesPictureBx"
        Me.Fsx10YesPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx10YesPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx10YesPictureBx.TabIndex = 51
        Me.Fsx10YesPictureBx.TabStop = False
        '
        'Fsx10NoPictureBx
        '
        Me.Fsx10NoPictureBx.Image = CType(resources.GetObject("Fsx10NoPictureBx.Image"), System.Drawing.Image)
        Me.Fsx10NoPictureBx.Location = New System.Drawing.Point(544, 57)
        Me.Fsx10NoPictureBx.Name = "Fsx10NoPictureBx"
        Me.Fsx10NoPictureBx.Size = New System.Drawing.Size(32, 32)
        Me.Fsx10NoPictureBx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Fsx10NoPictureBx.TabIndex = 50
        Me.Fsx10NoPictureBx.TabStop = False
        '
        'Fsx10label
        '
        Me.Fsx10label.AutoSize = True
        Me.Fsx10label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fsx10label.Location = New System.Drawing.Point(530, 32)
        Me.Fsx10label.Name = "Fsx10label"
        Me.Fsx10label.Size = New System.Drawing.Size(55, 17)
        Me.Fsx10label.TabIndex = 49
        Me.Fsx10label.Text = " X 10.0"
        '
        'EspConnectionTestResultForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(610, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.Fsx10YesPictureBx)
        Me.Controls.Add(Me.Fsx10NoPictureBx)
        Me.Controls.Add(Me.Fsx10label)
        Me.Controls.Add(Me.FsxSePictureBx)
        Me.Controls.Add(Me.Fsx9NoPictureBx)
        Me.Controls.Add(Me.FsX9Label)
        Me.Controls.Add(Me.Fsx3YesPictureBx)
        Me.Controls.Add(Me.Fsx3NoPictureBx)
        Me.Controls.Add(Me.FsX3Label)
        Me.Controls.Add(Me.FsxV2PictureBx)
        Me.Controls.Add(Me.Fsx2NoPictureBx)
        Me.Controls.Add(Me.FsX2Label)
        Me.Controls.Add(Me.FsxYesPictureBx)
        Me.Controls.Add(Me.FsxNoPictureBx)
        Me.Controls.Add(Me.FsXLabel)
        Me.Controls.Add(Me.BackButtonHyperlink)
        Me.Controls.Add(Me.FsXConLabel)
        Me.Controls.Add(Me.EsSimConLabel)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EspConnectionTestResultForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ESP Connection Test Result"
        CType(Me.FsxYesPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FsxNoPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FsxV2PictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx2NoPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx3YesPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx3NoPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FsxSePictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx9NoPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx10YesPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fsx10NoPictureBx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EsSimConLabel As Label
    Friend WithEvents FsXConLabel As Label
    Friend WithEvents BackButtonHyperlink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents FsxYesPictureBx As PictureBox
    Friend WithEvents FsxNoPictureBx As PictureBox
    Friend WithEvents FsXLabel As Label
    Friend WithEvents FsxV2PictureBx As PictureBox
    Friend WithEvents Fsx2NoPictureBx As PictureBox
    Friend WithEvents FsX2Label As Label
    Friend WithEvents Fsx3YesPictureBx As PictureBox
    Friend WithEvents Fsx3NoPictureBx As PictureBox
    Friend WithEvents FsX3Label As Label
    Friend WithEvents FsxSePictureBx As PictureBox
    Friend WithEvents Fsx9NoPictureBx As PictureBox
    Friend WithEvents FsX9Label As Label
    Friend WithEvents Fsx10YesPictureBx As PictureBox
    Friend WithEvents Fsx10NoPictureBx As PictureBox
    Friend WithEvents Fsx10label As Label
End Class

End Namespace

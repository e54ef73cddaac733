Namespace Controls.Panels

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanguagePanel
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.FrenchLbl = New System.Windows.Forms.Label()
        Me.FrenchFld = New System.Windows.Forms.RadioButton()
        Me.FrenchPbx = New System.Windows.Forms.PictureBox()
        Me.QuitHlk = New System.Windows.Forms.LinkLabel()
        Me.NextHlk = New System.Windows.Forms.LinkLabel()
        Me.GermanLbl = New System.Windows.Forms.Label()
        Me.GermanFld = New System.Windows.Forms.RadioButton()
        Me.EnglishLbl = New System.Windows.Forms.Label()
        Me.EnglishFld = New System.Windows.Forms.RadioButton()
        Me.EnglishPbx = New System.Windows.Forms.PictureBox()
        Me.GermanPbx = New System.Windows.Forms.PictureBox()
        Me.BackgroundPnl.SuspendLayout()
        Me.ContentPnl.SuspendLayout()
        CType(Me.FrenchPbx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnglishPbx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GermanPbx, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TitleLbl.Size = New System.Drawing.Size(422, 32)
        Me.TitleLbl.TabIndex = 1
        Me.TitleLbl.Text = "Welcome / Willkommen / Bienvenue!"
        '
        'ContentPnl
        '
        Me.ContentPnl.Controls.Add(Me.FrenchLbl)
        Me.ContentPnl.Controls.Add(Me.FrenchFld)
        Me.ContentPnl.Controls.Add(Me.FrenchPbx)
        Me.ContentPnl.Controls.Add(Me.QuitHlk)
        Me.ContentPnl.Controls.Add(Me.NextHlk)
        Me.ContentPnl.Controls.Add(Me.GermanLbl)
        Me.ContentPnl.Controls.Add(Me.GermanFld)
        Me.ContentPnl.Controls.Add(Me.EnglishLbl)
        Me.ContentPnl.Controls.Add(Me.EnglishFld)
        Me.ContentPnl.Controls.Add(Me.EnglishPbx)
        Me.ContentPnl.Controls.Add(Me.GermanPbx)
        Me.ContentPnl.Location = New System.Drawing.Point(43, 81)
        Me.ContentPnl.Name = "ContentPnl"
        Me.ContentPnl.Size = New System.Drawing.Size(508, 314)
        Me.ContentPnl.TabIndex = 8
        '
        'FrenchLbl
        '
        Me.FrenchLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrenchLbl.ForeColor = System.Drawing.Color.Gray
        Me.FrenchLbl.Location = New System.Drawing.Point(86, 225)
        Me.FrenchLbl.Name = "FrenchLbl"
        Me.FrenchLbl.Size = New System.Drawing.Size(402, 55)
        Me.FrenchLbl.TabIndex = 17
        Me.FrenchLbl.Text = "Sélectionnez cette option pour commencer l'installation en français. CalviTor Rea" & _
    "l Weather sera en suite installé dans sa version française."
        '
        'FrenchFld
        '
        Me.FrenchFld.AutoSize = True
        Me.FrenchFld.Location = New System.Drawing.Point(68, 198)
        Me.FrenchFld.Name = "FrenchFld"
        Me.FrenchFld.Size = New System.Drawing.Size(92, 29)
        Me.FrenchFld.TabIndex = 16
        Me.FrenchFld.Text = "Français"
        Me.FrenchFld.UseVisualStyleBackColor = True
        '
        'FrenchPbx
        '
        Me.FrenchPbx.Image = Global.CalviTor.RealWeather.Setup.Ui.My.Resources.Resources.Image_C_FlagFrance
        Me.FrenchPbx.Location = New System.Drawing.Point(32, 208)
        Me.FrenchPbx.Name = "FrenchPbx"
        Me.FrenchPbx.Size = New System.Drawing.Size(16, 11)
        Me.FrenchPbx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.FrenchPbx.TabIndex = 15
        Me.FrenchPbx.TabStop = False
        '
        'QuitHlk
        '
        Me.QuitHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.QuitHlk.AutoSize = True
        Me.QuitHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.QuitHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.QuitHlk.Location = New System.Drawing.Point(-3, 293)
        Me.QuitHlk.Name = "QuitHlk"
        Me.QuitHlk.Size = New System.Drawing.Size(173, 21)
        Me.QuitHlk.TabIndex = 14
        Me.QuitHlk.TabStop = True
        Me.QuitHlk.Text = "Quit / Beenden / Arrêter"
        Me.QuitHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'NextHlk
        '
        Me.NextHlk.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.AutoSize = True
        Me.NextHlk.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.NextHlk.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.NextHlk.Location = New System.Drawing.Point(335, 293)
        Me.NextHlk.Name = "NextHlk"
        Me.NextHlk.Size = New System.Drawing.Size(175, 21)
        Me.NextHlk.TabIndex = 9
        Me.NextHlk.TabStop = True
        Me.NextHlk.Text = "Next / Weiter / Avant >>"
        Me.NextHlk.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'GermanLbl
        '
        Me.GermanLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GermanLbl.ForeColor = System.Drawing.Color.Gray
        Me.GermanLbl.Location = New System.Drawing.Point(86, 140)
        Me.GermanLbl.Name = "GermanLbl"
        Me.GermanLbl.Size = New System.Drawing.Size(402, 55)
        Me.GermanLbl.TabIndex = 13
        Me.GermanLbl.Text = "Wählen Sie diese Option, wenn Sie die Installation auf Deutsch starten möchten. Da" & _
    "bei wird CalviTor Real Weather mit aktiviertem deutschem Sprachpaket installier" & _
    "t."
        '
        'GermanFld
        '
        Me.GermanFld.AutoSize = True
        Me.GermanFld.Location = New System.Drawing.Point(68, 113)
        Me.GermanFld.Name = "GermanFld"
        Me.GermanFld.Size = New System.Drawing.Size(94, 29)
        Me.GermanFld.TabIndex = 12
        Me.GermanFld.Text = "Deutsch"
        Me.GermanFld.UseVisualStyleBackColor = True
        '
        'EnglishLbl
        '
        Me.EnglishLbl.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnglishLbl.ForeColor = System.Drawing.Color.Gray
        Me.EnglishLbl.Location = New System.Drawing.Point(86, 51)
        Me.EnglishLbl.Name = "EnglishLbl"
        Me.EnglishLbl.Size = New System.Drawing.Size(402, 59)
        Me.EnglishLbl.TabIndex = 11
        Me.EnglishLbl.Text = "Choose this option if you want to continue the installation in English. This will " & _
    "install CalviTor Real Weather with the english language package activated."
        '
        'EnglishFld
        '
        Me.EnglishFld.AutoSize = True
        Me.EnglishFld.Checked = True
        Me.EnglishFld.Location = New System.Drawing.Point(68, 24)
        Me.EnglishFld.Name = "EnglishFld"
        Me.EnglishFld.Size = New System.Drawing.Size(86, 29)
        Me.EnglishFld.TabIndex = 10
        Me.EnglishFld.TabStop = True
        Me.EnglishFld.Text = "English"
        Me.EnglishFld.UseVisualStyleBackColor = True
        '
        'EnglishPbx
        '
        Me.EnglishPbx.Image = Global.CalviTor.RealWeather.Setup.Ui.My.Resources.Resources.Image_C_FlagUkUsa
        Me.EnglishPbx.Location = New System.Drawing.Point(32, 33)
        Me.EnglishPbx.Name = "EnglishPbx"
        Me.EnglishPbx.Size = New System.Drawing.Size(16, 11)
        Me.EnglishPbx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.EnglishPbx.TabIndex = 9
        Me.EnglishPbx.TabStop = False
        '
        'GermanPbx
        '
        Me.GermanPbx.Image = Global.CalviTor.RealWeather.Setup.Ui.My.Resources.Resources.Image_C_FlagGermany
        Me.GermanPbx.Location = New System.Drawing.Point(32, 123)
        Me.GermanPbx.Name = "GermanPbx"
        Me.GermanPbx.Size = New System.Drawing.Size(16, 11)
        Me.GermanPbx.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.GermanPbx.TabIndex = 8
        Me.GermanPbx.TabStop = False
        '
        'LanguagePanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPnl)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "LanguagePanel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(600, 400)
        Me.BackgroundPnl.ResumeLayout(False)
        Me.BackgroundPnl.PerformLayout()
        Me.ContentPnl.ResumeLayout(False)
        Me.ContentPnl.PerformLayout()
        CType(Me.FrenchPbx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnglishPbx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GermanPbx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPnl As System.Windows.Forms.Panel
    Friend WithEvents TitleLbl As System.Windows.Forms.Label
    Friend WithEvents ContentPnl As System.Windows.Forms.Panel
    Friend WithEvents GermanLbl As System.Windows.Forms.Label
    Friend WithEvents GermanFld As System.Windows.Forms.RadioButton
    Friend WithEvents EnglishLbl As System.Windows.Forms.Label
    Friend WithEvents EnglishFld As System.Windows.Forms.RadioButton
    Friend WithEvents EnglishPbx As System.Windows.Forms.PictureBox
    Friend WithEvents GermanPbx As System.Windows.Forms.PictureBox
    Friend WithEvents NextHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents QuitHlk As System.Windows.Forms.LinkLabel
    Friend WithEvents FrenchLbl As System.Windows.Forms.Label
    Friend WithEvents FrenchFld As System.Windows.Forms.RadioButton
    Friend WithEvents FrenchPbx As System.Windows.Forms.PictureBox

End Class

End Namespace

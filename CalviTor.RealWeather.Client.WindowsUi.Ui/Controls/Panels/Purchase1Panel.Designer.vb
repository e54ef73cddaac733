Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Purchase1Panel
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackgroundPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.FormPanel = New System.Windows.Forms.Panel()
        Me.IntroLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.SubmitLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.PasswordLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UserNameLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.NewUserRadio = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedRadioButton()
        Me.NewUserDescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.LearnMoreLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.AccountRadio = New CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedRadioButton()
        Me.AccountDescriptionLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.HelpLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.BackgroundPanel.SuspendLayout()
        Me.FormPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.BackColor = System.Drawing.Color.White
        Me.BackgroundPanel.Controls.Add(Me.TitleLabel)
        Me.BackgroundPanel.Controls.Add(Me.FormPanel)
        Me.BackgroundPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPanel.Location = New System.Drawing.Point(1, 1)
        Me.BackgroundPanel.Name = "panelRoot"
        Me.BackgroundPanel.Size = New System.Drawing.Size(751, 529)
        Me.BackgroundPanel.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
        Me.TitleLabel.Name = "labelTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(257, 32)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Account Data Transfer"
        '
        'FormPanel
        '
        Me.FormPanel.Controls.Add(Me.IntroLabel)
        Me.FormPanel.Controls.Add(Me.SubmitLink)
        Me.FormPanel.Controls.Add(Me.PasswordLabel)
        Me.FormPanel.Controls.Add(Me.PasswordTextBox)
        Me.FormPanel.Controls.Add(Me.UserNameLabel)
        Me.FormPanel.Controls.Add(Me.UserNameTextBox)
        Me.FormPanel.Controls.Add(Me.NewUserRadio)
        Me.FormPanel.Controls.Add(Me.NewUserDescriptionLabel)
        Me.FormPanel.Controls.Add(Me.LearnMoreLink)
        Me.FormPanel.Controls.Add(Me.AccountRadio)
        Me.FormPanel.Controls.Add(Me.AccountDescriptionLabel)
        Me.FormPanel.Controls.Add(Me.HelpLink)
        Me.FormPanel.Location = New System.Drawing.Point(36, 78)
        Me.FormPanel.Name = "panelContainer"
        Me.FormPanel.Size = New System.Drawing.Size(712, 410)
        Me.FormPanel.TabIndex = 4
        '
        'IntroLabel
        '
        Me.IntroLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IntroLabel.ForeColor = System.Drawing.Color.Gray
        Me.IntroLabel.Location = New System.Drawing.Point(-3, 0)
        Me.IntroLabel.Name = "labelRootNotice"
        Me.IntroLabel.Size = New System.Drawing.Size(572, 56)
        Me.IntroLabel.TabIndex = 33
        Me.IntroLabel.Text = "You have already registered with RealWeather. Please enter your account data for " & _
    "transfer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    " "
        '
        'SubmitLink
        '
        Me.SubmitLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
        Me.SubmitLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SubmitLink.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.SubmitLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.SubmitLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SubmitLink.Location = New System.Drawing.Point(558, 389)
        Me.SubmitLink.Name = "linklabelNext"
        Me.SubmitLink.Size = New System.Drawing.Size(151, 21)
        Me.SubmitLink.TabIndex = 32
        Me.SubmitLink.TabStop = True
        Me.SubmitLink.Text = "Next »"
        Me.SubmitLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SubmitLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.PasswordLabel.Location = New System.Drawing.Point(101, 215)
        Me.PasswordLabel.Name = "labelAccountCaption"
        Me.PasswordLabel.Size = New System.Drawing.Size(186, 29)
        Me.PasswordLabel.TabIndex = 31
        Me.PasswordLabel.Text = "Your Account:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.PasswordTextBox.Location = New System.Drawing.Point(297, 215)
        Me.PasswordTextBox.Name = "textboxAccount"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(373, 29)
        Me.PasswordTextBox.TabIndex = 30
        '
        'UserNameLabel
        '
        Me.UserNameLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.UserNameLabel.Location = New System.Drawing.Point(101, 179)
        Me.UserNameLabel.Name = "labelLoginCaption"
        Me.UserNameLabel.Size = New System.Drawing.Size(190, 29)
        Me.UserNameLabel.TabIndex = 29
        Me.UserNameLabel.Text = "Your Login:"
        Me.UserNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.UserNameTextBox.Location = New System.Drawing.Point(297, 180)
        Me.UserNameTextBox.Name = "textboxLogin"
        Me.UserNameTextBox.Size = New System.Drawing.Size(373, 29)
        Me.UserNameTextBox.TabIndex = 28
        '
        'NewUserRadio
        '
        Me.NewUserRadio.AutoSize = True
        Me.NewUserRadio.Location = New System.Drawing.Point(54, 278)
        Me.NewUserRadio.Name = "radiobuttonSwitch"
        Me.NewUserRadio.Size = New System.Drawing.Size(416, 29)
        Me.NewUserRadio.TabIndex = 27
        Me.NewUserRadio.Text = "I want to transfer another account"
        Me.NewUserRadio.UseVisualStyleBackColor = True
        '
        'NewUserDescriptionLabel
        '
        Me.NewUserDescriptionLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewUserDescriptionLabel.ForeColor = System.Drawing.Color.Gray
        Me.NewUserDescriptionLabel.Location = New System.Drawing.Point(73, 305)
        Me.NewUserDescriptionLabel.Name = "labelSwitchNotice"
        Me.NewUserDescriptionLabel.Size = New System.Drawing.Size(577, 38)
        Me.NewUserDescriptionLabel.TabIndex = 26
        Me.NewUserDescriptionLabel.Text = "Please enter your ANOTHER account data that is linked to the account registered i" & _
    "n RealWeather."
        '
        'LearnMoreLink
        '
        Me.LearnMoreLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
        Me.LearnMoreLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LearnMoreLink.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.LearnMoreLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LearnMoreLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LearnMoreLink.Location = New System.Drawing.Point(72, 151)
        Me.LearnMoreLink.Name = "linklabelLogout"
        Me.LearnMoreLink.Size = New System.Drawing.Size(494, 21)
        Me.LearnMoreLink.TabIndex = 25
        Me.LearnMoreLink.TabStop = True
        Me.LearnMoreLink.Text = "If your RealWeather account is banned, log out here and try again."
        Me.LearnMoreLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LearnMoreLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'AccountRadio
        '
        Me.AccountRadio.AutoSize = True
        Me.AccountRadio.Checked = True
        Me.AccountRadio.Location = New System.Drawing.Point(54, 90)
        Me.AccountRadio.Name = "radiobuttonCurrent"
        Me.AccountRadio.Size = New System.Drawing.Size(376, 29)
        Me.AccountRadio.TabIndex = 24
        Me.AccountRadio.TabStop = True
        Me.AccountRadio.Text = "I want to use current account"
        Me.AccountRadio.UseVisualStyleBackColor = True
        '
        'AccountDescriptionLabel
        '
        Me.AccountDescriptionLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccountDescriptionLabel.ForeColor = System.Drawing.Color.Gray
        Me.AccountDescriptionLabel.Location = New System.Drawing.Point(73, 117)
        Me.AccountDescriptionLabel.Name = "labelCurrentNotice"
        Me.AccountDescriptionLabel.Size = New System.Drawing.Size(597, 38)
        Me.AccountDescriptionLabel.TabIndex = 23
        Me.AccountDescriptionLabel.Text = "Please enter your current account data that is to be linked to the account regist" & _
    "ered in RealWeather."
        '
        'HelpLink
        '
        Me.HelpLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
        Me.HelpLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.HelpLink.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.HelpLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.HelpLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.HelpLink.Location = New System.Drawing.Point(3, 389)
        Me.HelpLink.Name = "linklabelCancel"
        Me.HelpLink.Size = New System.Drawing.Size(151, 21)
        Me.HelpLink.TabIndex = 7
        Me.HelpLink.TabStop = True
        Me.HelpLink.Text = "Cancel"
        Me.HelpLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'Purchase1Panel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.BackgroundPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Purchase1Panel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(753, 531)
        Me.BackgroundPanel.ResumeLayout(False)
        Me.BackgroundPanel.PerformLayout()
        Me.FormPanel.ResumeLayout(False)
        Me.FormPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents FormPanel As System.Windows.Forms.Panel
    Friend WithEvents HelpLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents AccountRadio As CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedRadioButton
    Friend WithEvents AccountDescriptionLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents LearnMoreLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents NewUserRadio As CalviTor.RealWeather.Library.Common.Ui.Controls.Fields.LocalizedRadioButton
    Friend WithEvents NewUserDescriptionLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents UserNameLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubmitLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents IntroLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
End Class
End Namespace

Namespace Controls.Panels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Purchase2Panel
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
        Me.OuterPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.FormPanel = New System.Windows.Forms.Panel()
        Me.NoteLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.ShippingHeader = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PersonalHeader = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.CountryCombo = New System.Windows.Forms.ComboBox()
        Me.CountryLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.CityBox = New System.Windows.Forms.TextBox()
        Me.ZipLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.ZipBox = New System.Windows.Forms.TextBox()
        Me.CompanyLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.CompanyBox = New System.Windows.Forms.TextBox()
        Me.PhoneLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.PhoneBox = New System.Windows.Forms.TextBox()
        Me.SubmitLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.EmailLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.CancelLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.OuterPanel.SuspendLayout()
        Me.FormPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterPanel
        '
        Me.OuterPanel.BackColor = System.Drawing.Color.White
        Me.OuterPanel.Controls.Add(Me.TitleLabel)
        Me.OuterPanel.Controls.Add(Me.FormPanel)
        Me.OuterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterPanel.Location = New System.Drawing.Point(1, 1)
        Me.OuterPanel.Name = "panel1"
        Me.OuterPanel.Size = New System.Drawing.Size(751, 496)
        Me.OuterPanel.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
        Me.TitleLabel.Name = "lblSignupHeader"
        Me.TitleLabel.Size = New System.Drawing.Size(257, 32)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "langPurchase2Header"
        '
        'FormPanel
        '
        Me.FormPanel.Controls.Add(Me.NoteLabel)
        Me.FormPanel.Controls.Add(Me.NoteBox)
        Me.FormPanel.Controls.Add(Me.ShippingHeader)
        Me.FormPanel.Controls.Add(Me.PersonalHeader)
        Me.FormPanel.Controls.Add(Me.CountryCombo)
        Me.FormPanel.Controls.Add(Me.CountryLabel)
        Me.FormPanel.Controls.Add(Me.CityBox)
        Me.FormPanel.Controls.Add(Me.ZipLabel)
        Me.FormPanel.Controls.Add(Me.ZipBox)
        Me.FormPanel.Controls.Add(Me.CompanyLabel)
        Me.FormPanel.Controls.Add(Me.CompanyBox)
        Me.FormPanel.Controls.Add(Me.PhoneLabel)
        Me.FormPanel.Controls.Add(Me.PhoneBox)
        Me.FormPanel.Controls.Add(Me.SubmitLink)
        Me.FormPanel.Controls.Add(Me.EmailLabel)
        Me.FormPanel.Controls.Add(Me.EmailBox)
        Me.FormPanel.Controls.Add(Me.NameLabel)
        Me.FormPanel.Controls.Add(Me.NameBox)
        Me.FormPanel.Controls.Add(Me.CancelLink)
        Me.FormPanel.Location = New System.Drawing.Point(92, 78)
        Me.FormPanel.Name = "panel2"
        Me.FormPanel.Size = New System.Drawing.Size(569, 397)
        Me.FormPanel.TabIndex = 4
        '
        'NoteLabel
        '
        Me.NoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.NoteLabel.Location = New System.Drawing.Point(37, 268)
        Me.NoteLabel.Name = "label9"
        Me.NoteLabel.Size = New System.Drawing.Size(156, 29)
        Me.NoteLabel.TabIndex = 46
        Me.NoteLabel.Text = "langPurchase2LastName"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteBox
        '
        Me.NoteBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.NoteBox.Location = New System.Drawing.Point(210, 268)
        Me.NoteBox.Name = "txtLastName"
        Me.NoteBox.Size = New System.Drawing.Size(318, 29)
        Me.NoteBox.TabIndex = 45
        '
        'ShippingHeader
        '
        Me.ShippingHeader.AutoSize = True
        Me.ShippingHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ShippingHeader.Location = New System.Drawing.Point(2, 170)
        Me.ShippingHeader.Name = "label8"
        Me.ShippingHeader.Size = New System.Drawing.Size(303, 25)
        Me.ShippingHeader.TabIndex = 44
        Me.ShippingHeader.Text = "langPurchase2HeaderUserData"
        '
        'PersonalHeader
        '
        Me.PersonalHeader.AutoSize = True
        Me.PersonalHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PersonalHeader.Location = New System.Drawing.Point(-5, 0)
        Me.PersonalHeader.Name = "label12"
        Me.PersonalHeader.Size = New System.Drawing.Size(306, 25)
        Me.PersonalHeader.TabIndex = 43
        Me.PersonalHeader.Text = "langSignup2HeaderLocation"
        '
        'CountryCombo
        '
        Me.CountryCombo.DropDownHeight = 200
        Me.CountryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CountryCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CountryCombo.FormattingEnabled = True
        Me.CountryCombo.IntegralHeight = False
        Me.CountryCombo.Location = New System.Drawing.Point(210, 303)
        Me.CountryCombo.MaxDropDownItems = 10
        Me.CountryCombo.Name = "cmbCountry"
        Me.CountryCombo.Size = New System.Drawing.Size(318, 29)
        Me.CountryCombo.TabIndex = 42
        '
        'CountryLabel
        '
        Me.CountryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CountryLabel.Location = New System.Drawing.Point(37, 303)
        Me.CountryLabel.Name = "label11"
        Me.CountryLabel.Size = New System.Drawing.Size(156, 29)
        Me.CountryLabel.TabIndex = 41
        Me.CountryLabel.Text = "langSignup2Country"
        Me.CountryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CityBox
        '
        Me.CityBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CityBox.Location = New System.Drawing.Point(315, 233)
        Me.CityBox.Name = "txtComponentLocation"
        Me.CityBox.Size = New System.Drawing.Size(213, 29)
        Me.CityBox.TabIndex = 39
        '
        'ZipLabel
        '
        Me.ZipLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ZipLabel.Location = New System.Drawing.Point(37, 233)
        Me.ZipLabel.Name = "label7"
        Me.ZipLabel.Size = New System.Drawing.Size(156, 29)
        Me.ZipLabel.TabIndex = 38
        Me.ZipLabel.Text = "langPurchase2ComponentLocation"
        Me.ZipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZipBox
        '
        Me.ZipBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ZipBox.Location = New System.Drawing.Point(210, 233)
        Me.ZipBox.Name = "txtComponentSystemName"
        Me.ZipBox.Size = New System.Drawing.Size(99, 29)
        Me.ZipBox.TabIndex = 37
        '
        'CompanyLabel
        '
        Me.CompanyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CompanyLabel.Location = New System.Drawing.Point(37, 198)
        Me.CompanyLabel.Name = "label4"
        Me.CompanyLabel.Size = New System.Drawing.Size(156, 29)
        Me.CompanyLabel.TabIndex = 36
        Me.CompanyLabel.Text = "langPurchase2ComponentInstallInfo"
        Me.CompanyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompanyBox
        '
        Me.CompanyBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CompanyBox.Location = New System.Drawing.Point(210, 198)
        Me.CompanyBox.Name = "txtComponentName"
        Me.CompanyBox.Size = New System.Drawing.Size(318, 29)
        Me.CompanyBox.TabIndex = 35
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.PhoneLabel.Location = New System.Drawing.Point(39, 98)
        Me.PhoneLabel.Name = "label5"
        Me.PhoneLabel.Size = New System.Drawing.Size(156, 29)
        Me.PhoneLabel.TabIndex = 34
        Me.PhoneLabel.Text = "langPurchase2ComponentSerialNum"
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PhoneBox
        '
        Me.PhoneBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.PhoneBox.Location = New System.Drawing.Point(210, 98)
        Me.PhoneBox.Name = "txtSerialNumber"
        Me.PhoneBox.Size = New System.Drawing.Size(318, 29)
        Me.PhoneBox.TabIndex = 33
        '
        'SubmitLink
        '
        Me.SubmitLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
        Me.SubmitLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SubmitLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.SubmitLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.SubmitLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SubmitLink.Location = New System.Drawing.Point(406, 375)
        Me.SubmitLink.Name = "linkGoBack2"
        Me.SubmitLink.Size = New System.Drawing.Size(151, 21)
        Me.SubmitLink.TabIndex = 32
        Me.SubmitLink.TabStop = True
        Me.SubmitLink.Text = "langPurchase2BtnNext"
        Me.SubmitLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SubmitLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'EmailLabel
        '
        Me.EmailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.EmailLabel.Location = New System.Drawing.Point(39, 63)
        Me.EmailLabel.Name = "label3"
        Me.EmailLabel.Size = New System.Drawing.Size(156, 29)
        Me.EmailLabel.TabIndex = 31
        Me.EmailLabel.Text = "langPurchase2CompanyName"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailBox
        '
        Me.EmailBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.EmailBox.Location = New System.Drawing.Point(210, 63)
        Me.EmailBox.Name = "txtCompanyName"
        Me.EmailBox.Size = New System.Drawing.Size(318, 29)
        Me.EmailBox.TabIndex = 30
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.NameLabel.Location = New System.Drawing.Point(39, 28)
        Me.NameLabel.Name = "label2"
        Me.NameLabel.Size = New System.Drawing.Size(156, 29)
        Me.NameLabel.TabIndex = 29
        Me.NameLabel.Text = "langPurchase2EMailAddress"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameBox
        '
        Me.NameBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.NameBox.Location = New System.Drawing.Point(210, 28)
        Me.NameBox.Name = "txtEMailAddress"
        Me.NameBox.Size = New System.Drawing.Size(318, 29)
        Me.NameBox.TabIndex = 28
        '
        'CancelLink
        '
        Me.CancelLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
        Me.CancelLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CancelLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.CancelLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CancelLink.Location = New System.Drawing.Point(4, 375)
        Me.CancelLink.Name = "linkGoBack"
        Me.CancelLink.Size = New System.Drawing.Size(151, 21)
        Me.CancelLink.TabIndex = 7
        Me.CancelLink.TabStop = True
        Me.CancelLink.Text = "langPurchase2BtnBack"
        Me.CancelLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'Purchase2Panel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.OuterPanel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Purchase2Panel"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(753, 498)
        Me.OuterPanel.ResumeLayout(False)
        Me.OuterPanel.PerformLayout()
        Me.FormPanel.ResumeLayout(False)
        Me.FormPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents FormPanel As System.Windows.Forms.Panel
    Friend WithEvents CancelLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents NameLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents SubmitLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PhoneLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PhoneBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CompanyBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ZipBox As System.Windows.Forms.TextBox
    Friend WithEvents CityBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CountryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PersonalHeader As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ShippingHeader As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents NoteLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
End Class
End Namespace

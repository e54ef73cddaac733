Namespace Controls.Panels
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class Purchase3Panel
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
      Me.MainPanel = New System.Windows.Forms.Panel()
      Me.TitleLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CardPanel = New System.Windows.Forms.Panel()
      Me.BillingDetailsPanel = New System.Windows.Forms.Panel()
      Me.CvcTextBox = New System.Windows.Forms.TextBox()
      Me.CvcLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.ExpiryTextBox = New System.Windows.Forms.TextBox()
      Me.ExpiryLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.HolderNameTextBox = New System.Windows.Forms.TextBox()
      Me.HolderNameLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CardTypeComboBox = New System.Windows.Forms.ComboBox()
      Me.CardTypeLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CardNumberTextBox = New System.Windows.Forms.TextBox()
      Me.CardNumberLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.NoticeLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CouponPanel = New System.Windows.Forms.Panel()
      Me.ApplyCouponLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
      Me.CouponCodeTextBox = New System.Windows.Forms.TextBox()
      Me.CouponCodeLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CurrencyLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CouponHintPanel = New System.Windows.Forms.Panel()
      Me.CouponHintLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.CardHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.PaymentHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.SummaryHeadingLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.PaymentMethodComboBox = New System.Windows.Forms.ComboBox()
      Me.PaymentMethodLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.PayLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
      Me.TotalLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
      Me.TotalTextBox = New System.Windows.Forms.TextBox()
      Me.BackLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
      Me.MainPanel.SuspendLayout()
      Me.CardPanel.SuspendLayout()
      Me.BillingDetailsPanel.SuspendLayout()
      Me.CouponPanel.SuspendLayout()
      Me.CouponHintPanel.SuspendLayout()
      Me.SuspendLayout()
      '
      'MainPanel
      '
      Me.MainPanel.BackColor = System.Drawing.Color.White
      Me.MainPanel.Controls.Add(Me.TitleLabel)
      Me.MainPanel.Controls.Add(Me.CardPanel)
      Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.MainPanel.Location = New System.Drawing.Point(1, 1)
      Me.MainPanel.Name = "mainPanel"
      Me.MainPanel.Size = New System.Drawing.Size(941, 645)
      Me.MainPanel.TabIndex = 3
      '
      'TitleLabel
      '
      Me.TitleLabel.AutoSize = True
      Me.TitleLabel.Font = New System.Drawing.Font("Trebuchet MS", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.TitleLabel.Location = New System.Drawing.Point(30, 30)
      Me.TitleLabel.Name = "titleLabel"
      Me.TitleLabel.Size = New System.Drawing.Size(257, 32)
      Me.TitleLabel.TabIndex = 3
      Me.TitleLabel.Text = "Purchase StormWarning"
      '
      'CardPanel
      '
      Me.CardPanel.Controls.Add(Me.BillingDetailsPanel)
      Me.CardPanel.Controls.Add(Me.CouponPanel)
      Me.CardPanel.Controls.Add(Me.CurrencyLabel)
      Me.CardPanel.Controls.Add(Me.CouponHintPanel)
      Me.CardPanel.Controls.Add(Me.CardHeadingLabel)
      Me.CardPanel.Controls.Add(Me.PaymentHeadingLabel)
      Me.CardPanel.Controls.Add(Me.SummaryHeadingLabel)
      Me.CardPanel.Controls.Add(Me.PaymentMethodComboBox)
      Me.CardPanel.Controls.Add(Me.PaymentMethodLabel)
      Me.CardPanel.Controls.Add(Me.PayLink)
      Me.CardPanel.Controls.Add(Me.TotalLabel)
      Me.CardPanel.Controls.Add(Me.TotalTextBox)
      Me.CardPanel.Controls.Add(Me.BackLink)
      Me.CardPanel.Location = New System.Drawing.Point(92, 78)
      Me.CardPanel.Name = "mainPanel2"
      Me.CardPanel.Size = New System.Drawing.Size(546, 512)
      Me.CardPanel.TabIndex = 4
      '
      'BillingDetailsPanel
      '
      Me.BillingDetailsPanel.Controls.Add(Me.CvcTextBox)
      Me.BillingDetailsPanel.Controls.Add(Me.CvcLabel)
      Me.BillingDetailsPanel.Controls.Add(Me.ExpiryTextBox)
      Me.BillingDetailsPanel.Controls.Add(Me.ExpiryLabel)
      Me.BillingDetailsPanel.Controls.Add(Me.HolderNameTextBox)
      Me.BillingDetailsPanel.Controls.Add(Me.HolderNameLabel)
      Me.BillingDetailsPanel.Controls.Add(Me.CardTypeComboBox)
      Me.BillingDetailsPanel.Controls.Add(Me.CardTypeLabel)
      Me.BillingDetailsPanel.Controls.Add(Me.CardNumberTextBox)
      Me.BillingDetailsPanel.Controls.Add(Me.CardNumberLabel)
      Me.BillingDetailsPanel.Controls.Add(Me.NoticeLabel)
      Me.BillingDetailsPanel.Location = New System.Drawing.Point(43, 262)
      Me.BillingDetailsPanel.Name = "webMoneySpfPanel"
      Me.BillingDetailsPanel.Size = New System.Drawing.Size(487, 207)
      Me.BillingDetailsPanel.TabIndex = 49
      Me.BillingDetailsPanel.Visible = False
      '
      'CvcTextBox
      '
      Me.CvcTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CvcTextBox.Location = New System.Drawing.Point(405, 179)
      Me.CvcTextBox.Name = "expDateValueTextBox"
      Me.CvcTextBox.Size = New System.Drawing.Size(79, 27)
      Me.CvcTextBox.TabIndex = 57
      Me.CvcTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'CvcLabel
      '
      Me.CvcLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CvcLabel.Location = New System.Drawing.Point(42, 179)
      Me.CvcLabel.Name = "expDateLabel"
      Me.CvcLabel.Size = New System.Drawing.Size(181, 29)
      Me.CvcLabel.TabIndex = 60
      Me.CvcLabel.Text = "Exp_Date:"
      Me.CvcLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'ExpiryTextBox
      '
      Me.ExpiryTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.ExpiryTextBox.Location = New System.Drawing.Point(229, 146)
      Me.ExpiryTextBox.Name = "expMonthValueTextBox"
      Me.ExpiryTextBox.Size = New System.Drawing.Size(255, 27)
      Me.ExpiryTextBox.TabIndex = 56
      Me.ExpiryTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'ExpiryLabel
      '
      Me.ExpiryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.ExpiryLabel.Location = New System.Drawing.Point(42, 146)
      Me.ExpiryLabel.Name = "expMonthLabel"
      Me.ExpiryLabel.Size = New System.Drawing.Size(181, 29)
      Me.ExpiryLabel.TabIndex = 58
      Me.ExpiryLabel.Text = "Exp_Month:"
      Me.ExpiryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'HolderNameTextBox
      '
      Me.HolderNameTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.HolderNameTextBox.Location = New System.Drawing.Point(229, 113)
      Me.HolderNameTextBox.Name = "cardNumberValueTextBox"
      Me.HolderNameTextBox.Size = New System.Drawing.Size(255, 27)
      Me.HolderNameTextBox.TabIndex = 55
      '
      'HolderNameLabel
      '
      Me.HolderNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.HolderNameLabel.Location = New System.Drawing.Point(42, 113)
      Me.HolderNameLabel.Name = "cardNumberLabel"
      Me.HolderNameLabel.Size = New System.Drawing.Size(131, 29)
      Me.HolderNameLabel.TabIndex = 56
      Me.HolderNameLabel.Text = "Card_Number:"
      Me.HolderNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CardTypeComboBox
      '
      Me.CardTypeComboBox.DropDownHeight = 200
      Me.CardTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CardTypeComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CardTypeComboBox.FormattingEnabled = True
      Me.CardTypeComboBox.IntegralHeight = False
      Me.CardTypeComboBox.Location = New System.Drawing.Point(227, 47)
      Me.CardTypeComboBox.MaxDropDownItems = 10
      Me.CardTypeComboBox.Name = "creditCardTypeValueComboBox"
      Me.CardTypeComboBox.Size = New System.Drawing.Size(260, 28)
      Me.CardTypeComboBox.TabIndex = 53
      '
      'CardTypeLabel
      '
      Me.CardTypeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CardTypeLabel.Location = New System.Drawing.Point(42, 46)
      Me.CardTypeLabel.Name = "creditCardTypeLabel"
      Me.CardTypeLabel.Size = New System.Drawing.Size(156, 29)
      Me.CardTypeLabel.TabIndex = 54
      Me.CardTypeLabel.Text = "Credit_card_type:"
      Me.CardTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CardNumberTextBox
      '
      Me.CardNumberTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CardNumberTextBox.Location = New System.Drawing.Point(229, 80)
      Me.CardNumberTextBox.Name = "nameValueTextBox"
      Me.CardNumberTextBox.Size = New System.Drawing.Size(255, 27)
      Me.CardNumberTextBox.TabIndex = 54
      Me.CardNumberTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'CardNumberLabel
      '
      Me.CardNumberLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
      Me.CardNumberLabel.Location = New System.Drawing.Point(42, 80)
      Me.CardNumberLabel.Name = "nameLabel"
      Me.CardNumberLabel.Size = New System.Drawing.Size(131, 29)
      Me.CardNumberLabel.TabIndex = 52
      Me.CardNumberLabel.Text = "Name:"
      Me.CardNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'NoticeLabel
      '
      Me.NoticeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.NoticeLabel.Location = New System.Drawing.Point(-4, 7)
      Me.NoticeLabel.Name = "infoLabel"
      Me.NoticeLabel.Size = New System.Drawing.Size(489, 29)
      Me.NoticeLabel.TabIndex = 50
      Me.NoticeLabel.Text = "Note:  Credit Card Payment"
      Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'CouponPanel
      '
      Me.CouponPanel.Controls.Add(Me.ApplyCouponLink)
      Me.CouponPanel.Controls.Add(Me.CouponCodeTextBox)
      Me.CouponPanel.Controls.Add(Me.CouponCodeLabel)
      Me.CouponPanel.Location = New System.Drawing.Point(41, 123)
      Me.CouponPanel.Name = "webMoneyEastValuePanel"
      Me.CouponPanel.Size = New System.Drawing.Size(487, 35)
      Me.CouponPanel.TabIndex = 48
      '
      'ApplyCouponLink
      '
      Me.ApplyCouponLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
      Me.ApplyCouponLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.ApplyCouponLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.ApplyCouponLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
      Me.ApplyCouponLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.ApplyCouponLink.Location = New System.Drawing.Point(382, 4)
      Me.ApplyCouponLink.Name = "UseCouponCodeSpfLinkLabel2"
      Me.ApplyCouponLink.Size = New System.Drawing.Size(102, 21)
      Me.ApplyCouponLink.TabIndex = 49
      Me.ApplyCouponLink.TabStop = True
      Me.ApplyCouponLink.Text = "Use code"
      Me.ApplyCouponLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.ApplyCouponLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      '
      'CouponCodeTextBox
      '
      Me.CouponCodeTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.CouponCodeTextBox.Location = New System.Drawing.Point(148, 1)
      Me.CouponCodeTextBox.Name = "couponCodeSpfTextBox2"
      Me.CouponCodeTextBox.Size = New System.Drawing.Size(228, 29)
      Me.CouponCodeTextBox.TabIndex = 49
      Me.CouponCodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'CouponCodeLabel
      '
      Me.CouponCodeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.CouponCodeLabel.Location = New System.Drawing.Point(-2, 0)
      Me.CouponCodeLabel.Name = "couponCodeSpfLabel2"
      Me.CouponCodeLabel.Size = New System.Drawing.Size(131, 29)
      Me.CouponCodeLabel.TabIndex = 0
      Me.CouponCodeLabel.Text = "Coupon code:"
      Me.CouponCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'CurrencyLabel
      '
      Me.CurrencyLabel.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.CurrencyLabel.Location = New System.Drawing.Point(484, 28)
      Me.CurrencyLabel.Name = "WebMoneyValueLabel"
      Me.CurrencyLabel.Size = New System.Drawing.Size(44, 29)
      Me.CurrencyLabel.TabIndex = 47
      Me.CurrencyLabel.Text = "Total:"
      Me.CurrencyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CouponHintPanel
      '
      Me.CouponHintPanel.Controls.Add(Me.CouponHintLabel)
      Me.CouponHintPanel.Location = New System.Drawing.Point(41, 128)
      Me.CouponHintPanel.Name = "coverPanel"
      Me.CouponHintPanel.Size = New System.Drawing.Size(487, 29)
      Me.CouponHintPanel.TabIndex = 46
      '
      'CouponHintLabel
      '
      Me.CouponHintLabel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.CouponHintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.CouponHintLabel.Location = New System.Drawing.Point(0, 0)
      Me.CouponHintLabel.Name = "TotalTextBox"
      Me.CouponHintLabel.Size = New System.Drawing.Size(487, 29)
      Me.CouponHintLabel.TabIndex = 0
      Me.CouponHintLabel.Text = "Total"
      Me.CouponHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'CardHeadingLabel
      '
      Me.CardHeadingLabel.AutoSize = True
      Me.CardHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.CardHeadingLabel.Location = New System.Drawing.Point(-6, 92)
      Me.CardHeadingLabel.Name = "webMoneyEastInfoLabel"
      Me.CardHeadingLabel.Size = New System.Drawing.Size(311, 25)
      Me.CardHeadingLabel.TabIndex = 45
      Me.CardHeadingLabel.Text = "Discount can be deducted from the Total"
      '
      'PaymentHeadingLabel
      '
      Me.PaymentHeadingLabel.AutoSize = True
      Me.PaymentHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.PaymentHeadingLabel.Location = New System.Drawing.Point(3, 194)
      Me.PaymentHeadingLabel.Name = "vatLabel"
      Me.PaymentHeadingLabel.Size = New System.Drawing.Size(272, 25)
      Me.PaymentHeadingLabel.TabIndex = 44
      Me.PaymentHeadingLabel.Text = "Note: Additional VAT covered later"
      '
      'SummaryHeadingLabel
      '
      Me.SummaryHeadingLabel.AutoSize = True
      Me.SummaryHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.SummaryHeadingLabel.Location = New System.Drawing.Point(-5, 0)
      Me.SummaryHeadingLabel.Name = "SummaryHeadingLabel"
      Me.SummaryHeadingLabel.Size = New System.Drawing.Size(302, 25)
      Me.SummaryHeadingLabel.TabIndex = 43
      Me.SummaryHeadingLabel.Text = "Order summary"
      '
      'PaymentMethodComboBox
      '
      Me.PaymentMethodComboBox.DropDownHeight = 200
      Me.PaymentMethodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.PaymentMethodComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.PaymentMethodComboBox.FormattingEnabled = True
      Me.PaymentMethodComboBox.IntegralHeight = False
      Me.PaymentMethodComboBox.Location = New System.Drawing.Point(212, 224)
      Me.PaymentMethodComboBox.MaxDropDownItems = 10
      Me.PaymentMethodComboBox.Name = "paymentMethodValueComboBox"
      Me.PaymentMethodComboBox.Size = New System.Drawing.Size(318, 29)
      Me.PaymentMethodComboBox.TabIndex = 42
      '
      'PaymentMethodLabel
      '
      Me.PaymentMethodLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.PaymentMethodLabel.Location = New System.Drawing.Point(38, 223)
      Me.PaymentMethodLabel.Name = "paymentMethodLabel"
      Me.PaymentMethodLabel.Size = New System.Drawing.Size(156, 29)
      Me.PaymentMethodLabel.TabIndex = 41
      Me.PaymentMethodLabel.Text = "Payment method:"
      Me.PaymentMethodLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'PayLink
      '
      Me.PayLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
      Me.PayLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.PayLink.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.PayLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
      Me.PayLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.PayLink.Location = New System.Drawing.Point(354, 490)
      Me.PayLink.Name = "purchaseNowLinkLabel"
      Me.PayLink.Size = New System.Drawing.Size(189, 21)
      Me.PayLink.TabIndex = 32
      Me.PayLink.TabStop = True
      Me.PayLink.Text = "Purchase now"
      Me.PayLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.PayLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      '
      'TotalLabel
      '
      Me.TotalLabel.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.TotalLabel.Location = New System.Drawing.Point(39, 28)
      Me.TotalLabel.Name = "purchaseTitleLabel"
      Me.TotalLabel.Size = New System.Drawing.Size(156, 29)
      Me.TotalLabel.TabIndex = 29
      Me.TotalLabel.Text = "Purchase price:"
      Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'TotalTextBox
      '
      Me.TotalTextBox.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.TotalTextBox.Location = New System.Drawing.Point(293, 28)
      Me.TotalTextBox.Name = "orderTotalValueTextBox"
      Me.TotalTextBox.ReadOnly = True
      Me.TotalTextBox.Size = New System.Drawing.Size(185, 29)
      Me.TotalTextBox.TabIndex = 28
      Me.TotalTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'BackLink
      '
      Me.BackLink.ActiveLinkColor = System.Drawing.SystemColors.HotTrack
      Me.BackLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.BackLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
      Me.BackLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
      Me.BackLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      Me.BackLink.Location = New System.Drawing.Point(-1, 490)
      Me.BackLink.Name = "cancelLinkLabel"
      Me.BackLink.Size = New System.Drawing.Size(151, 21)
      Me.BackLink.TabIndex = 7
      Me.BackLink.TabStop = True
      Me.BackLink.Text = "Cancel"
      Me.BackLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.BackLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
      '
      'Purchase3Panel
      '
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.BackColor = System.Drawing.Color.Silver
      Me.Controls.Add(Me.MainPanel)
      Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Name = "Purchase3Panel"
      Me.Padding = New System.Windows.Forms.Padding(1)
      Me.Size = New System.Drawing.Size(943, 647)
      Me.MainPanel.ResumeLayout(False)
      Me.MainPanel.PerformLayout()
      Me.CardPanel.ResumeLayout(False)
      Me.CardPanel.PerformLayout()
      Me.BillingDetailsPanel.ResumeLayout(False)
      Me.BillingDetailsPanel.PerformLayout()
      Me.CouponPanel.ResumeLayout(False)
      Me.CouponPanel.PerformLayout()
      Me.CouponHintPanel.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CardPanel As System.Windows.Forms.Panel
    Friend WithEvents BackLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PayLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents PaymentHeadingLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents SummaryHeadingLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PaymentMethodLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents PaymentMethodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CardHeadingLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CouponHintPanel As System.Windows.Forms.Panel
    Friend WithEvents CurrencyLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TotalLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TotalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApplyCouponLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents CouponPanel As System.Windows.Forms.Panel
    Friend WithEvents CouponCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CouponCodeLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CouponHintLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents BillingDetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents CvcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CvcLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ExpiryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExpiryLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents HolderNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HolderNameLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CardTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CardTypeLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents CardNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents NoticeLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel

  End Class

End Namespace

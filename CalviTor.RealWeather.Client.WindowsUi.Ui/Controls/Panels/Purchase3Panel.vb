' Runs the final step of an order: it lists the payment methods the web API allows for OrderId,
' shows the order total and coupon state, and checks card details when the WEBMONEY method is
' chosen. Once the user confirms, it sends the payment data, completes the order and reports the
' result through three parameterless events. The host sets OrderId and OrderDescription and then
' calls Initialize, because every web call uses OrderId. Most handlers catch WebApiException the
' same way: reset the status, show the API message and raise ErrorOccurred.
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client.Supporters
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Items
Namespace Controls.Panels
  Partial Public Class Purchase3Panel

    ''' <summary>
    ''' The host subscribes to these events and decides where to navigate next; the panel itself
    ''' never switches views.
    ''' </summary>
    Friend Delegate Sub PurchaseCompletedHandler()
    Friend Delegate Sub BackRequestedHandler()
    Friend Delegate Sub ErrorOccurredHandler()

    Friend Event PurchaseCompleted As PurchaseCompletedHandler
    Friend Event BackRequested As BackRequestedHandler
    Friend Event ErrorOccurred As ErrorOccurredHandler

#Region "Supporter"

    ''' <summary>
    ''' Returns False only for a WebApiException raised while the lists are filled. RefreshOrderData
    ''' handles its own failures by raising ErrorOccurred, so those failures still let this return
    ''' True.
    ''' </summary>
    Public Function Initialize() As Boolean
      Try
        MainForm.SetStatusWorking()
        With Me.PaymentMethodComboBox.Items
          .Clear()
          ' A method is listed only when the API allows it for this order. If none is allowed the
          ' combo stays empty, and the Pay link then rejects the input at its first check.
          If WebApiSupporter.IsPaymentMethodAllowed(OrderId, WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME) Then
            Me.PaymentMethodComboBox.Items.Add(New ListItem(WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME,
                                                            CommonConfiguration.Localize(
                                                              "Label.WebMoney.Text", Nothing)))
          End If
          If WebApiSupporter.IsPaymentMethodAllowed(OrderId, WebApiConstants.PAYMENTMETHOD_PAYPAL_NAME) Then
            Me.PaymentMethodComboBox.Items.Add(New ListItem(WebApiConstants.PAYMENTMETHOD_PAYPAL_NAME,
                                                            CommonConfiguration.Localize(
                                                              "Label.PayPal.Text", Nothing)))
          End If
          If WebApiSupporter.IsPaymentMethodAllowed(OrderId, WebApiConstants.PAYMENTMETHOD_SPF_NAME) Then
            Me.PaymentMethodComboBox.Items.Add(New ListItem(WebApiConstants.PAYMENTMETHOD_SPF_NAME,
                                                            CommonConfiguration.Localize("Label.SPF.Text", Nothing)))
          End If
          ' The card types are fixed locally, and the selected key is passed unchanged to
          ' SetPaymentData.
          Me.CardTypeComboBox.Items.Clear()
          Me.CardTypeComboBox.Items.Add(New ListItem("Visa", "Visa"))
          Me.CardTypeComboBox.Items.Add(New ListItem("rVMCRD", "MasterCard"))
          Me.CardTypeComboBox.Items.Add(New ListItem("rAmEx", "American Express"))
          RefreshOrderData()
        End With

        MainForm.SetStatusReady()
      Catch exp As WebApiSupporter.WebApiException
        MainForm.SetStatusReady()
        WebApiSupporter.DisplayExceptionMessage()
        Return False
      End Try
      Return True
    End Function

    ''' <summary>
    ''' Called from Initialize and again after a coupon is applied, so the total and the coupon
    ''' panels show the server's current state.
    ''' </summary>
    Private Sub RefreshOrderData()

      Try
        If WebApiSupporter.IsVatActive(OrderId) Then
          Me.TotalLabel.Text = "Note: Additional VAT covered later"
        Else
          Me.TotalLabel.Text = "Note: VAT covered"
        End If

        ' For example, a total of 1234.5 becomes "$1,234.50". This text is later put into the
        ' order confirmation message.
        Me.TotalTextBox.Text = WebApiSupporter.GetOrderTotal(OrderId).ToString("$#,0.00")
        ' A non-empty coupon Guid means a coupon is already on the order, so only the hint is
        ' shown. Otherwise the entry panel is shown and the early Return skips the line that hides
        ' it.
        If WebApiSupporter.GetCouponCode(OrderId) <> Guid.Empty Then
          CouponHintPanel.Visible = True
        Else
          CouponHintPanel.Visible = False
          CouponPanel.Visible = True
          Return
        End If
        CouponPanel.Visible = False
      Catch exp As WebApiSupporter.WebApiException
        MainForm.SetStatusReady()
        WebApiSupporter.DisplayExceptionMessage()
        RaiseEvent ErrorOccurred()
      End Try
    End Sub

#End Region

#Region "Main panel"

    Private Sub Purchase3Panel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
      With Me.CardPanel
        ' CInt rounds halves to even. With width 801 and a 400-wide card, 400.5 - 200 = 200.5,
        ' which rounds to 200.
        .Left = CInt(Me.ClientRectangle.Width / 2 - .Width / 2)
        .Top = CInt(Me.ClientRectangle.Height / 2 - .Height / 2)
      End With
    End Sub

#End Region

#Region "Left-bottom: cancel link panel"

    Private Sub cancelLinkLabel_LinkClicked(ByVal sender As Object,
                                            ByVal e As LinkLabelLinkClickedEventArgs) _
      Handles BackLink.LinkClicked

      RaiseEvent BackRequested()
    End Sub
#End Region

#Region "Use coupon code block"

    ''' <summary>
    ''' When the coupon is refused, error_ is passed as the only argument of the localized
    ''' invalid-coupon message.
    ''' </summary>
    Private Sub UseCouponCodeSpfLinkLabel_LinkClicked(ByVal sender As Object,
                                                     ByVal e As LinkLabelLinkClickedEventArgs) _
      Handles ApplyCouponLink.LinkClicked
      Dim error_ As String = ""
      Try
        MainForm.SetStatusWorking()
        ' On success the order data is read again, which hides the entry panel because a coupon
        ' code now exists.
        If Not WebApiSupporter.ApplyCouponCode(OrderId, Me.CouponCodeTextBox.Text, error_) Then
          Me.CouponCodeTextBox.Text = ""
          MessageBox.Show(CommonConfiguration.Localize("MessageBox.CouponCodeInvalid.Text", New String() {error_}),
                          CommonConfiguration.Localize("MessageBox.ApplyCouponCode.Caption", Nothing),
                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
          RefreshOrderData()
        End If
        MainForm.SetStatusReady()
      Catch exp As WebApiSupporter.WebApiException
        MainForm.SetStatusReady()
        WebApiSupporter.DisplayExceptionMessage()
        RaiseEvent ErrorOccurred()
      End Try
    End Sub

#End Region

#Region "Left-bottom: payment method block"

    Private Sub paymentMethodValueComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
      Handles PaymentMethodComboBox.SelectedIndexChanged
      Dim state As Boolean = False
      ' The billing panel is hidden first, so an empty selection or any key other than WEBMONEY
      ' leaves it hidden.
      Me.BillingDetailsPanel.Visible = state
      If Me.PaymentMethodComboBox.SelectedItem Is Nothing Then Return
      Select Case CType(Me.PaymentMethodComboBox.SelectedItem, ListItem).Key
        Case WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME
          Me.BillingDetailsPanel.Visible = True
          Return
      End Select
      Me.BillingDetailsPanel.Visible = False
    End Sub

#End Region

#Region "Left-bottom: purchase block"

    Private Sub purchaseNowLinkLabel_LinkClicked(ByVal sender As Object,
                                                 ByVal e As LinkLabelLinkClickedEventArgs) _
      Handles PayLink.LinkClicked
      ' The flag collects every validation result, so one warning covers all missing or malformed
      ' input.
      Dim correct As Boolean = True
      Try
        If Me.PaymentMethodComboBox.SelectedItem Is Nothing Then
          correct = False
        End If
        If correct Then
          If CType(Me.PaymentMethodComboBox.SelectedItem, ListItem).Key =
            WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME Then
            ' Card fields are required only for WEBMONEY, and the expiry must be exactly 7
            ' characters long.
            If Me.CardTypeComboBox.SelectedItem Is Nothing OrElse
               Me.HolderNameTextBox.Text = "" OrElse Me.CardNumberTextBox.Text = "" OrElse
               Me.ExpiryTextBox.Text.Length <> 7 OrElse Me.CvcTextBox.Text = "" Then correct = False
            If correct Then
              ' For example, "12/2025" passes: "12" is numeric, index 2 is "/", and characters 5
              ' and 6 ("25") are numeric. Characters 3 and 4 are not checked.
              If Not IsNumeric(ExpiryTextBox.Text.Substring(0, 2)) OrElse
                 ExpiryTextBox.Text.Substring(2, 1) <> "/" OrElse
                 Not IsNumeric(ExpiryTextBox.Text.Substring(5, 2)) Then _
                correct = False
            End If
          End If
        End If
        If Not correct Then
          MessageBox.Show(CommonConfiguration.Localize("MessageBox.CorrectAll.Text", Nothing),
                          CommonConfiguration.Localize("MessageBox.Attention.Caption", Nothing),
                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Return
        End If
        ' Nothing is sent unless the user answers Yes. The message shows OrderDescription and the
        ' formatted total.
        If MessageBox.Show(CommonConfiguration.Localize("MessageBox.ConfirmOrder.Text",
                                                        New String() {OrderDescription, Me.TotalTextBox.Text}),
                           CommonConfiguration.Localize("MessageBox.ConfirmOrder.Caption", Nothing),
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
          MainForm.SetStatusWorking()
          If CType(Me.PaymentMethodComboBox.SelectedItem, ListItem).Key =
            WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME Then
            WebApiSupporter.SetPaymentData(OrderId, WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME,
                                           CType(Me.CardTypeComboBox.SelectedItem, ListItem).Key,
                                           Me.CardNumberTextBox.Text, Me.HolderNameTextBox.Text,
                                           Me.ExpiryTextBox.Text, Me.CouponCodeTextBox.Text)
          Else
            ' Methods other than WEBMONEY send empty strings for every card and coupon field.
            WebApiSupporter.SetPaymentData(OrderId, CType(Me.PaymentMethodComboBox.SelectedItem, ListItem).Key,
                                           "", "", "", "", "")
          End If
          ' A False result is handled like a caught WebApiException: the API message is shown and
          ' ErrorOccurred is raised.
          If WebApiSupporter.CompleteOrder(OrderId) Then
            MainForm.SetStatusReady()
            ' The resource key is built straight from the method key with no separator, so each
            ' method needs its own PaymentMethodInformation<key>.Text entry.
            MessageBox.Show(CommonConfiguration.Localize(
              "MessageBox.PaymentMethodInformation" & CType(PaymentMethodComboBox.SelectedItem, ListItem).Key &
              ".Text", Nothing),
                            CommonConfiguration.Localize("MessageBox.Notice.Caption", Nothing),
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            If CType(Me.PaymentMethodComboBox.SelectedItem, ListItem).Key =
              WebApiConstants.PAYMENTMETHOD_PAYPAL_NAME Then
              ' For the PAYPAL method, the checkout link returned by the API is opened through the
              ' shell before completion is reported.
              Process.Start(WebApiSupporter.GetPayPalCheckoutLink(OrderId))
            End If
            RaiseEvent PurchaseCompleted()
          Else
            MainForm.SetStatusReady()
            WebApiSupporter.DisplayExceptionMessage()
            RaiseEvent ErrorOccurred()
          End If
        End If
      Catch exp As WebApiSupporter.WebApiException
        MainForm.SetStatusReady()
        WebApiSupporter.DisplayExceptionMessage()
        RaiseEvent ErrorOccurred()
      End Try
    End Sub

#End Region

#Region "Fields & Properties"

    ''' <summary>
    ''' Guid.Empty until the host assigns it. Every web call in the panel passes this value.
    ''' </summary>
    Friend Property OrderId() As Guid = Guid.Empty
    ''' <summary>
    ''' Used only as the first argument of the confirmation message.
    ''' </summary>
    Friend Property OrderDescription() As String = ""

#End Region

  End Class
End Namespace

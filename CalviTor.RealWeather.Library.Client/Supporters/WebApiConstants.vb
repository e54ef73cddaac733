Option Strict On
Option Explicit On
Option Infer Off

Namespace Supporters

  ''' <summary>
  ''' The payment method codes the shop service knows (IsPaymentMethodAllowed, SetPaymentData).
  ''' </summary>
  Public Class WebApiConstants

    Public Const PAYMENTMETHOD_WEBMONEY_NAME As String = "WebMoney"
    Public Const PAYMENTMETHOD_PAYPAL_NAME As String = "PayPal"
    Public Const PAYMENTMETHOD_SPF_NAME As String = "SPF"

  End Class

End Namespace

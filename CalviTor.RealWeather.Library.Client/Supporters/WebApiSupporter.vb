Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
Imports CalviTor.RealWeather.Library.Client.Supporters.PackingSupporter
Imports CalviTor.RealWeather.Library.Client.WebApi
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Supporters

  ''' <summary>
  ''' Shop, product and licence calls of the web service (WebApiServiceSoap). Each call builds, opens
  ''' and closes its own client. Arguments are packed and results unpacked with PackingSupporter.
  ''' Any failure, of the transport, of the service or of an unreadable reply, reaches the caller as
  ''' WebApiException and is kept for DisplayExceptionMessage.
  ''' </summary>
  Public Class WebApiSupporter

    Public Class WebApiException : Inherits Exception
      Sub New(pOperation As String, pInnerException As Exception)
        MyBase.New(pOperation & ": " & If(pInnerException Is Nothing, "refused by the web service.", pInnerException.Message), pInnerException)
      End Sub
    End Class

    Private Shared mLastException As WebApiException

    ''' <summary>
    ''' Shows the message of the last failed call.
    ''' </summary>
    Public Shared Sub DisplayExceptionMessage()
      MessageBox.Show(If(mLastException Is Nothing, "", mLastException.Message),
                      CommonConfiguration.Localize("MessageBox.Attention.Caption", Nothing),
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' The service's endpoint (address and binding) is the program's setting: the client endpoint of
    ''' contract WebApi.WebApiServiceSoap in its .config. Without one, the call fails as WebApiException.
    ''' </summary>
    Private Shared Function GetWebApiClient() As WebApiServiceSoapClient
      Dim lClient As New WebApiServiceSoapClient()
      lClient.Open()
      Return lClient
    End Function

    Private Shared Function CallService(Of T)(pOperation As String, pCall As Func(Of WebApiServiceSoapClient, T)) As T
      Dim lClient As WebApiServiceSoapClient = Nothing
      Try
        lClient = GetWebApiClient()
        Dim lResult As T = pCall(lClient)
        lClient.Close()
        Return lResult
      Catch ex As Exception
        If lClient IsNot Nothing Then lClient.Abort()
        mLastException = New WebApiException(pOperation, ex)
        Throw mLastException
      End Try
    End Function

#Region "Product functions"

    ''' <summary>
    ''' Reads a property of the product with the given key.
    ''' </summary>
    Public Shared Function GetProductProperty(pPropertyName As String, pProductKey As String) As String
      Return CallService("GetProductProperty", Function(c As WebApiServiceSoapClient) _
        ee(c.GetProductProperty(ec(eg(c.GetProduct(pProductKey))), Pack(pPropertyName))))
    End Function

    Public Shared Function GetProductDerivate(pTypeKey As String) As Guid
      Return CallService("GetProductDerivate", Function(c As WebApiServiceSoapClient) eg(c.GetProductDerivate(pTypeKey)))
    End Function

#End Region

#Region "User functions"

    Public Shared Function ValidateLogin(pEMailOrUserName As String, pPassword As Byte()) As Boolean
      Return CallService("ValidateLogin", Function(c As WebApiServiceSoapClient) ei(c.ValidateLogin(pEMailOrUserName, pPassword)))
    End Function

    Public Shared Function GetUserData(pEMailOrUserName As String, pPassword As Byte()) As String()
      Return CallService("GetUserData", Function(c As WebApiServiceSoapClient) ef(c.GetUserData(pEMailOrUserName, pPassword)))
    End Function

    ''' <summary>
    ''' The reply holds each country as its id followed by its name.
    ''' </summary>
    Public Shared Function GetCountries() As IEnumerable(Of KeyValuePair(Of Guid, String))
      Dim lValues As String() = CallService("GetCountries", Function(c As WebApiServiceSoapClient) ef(c.GetCountries()))
      Dim lCountries As New List(Of KeyValuePair(Of Guid, String))
      For I As Integer = 0 To lValues.Length - 2 Step 2
        lCountries.Add(New KeyValuePair(Of Guid, String)(New Guid(lValues(I)), lValues(I + 1)))
      Next
      Return lCountries
    End Function

#End Region

#Region "Order functions"

    ''' <summary>
    ''' The panel's fields go to the service's parameters by meaning: the name as first name, the
    ''' note as last name. The service has no field for the phone or the company.
    ''' </summary>
    Public Shared Function CreateOrder(pConnectedUserId As Guid, pName As String, pEMailAddress As String, pPhone As String,
                                       pCompany As String, pZipCode As String, pCity As String, pNote As String,
                                       pCountryId As Guid, pFastTrack As Boolean, pRegisteredMail As Boolean, pLanguageId As Guid) As Guid
      Return CallService("CreateOrder", Function(c As WebApiServiceSoapClient) eg(
        c.CreateOrder(pConnectedUserId, pEMailAddress, pName, pNote, "", pZipCode, pCity, "", pCountryId, pFastTrack, pRegisteredMail, pLanguageId)))
    End Function

    Public Shared Sub AddOrderPosition(pOrderId As Guid, pProductDerivateId As Guid, pAmount As Byte)
      CallService("AddOrderPosition", Function(c As WebApiServiceSoapClient) c.AddOrderPosition(ec(pOrderId), ec(pProductDerivateId), pAmount))
    End Sub

    Public Shared Function IsPaymentMethodAllowed(pOrderId As Guid, pPaymentMethodCode As String) As Boolean
      Return CallService("IsPaymentMethodAllowed", Function(c As WebApiServiceSoapClient) ei(c.IsPaymentMethodAllowed(ec(pOrderId), pPaymentMethodCode)))
    End Function

    Public Shared Function IsVatActive(pOrderId As Guid) As Boolean
      Return CallService("IsVatActive", Function(c As WebApiServiceSoapClient) ei(c.IsVatActive(ec(pOrderId))))
    End Function

    Public Shared Function GetOrderTotal(pOrderId As Guid) As Decimal
      Return CallService("GetOrderTotal", Function(c As WebApiServiceSoapClient) Convert.ToDecimal(ee(c.GetOrderTotal(ec(pOrderId))), CultureInfo.InvariantCulture))
    End Function

    Public Shared Function GetCouponCode(pOrderId As Guid) As Guid
      Return CallService("GetCouponCode", Function(c As WebApiServiceSoapClient) eg(c.GetCouponCode(ec(pOrderId))))
    End Function

    ''' <summary>
    ''' The reply is the service's reason for refusing the code; an empty reply means it was applied.
    ''' </summary>
    Public Shared Function ApplyCouponCode(pOrderId As Guid, pCouponCode As String, ByRef pError As String) As Boolean
      pError = CallService("ApplyCouponCode", Function(c As WebApiServiceSoapClient) ee(c.ApplyCouponCode(ec(pOrderId), Pack(pCouponCode))))
      Return pError = ""
    End Function

    ''' <summary>
    ''' The card number and the owner are passed in the panel's order and sent in the service's.
    ''' </summary>
    Public Shared Sub SetPaymentData(pOrderId As Guid, pType As String, pCardType As String, pCardNumber As String,
                                     pCardOwner As String, pCardValidUntil As String, pCardCode As String)
      CallService("SetPaymentData", Function(c As WebApiServiceSoapClient) c.SetPaymentData(ec(pOrderId), Pack(pType), Pack(pCardType),
        Pack(pCardOwner), Pack(pCardNumber), Pack(pCardValidUntil), Pack(pCardCode)))
    End Sub

    ''' <summary>
    ''' False when the service does not complete the order (it is not paid); the refusal is kept
    ''' for DisplayExceptionMessage.
    ''' </summary>
    Public Shared Function CompleteOrder(pOrderId As Guid) As Boolean
      If CallService("CompleteOrder", Function(c As WebApiServiceSoapClient) ei(c.CompleteOrder(ec(pOrderId)))) Then Return True
      mLastException = New WebApiException("CompleteOrder", Nothing)
      Return False
    End Function

    Public Shared Function GetPayPalCheckoutLink(pOrderId As Guid) As String
      Return CallService("GetPayPalCheckoutLink", Function(c As WebApiServiceSoapClient) ee(c.GetPayPalCheckoutLink(ec(pOrderId))))
    End Function

#End Region

  End Class

End Namespace

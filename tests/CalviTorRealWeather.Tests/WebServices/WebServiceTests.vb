Imports System.Net
Imports System.Text
Imports CalviTor.RealWeather.Library.Client.Licensing
Imports CalviTor.RealWeather.Library.Client.Supporters
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Tests.Common
Imports ClientPacking = CalviTor.RealWeather.Library.Client.Supporters.PackingSupporter

Namespace WebServices

    ''' <summary>
    ''' The client's web service jobs through the client library's WebApiSupporter and License and the common library's weather download, against the
    ''' web services stand-in; then their error paths.
    ''' </summary>
    <Collection("CommonConfiguration")>
    Public Class WebServiceTests

        Private Const ProductTypeKey As String = "d52e8400-e29b-11d4-a716-446655440000"

        <Fact>
        Public Sub StartUpReadsTheOnlineUpdateUrls()
            Using New StandInServices
                Assert.Equal({StandInServices.BaseAddress & "missing/updates.txt", StandInServices.BaseAddress & "updates.txt"},
                             WebApiSupporter.GetProductProperty("OnlineUpdateUrls", "").Split(";"c))
            End Using
        End Sub

        <Fact>
        Public Sub UpdateCheckFindsANewerVersionAndDownloadsTheUpdateFile()
            Using New StandInServices
                ' The first mirror is missing: the listing comes from the next one.
                Dim lListing As String() = Encoding.UTF8.GetString(NetSupporter.HttpDownload(WebApiSupporter.GetProductProperty("OnlineUpdateUrls", "").Split(";"c), 30, 2)).Trim().Split(";"c)
                Assert.True(New Version(lListing(0)) > New Version("1.7.602"))

                Dim lSetup As Byte() = EncryptionSupporter.Decrypt(NetSupporter.HttpDownload(lListing(1), 30, 2))
                Assert.Equal(File.ReadAllBytes(StandInServices.DataFile(Path.Combine("www", "updates", "CalviTorRealWeatherSetup.exe"))), lSetup)
            End Using
        End Sub

        <Fact>
        Public Sub PurchaseRunsUpToTheUnpaidCompletion()
            Using lServices As New StandInServices
                Assert.True(WebApiSupporter.ValidateLogin("pilot@example.org", ClientPacking.Pack("secret")))
                Dim lUser As String() = WebApiSupporter.GetUserData("pilot@example.org", ClientPacking.Pack("secret"))
                Assert.Equal("Jane Pilot", lUser(2))
                Dim lCountry As KeyValuePair(Of Guid, String) = WebApiSupporter.GetCountries().Single(Function(q) q.Key = New Guid(lUser(9)))
                Assert.Equal("Germany", lCountry.Value)

                Dim lOrderId As Guid = WebApiSupporter.CreateOrder(New Guid(lUser(0)), lUser(2), lUser(3), lUser(4), lUser(5), lUser(6), lUser(7), "",
                                                                   lCountry.Key, False, False, Guid.NewGuid())
                WebApiSupporter.AddOrderPosition(lOrderId, WebApiSupporter.GetProductDerivate(ProductTypeKey), 1)
                Assert.True(WebApiSupporter.IsPaymentMethodAllowed(lOrderId, WebApiConstants.PAYMENTMETHOD_PAYPAL_NAME))
                Assert.False(WebApiSupporter.IsPaymentMethodAllowed(lOrderId, WebApiConstants.PAYMENTMETHOD_WEBMONEY_NAME))
                Assert.True(WebApiSupporter.IsVatActive(lOrderId))
                Assert.Equal(49.9D, WebApiSupporter.GetOrderTotal(lOrderId))
                Assert.Equal(Guid.Empty, WebApiSupporter.GetCouponCode(lOrderId))

                Dim lError As String = ""
                Assert.False(WebApiSupporter.ApplyCouponCode(lOrderId, "SUMMER", lError))
                Assert.NotEqual("", lError)
                Assert.True(WebApiSupporter.ApplyCouponCode(lOrderId, "WINTER10", lError))
                Assert.NotEqual(Guid.Empty, WebApiSupporter.GetCouponCode(lOrderId))
                Assert.Equal(44.91D, WebApiSupporter.GetOrderTotal(lOrderId))

                WebApiSupporter.SetPaymentData(lOrderId, WebApiConstants.PAYMENTMETHOD_PAYPAL_NAME, "", "", "", "", "")
                Assert.False(WebApiSupporter.CompleteOrder(lOrderId))
                Assert.Contains(lOrderId.ToString, WebApiSupporter.GetPayPalCheckoutLink(lOrderId))

                lServices.Pay(lOrderId)
                Assert.True(WebApiSupporter.CompleteOrder(lOrderId))
            End Using
        End Sub

        <Fact>
        Public Sub WeatherDownloadIsRefusedAndTheCollectionOnDiskStillLoads()
            CommonConfiguration.WorkingPath = NewFolder()
            License.CheckLicenseFile()
            License.Load()
            Dim lFile As String = Path.Combine(CommonConfiguration.WorkingPath, "collection.xml")
            NewCollection({"AAAA", 50.0F, 8.0F}).Save(lFile)

            Using New StandInServices
                Dim lFiles = RemoteStorageSupporter.GetFilesHttp().ToList()
                Assert.Equal({"collections/2026_12_15_06_00.txt", "collections/2026_12_15_00_00.txt"}, lFiles.Select(Function(q) q.Name))

                Assert.Throws(Of RemoteStorageSupporter.WeatherDownloadNotAuthorizedException)(
                    Function() WeatherCollection.Download(New WeatherCollection.DownloadableCollectionInformation(lFiles(0)), lFile,
                                                          License.GetProductDerivate, License.SerialKey, License.HardwareId))
            End Using
            Assert.Equal("AAAA", WeatherCollection.Load(lFile).Situations.Single().Station.Code)
        End Sub

        <Fact>
        Public Sub RefusedCallsFailWithTheServicesReason()
            Using New StandInServices
                Assert.False(WebApiSupporter.ValidateLogin("pilot@example.org", ClientPacking.Pack("wrong")))
                Dim lException = Assert.Throws(Of WebApiSupporter.WebApiException)(Function() WebApiSupporter.GetUserData("nobody", ClientPacking.Pack("secret")))
                Assert.Contains("Invalid login", lException.Message)
                Assert.Throws(Of WebApiSupporter.WebApiException)(Sub() WebApiSupporter.AddOrderPosition(Guid.NewGuid(), Guid.NewGuid(), 1))
            End Using
        End Sub

        <Fact>
        Public Sub UnreachableServicesFail()
            Assert.Throws(Of WebApiSupporter.WebApiException)(Function() WebApiSupporter.GetProductProperty("OnlineUpdateUrls", ""))
            Assert.Throws(Of RemoteStorageSupporter.WeatherDownloadFailedException)(Function() RemoteStorageSupporter.DownloadFile("collections/2026_12_15_06_00.txt", Guid.Empty, "", ""))
        End Sub

        <Fact>
        Public Sub AMalformedReplyFails()
            ' In place of the service: a reply in the right envelope whose result is not packed.
            Using lListener As New HttpListener
                lListener.Prefixes.Add(StandInServices.BaseAddress)
                lListener.Start()
                lListener.BeginGetContext(Sub(pResult)
                                              Dim lResponse As HttpListenerResponse = lListener.EndGetContext(pResult).Response
                                              Dim lReply As Byte() = Encoding.UTF8.GetBytes("<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" &
                                                  "<GetCountriesResponse xmlns=""http://weatherdata.example/""><GetCountriesResult>bm90IHBhY2tlZA==</GetCountriesResult></GetCountriesResponse></s:Body></s:Envelope>")
                                              lResponse.ContentType = "text/xml; charset=utf-8"
                                              lResponse.OutputStream.Write(lReply, 0, lReply.Length)
                                              lResponse.Close()
                                          End Sub, Nothing)
                Assert.Throws(Of WebApiSupporter.WebApiException)(Function() WebApiSupporter.GetCountries())
            End Using
        End Sub

    End Class

End Namespace

Imports System.IO
Imports System.Xml
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels
Imports CalviTor.RealWeather.Library.Client.Engines
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Client.Licensing
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Tools

Namespace Forms
''' <summary>
''' The main window. It shows one panel at a time and answers the panels' events, runs the weather
''' engine of the chosen simulator as its callback recipient, and shows the collection on the map
''' and the situation nearest to the aircraft.
''' </summary>
Public Class MainForm
    Implements IOperationCallbackRecipient

#Region "Declarations"

    ''' <summary>
    ''' The simulator keys the engines know: Fs9 for the offset engine, the others for the ESP engine.
    ''' </summary>
    Friend Shared ReadOnly SimulatorKeys As String() = {"Fs9", "P3DV5.0", "P3DV5.1", "P3DV5.2", "P3DV5.3", "P3DV5.4"}

    Private Const WebsiteUrl As String = "http://www.sample-site.example"

    ''' <summary>
    ''' The window that is shown; the Shared members act on it.
    ''' </summary>
    Private Shared mCurrent As MainForm = Nothing

    Private mEngine As FsWeatherEngine = Nothing
    Private mWeatherCollection As WeatherCollection = Nothing
    Private mWeatherCollectionMode As EngineOperationMode = EngineOperationMode.FileMode
    ''' <summary>
    ''' Set by the fifth autostart argument: the program ends with the simulator.
    ''' </summary>
    Private mExitWithSimulator As Boolean = False

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Under Mono a web service call (shop, licence, weather) made on a thread that has the windows'
    ''' synchronization context now and then waits for its reply until the time-out, so there the
    ''' window thread keeps none; it is set before the start's first call. Windows keeps it.
    ''' </summary>
    Shared Sub New()
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        WindowsFormsSynchronizationContext.AutoInstall = False
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
    End Sub

    Public Sub New()
        InitializeComponent()
        mCurrent = Me

        For Each key As String In SimulatorKeys
            Dim item As New LocalizedMenuItem With {.Text = key, .Tag = key, .Checked = (key = EngineConfiguration.LastSessionFlightSimulator)}
            AddHandler item.Click, AddressOf SimulatorItem_Click
            SimulatorMenu.DropDownItems.Add(item)
        Next

        AlignLinksForMono(Me)
        UpdateMenus()
        ShowHome()
    End Sub

    ''' <summary>
    ''' Mono's LinkLabel draws and answers only text aligned left (it measures right and centred text
    ''' off the control), so under Mono the links are aligned left in their row; Windows keeps the
    ''' designers' alignment.
    ''' </summary>
    Private Shared Sub AlignLinksForMono(ByVal pParent As Control)
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        For Each child As Control In pParent.Controls
            If TypeOf child Is LinkLabel Then
                With CType(child, LinkLabel)
                    .TextAlign = If(.TextAlign >= ContentAlignment.BottomLeft, ContentAlignment.BottomLeft, If(.TextAlign >= ContentAlignment.MiddleLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft))
                End With
            End If
            AlignLinksForMono(child)
        Next
    End Sub

#End Region

#Region "Configuration"

    Private Shared ReadOnly Property ConfigurationFilePath As String
        Get
            Return CommonConfiguration.DataPath & "\Configuration.xml"
        End Get
    End Property

    ''' <summary>
    ''' Loads the configuration of the program and of each engine from DataFiles\Configuration.xml,
    ''' one element each. The file shipped with the program holds the values of a first start.
    ''' </summary>
    Friend Shared Sub InitializeConfiguration()
        Dim document As New XmlDocument()

        document.XmlResolver = Nothing
        document.Load(ConfigurationFilePath)
        With document.DocumentElement
            ClientConfiguration.Load(.Item("Client"))
            EngineConfiguration.Load(.Item("Engine"))
            FsuipcEngineConfiguration.Load(.Item("Fsuipc"))
            Fs9EngineConfiguration.Load(.Item("Fs9"))
            EspEngineConfiguration.Load(.Item("Esp"))
            XPlaneEngineConfiguration.Load(.Item("XPlane"))
        End With
        ' The log files are written only into an existing folder.
        Directory.CreateDirectory(CommonConfiguration.LogPath)
    End Sub

    ''' <summary>
    ''' The translations are read again on the next Localize call.
    ''' </summary>
    Friend Shared Sub InitializeLocalization()
        CommonConfiguration.ClearDictionary()
    End Sub

    ''' <summary>
    ''' Writes the configuration of the program and of each engine to the file that
    ''' InitializeConfiguration reads.
    ''' </summary>
    Friend Shared Sub SaveConfiguration()
        Dim document As New XmlDocument()
        Dim root As XmlElement = document.CreateElement("Configuration")

        document.AppendChild(root)
        ClientConfiguration.Save(CType(root.AppendChild(document.CreateElement("Client")), XmlElement))
        EngineConfiguration.Save(CType(root.AppendChild(document.CreateElement("Engine")), XmlElement))
        FsuipcEngineConfiguration.Save(CType(root.AppendChild(document.CreateElement("Fsuipc")), XmlElement))
        Fs9EngineConfiguration.Save(CType(root.AppendChild(document.CreateElement("Fs9")), XmlElement))
        EspEngineConfiguration.Save(CType(root.AppendChild(document.CreateElement("Esp")), XmlElement))
        XPlaneEngineConfiguration.Save(CType(root.AppendChild(document.CreateElement("XPlane")), XmlElement))
        document.Save(ConfigurationFilePath)
    End Sub

    Friend Shared Sub SaveApplicationConfiguration()
        SaveConfiguration()
    End Sub

    ''' <summary>
    ''' Applies the general settings: the realism value is the number of minutes between two weather
    ''' updates (see the general settings panel), the engines count the download cycle in seconds.
    ''' </summary>
    Friend Shared Sub UpdateGlobalWeather()
        EngineConfiguration.DownloadCycleLength = ClientConfiguration.RealismValue * 60
        SaveConfiguration()
    End Sub

#End Region

#Region "Status"

    Friend Shared Sub SetStatusWorking()
        If mCurrent IsNot Nothing Then mCurrent.Cursor = Cursors.WaitCursor
    End Sub

    Friend Shared Sub SetStatusReady()
        If mCurrent IsNot Nothing Then mCurrent.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Start"

    ''' <summary>
    ''' The main window takes over from the splash, which closes; the program ends when the main
    ''' window closes.
    ''' </summary>
    Friend Sub AttachSplashScreen(ByVal pSplash As SplashForm)
        My.Application.ApplicationContext.MainForm = Me
        pSplash.Close()
    End Sub

    ''' <summary>
    ''' Each address of ClientConfiguration.OnlineUpdateUrls is a text listing with one line per
    ''' version, "version;address of the setup file" (the addresses are mirrors). A version newer than the program's is
    ''' downloaded (DownloadUpdatePanel) and its setup started with the language and the install
    ''' folder, as the setup program takes them for an update; then the program ends. Silent: no
    ''' message when there is no update or the check fails.
    ''' </summary>
    Friend Sub CheckForUpdates(ByVal pSilent As Boolean)
        Dim newest As String() = Nothing
        Dim listing As String
        Dim newestVersion As New Version(CommonConfiguration.Version)
        Dim setupPath As String = CommonConfiguration.WorkingPath & "\" & ClientConfiguration.LastDownloadedUpdateSetupFilePath

        Try
            SetStatusWorking()
            For Each url As String In ClientConfiguration.OnlineUpdateUrls.Where(Function(qUrl) qUrl.Length > 0)
                ' An address that does not answer is passed over for the next.
                Try
                    listing = System.Text.Encoding.UTF8.GetString(NetSupporter.HttpDownload(url, 30, 2, Nothing))
                Catch ex As Exception
                    Continue For
                End Try
                For Each line As String In listing.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim values As String() = line.Split(";"c)
                    If values.Length = 2 AndAlso New Version(values(0)) > newestVersion Then
                        newest = values
                        newestVersion = New Version(values(0))
                    End If
                Next
            Next
            SetStatusReady()

            If newest Is Nothing Then
                If Not pSilent Then MessageBox.Show(CommonConfiguration.Localize("No update is available.", Nothing), CommonConfiguration.Localize("Check for updates", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If MessageBox.Show(CommonConfiguration.Localize("Version {0} is available. Do you wish to download and install it now?", {newest(0)}), CommonConfiguration.Localize("Check for updates", Nothing), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            SetStatusWorking()
            DisplayContentPanel(DownloadUpdatePnl)
            DownloadUpdatePnl.Initialize()
            DownloadUpdatePnl.PerformDownload(newest(1), setupPath)
            Process.Start(New ProcessStartInfo(setupPath, "en """ & CommonConfiguration.WorkingPath & """") With {.UseShellExecute = False})
            End
        Catch ex As Exception
            SetStatusReady()
            ShowHome()
            If Not pSilent Then MessageBox.Show(CommonConfiguration.Localize("An error has occured: {0}", {ex.Message}), CommonConfiguration.Localize("Check for updates", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CheckForUpdatesItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForUpdatesItem.Click
        CheckForUpdates(False)
    End Sub

    ''' <summary>
    ''' With the five command-line arguments the engine starts without the user: (0) the simulator
    ''' key, (1) the operation mode (FileMode, StaticDownload or DynamicDownload), (2) the collection
    ''' file for FileMode (empty: the last downloaded one), (3) the seconds the engine keeps trying to
    ''' connect, (4) True to end the program when the simulator quits.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If ClientConfiguration.Arguments.Count <> 5 Then Exit Sub

        Try
            With ClientConfiguration.Arguments
                Dim mode As EngineOperationMode = CType([Enum].Parse(GetType(EngineOperationMode), .Item(1), True), EngineOperationMode)
                Dim timeOut As Date = Now.AddSeconds(Convert.ToInt32(.Item(3)))
                mExitWithSimulator = Convert.ToBoolean(.Item(4))
                SelectSimulator(.Item(0))
                If mode = EngineOperationMode.FileMode Then
                    LoadWeather(If(.Item(2).Length = 0, CommonConfiguration.WorkingPath & "\" & ClientConfiguration.LastDownloadedCollectionFilePath, .Item(2)))
                Else
                    DownloadWeather()
                End If
                StartEngine(mode, timeOut)
            End With
        Catch ex As Exception
            MessageBox.Show(CommonConfiguration.Localize("An error has occured: {0}", {ex.Message}), CommonConfiguration.Localize("ErrorWhileParameterProcessing", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region "Panels"

    Private Sub DisplayContentPanel(ByVal pPanel As Control)
        For Each panel As Control In ContentPnl.Controls
            panel.Visible = panel Is pPanel
        Next
    End Sub

    ''' <summary>
    ''' The live weather once a collection is loaded, else the start-up panel.
    ''' </summary>
    Private Sub ShowHome()
        DisplayContentPanel(If(mWeatherCollection Is Nothing, CType(StartUpPnl, Control), LiveWeatherPnl))
    End Sub

    Private Sub ShowGeneralSettings() Handles GeneralSettingsItem.Click, StartUpPnl.FourthLinkActivated
        GeneralSettingsPnl.LoadSettings()
        DisplayContentPanel(GeneralSettingsPnl)
    End Sub

    Private Sub ShowFs9Settings() Handles Fs9SettingsItem.Click
        Fs9SettingsPnl.Localize()
        DisplayContentPanel(Fs9SettingsPnl)
    End Sub

    Private Sub ShowXPlaneSettings() Handles XPlaneSettingsItem.Click
        XPlaneSettingsPnl.LoadSettings()
        DisplayContentPanel(XPlaneSettingsPnl)
    End Sub

    Private Sub ShowAbout() Handles AboutItem.Click
        DisplayContentPanel(AboutPnl)
    End Sub

    Private Sub ShowEspConnectionTest() Handles EspTestItem.Click
        Using form As New EspConnectionTestResultForm()
            AlignLinksForMono(form)
            form.ShowDialog(Me)
        End Using
    End Sub

    Private Sub ShowPurchase() Handles PurchaseItem.Click
        Purchase1Pnl.Initialize()
        DisplayContentPanel(Purchase1Pnl)
    End Sub

    Private Sub Purchase1Pnl_Succeeded() Handles Purchase1Pnl.Succeeded
        Purchase2Pnl.HasSavedOrder = Purchase1Pnl.LoggedIn
        Purchase2Pnl.SavedOrderFields = Purchase1Pnl.UserData
        DisplayContentPanel(Purchase2Pnl)
        If Not Purchase2Pnl.Initialize() Then ShowHome()
    End Sub

    Private Sub Purchase2Pnl_OrderPlaced() Handles Purchase2Pnl.OrderPlaced
        Purchase3Pnl.OrderId = Purchase2Pnl.CreatedOrderId
        Purchase3Pnl.OrderDescription = Purchase2Pnl.CreatedOrderName
        DisplayContentPanel(Purchase3Pnl)
        If Not Purchase3Pnl.Initialize() Then ShowHome()
    End Sub

    Private Sub Purchase3Pnl_BackRequested() Handles Purchase3Pnl.BackRequested
        DisplayContentPanel(Purchase2Pnl)
    End Sub

    ''' <summary>
    ''' A completed purchase brings its licence, which is read again.
    ''' </summary>
    Private Sub Purchase3Pnl_PurchaseCompleted() Handles Purchase3Pnl.PurchaseCompleted
        License.Load()
        ShowHome()
    End Sub

    Private Sub Panel_Closed() Handles GeneralSettingsPnl.SettingsChanged, Fs9SettingsPnl.CloseRequested, XPlaneSettingsPnl.SettingsSaved,
        Purchase1Pnl.Cancelled, Purchase1Pnl.Failed, Purchase2Pnl.CancelRequested, Purchase2Pnl.OrderFailed, Purchase3Pnl.ErrorOccurred
        ShowHome()
    End Sub

    Private Sub OpenWebsite() Handles AboutPnl.HyperlinkActivated, StartUpPnl.SecondLinkActivated
        Try
            Process.Start(WebsiteUrl)
        Catch ex As Exception
            MessageBox.Show(CommonConfiguration.Localize("An error has occured: {0}", {ex.Message}), CommonConfiguration.Localize("Error", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Weather"

    ''' <summary>
    ''' Downloads the newest collection of the server with this licence; the server refuses an
    ''' unauthorised licence, and its message is shown.
    ''' </summary>
    Private Sub DownloadWeather() Handles DownloadWeatherItem.Click, StartUpPnl.TopLinkActivated, StartUpPnl.ThirdLinkActivated
        Try
            SetStatusWorking()
            DisplayContentPanel(DownloadWeatherPnl)
            DownloadWeatherPnl.Initialize()
            Dim info As New WeatherCollection.DownloadableCollectionInformation(RemoteStorageSupporter.GetFilesHttp().First())
            SetWeatherCollection(DownloadWeatherPnl.PerformDownload(info, EngineConfiguration.EnableDataExchange, EspEngineConfiguration.EnableProAtcXSupport), EngineOperationMode.StaticDownload)
            SetStatusReady()
        Catch ex As Exception
            SetStatusReady()
            ShowHome()
            MessageBox.Show(ex.Message, CommonConfiguration.Localize("Download weather", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub LoadWeatherItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadWeatherItem.Click
        Try
            LoadWeather(CommonConfiguration.WorkingPath & "\" & ClientConfiguration.LastDownloadedCollectionFilePath)
        Catch ex As Exception
            MessageBox.Show(CommonConfiguration.Localize("An error has occured: {0}", {ex.Message}), CommonConfiguration.Localize("Error", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub LoadWeather(ByVal pFilePath As String)
        SetWeatherCollection(WeatherCollection.Load(pFilePath), EngineOperationMode.FileMode)
    End Sub

    ''' <summary>
    ''' The collection goes to the map and to a running engine.
    ''' </summary>
    Private Sub SetWeatherCollection(ByVal pCollection As WeatherCollection, ByVal pMode As EngineOperationMode)
        mWeatherCollection = pCollection
        mWeatherCollectionMode = pMode
        If mEngine IsNot Nothing Then mEngine.WeatherCollection = pCollection
        ShowWeatherCollection(pCollection)
        StatusLabel.Text = CommonConfiguration.Localize("Weather of {0} UTC", {pCollection.CollectionDate.ToString("g")})
        UpdateMenus()
    End Sub

    Private Sub ShowWeatherCollection(ByVal pCollection As WeatherCollection)
        WeatherMapCtl.WeatherCollection = pCollection
        WeatherMapCtl.Invalidate()
        ShowHome()
    End Sub

#End Region

#Region "Engine"

    Private Sub SimulatorItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectSimulator(CStr(CType(sender, ToolStripItem).Tag))
        SaveConfiguration()
    End Sub

    Private Sub SelectSimulator(ByVal pSimulatorKey As String)
        EngineConfiguration.LastSessionFlightSimulator = pSimulatorKey
        For Each item As ToolStripMenuItem In SimulatorMenu.DropDownItems
            item.Checked = CStr(item.Tag) = pSimulatorKey
        Next
    End Sub

    Private Sub StartEngineItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartEngineItem.Click
        StartEngine(mWeatherCollectionMode, Now)
    End Sub

    ''' <summary>
    ''' Starts the engine of the chosen simulator with the loaded collection.
    ''' </summary>
    Private Sub StartEngine(ByVal pMode As EngineOperationMode, ByVal pAutostartTimeOut As Date)
        If mWeatherCollection Is Nothing Then
            MessageBox.Show(CommonConfiguration.Localize("Please download weather or load a weather file first.", Nothing), CommonConfiguration.Localize("Attention", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        StopEngine()
        If EngineConfiguration.LastSessionFlightSimulator = "Fs9" Then
            mEngine = New Fs9WeatherEngine()
        Else
            mEngine = New EspWeatherEngine(EngineConfiguration.LastSessionFlightSimulator)
        End If
        mEngine.WeatherCollection = mWeatherCollection
        mEngine.OperationMode = pMode
        mEngine.AutostartTimeOut = pAutostartTimeOut
        mEngine.Start(Me)
        StatusLabel.Text = CommonConfiguration.Localize("{0}: connecting...", {mEngine.EngineName})
        ShowHome()
        UpdateMenus()
    End Sub

    Private Sub StopEngineItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StopEngineItem.Click
        StopEngine()
        StatusLabel.Text = CommonConfiguration.Localize("Weather injection stopped.", Nothing)
    End Sub

    Private Sub StopEngine()
        If mEngine Is Nothing Then Exit Sub
        SetStatusWorking()
        mEngine.Stop()
        mEngine = Nothing
        SetStatusReady()
        UpdateMenus()
    End Sub

    Private Sub UpdateMenus()
        StartEngineItem.Enabled = mEngine Is Nothing AndAlso mWeatherCollection IsNot Nothing
        StopEngineItem.Enabled = mEngine IsNot Nothing
        SimulatorMenu.Enabled = mEngine Is Nothing
    End Sub

    ''' <summary>
    ''' An engine that ended by itself is stopped (its threads joined) and the user told why.
    ''' </summary>
    Private Sub ReportEngineEnd(ByVal pMessage As String)
        StatusLabel.Text = pMessage
        StopEngine()
        MessageBox.Show(pMessage, CommonConfiguration.Localize("Attention", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#End Region

#Region "Engine callbacks (on the engine's threads, handed to the window's thread)"

    Private Sub NotifyConnectionFailed() Implements IOperationCallbackRecipient.NotifyConnectionFailed
        BeginInvoke(Sub() ReportEngineEnd(CommonConfiguration.Localize("The connection to the simulator failed.", Nothing)))
    End Sub

    Private Sub NotifyWeatherCollectionChanged(ByVal pCollection As WeatherCollection) Implements IOperationCallbackRecipient.NotifyWeatherCollectionChanged
        BeginInvoke(Sub() ShowWeatherCollection(pCollection))
    End Sub

    Private Sub NotifyWeatherSetSituationsChanged(ByVal pSetSituations As Dictionary(Of String, FsWeatherEngine.SetSituationInfo)) Implements IOperationCallbackRecipient.NotifyWeatherSetSituationsChanged
        BeginInvoke(Sub() StatusLabel.Text = CommonConfiguration.Localize("Weather set at {0} stations.", {pSetSituations.Count.ToString()}))
    End Sub

    Private Sub NotifyNearestWeatherSituationChanged(ByVal pSituation As WeatherSituation, ByVal pDistance As Single, ByVal pUtcDate As Date) Implements IOperationCallbackRecipient.NotifyNearestWeatherSituationChanged
        BeginInvoke(Sub()
                        If mEngine Is Nothing Then Exit Sub
                        SituationPnl.Display(pSituation, pDistance, pUtcDate, mEngine.ProvidesNearestSituation, If(TypeOf mEngine Is Fs9WeatherEngine, Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures, EspEngineConfiguration.TransferHighAltitudeWindsAndTemperatures))
                        ShowHome()
                    End Sub)
    End Sub

    Private Sub NotifyFlightSimulatorClosed() Implements IOperationCallbackRecipient.NotifyFlightSimulatorClosed
        BeginInvoke(Sub()
                        If mExitWithSimulator Then
                            Close()
                        Else
                            ReportEngineEnd(CommonConfiguration.Localize("The simulator has been closed.", Nothing))
                        End If
                    End Sub)
    End Sub

    Private Sub NotifyFlightSimulatorNotResponding() Implements IOperationCallbackRecipient.NotifyFlightSimulatorNotResponding
        BeginInvoke(Sub() ReportEngineEnd(CommonConfiguration.Localize("The simulator does not respond.", Nothing)))
    End Sub

    Private Sub NotifyInitialWeatherSetStarted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetStarted
        BeginInvoke(Sub() StatusLabel.Text = CommonConfiguration.Localize("Setting the weather around the aircraft...", Nothing))
    End Sub

    Private Sub NotifyInitialWeatherSetCompleted() Implements IOperationCallbackRecipient.NotifyInitialWeatherSetCompleted
        BeginInvoke(Sub() StatusLabel.Text = CommonConfiguration.Localize("The weather around the aircraft is set.", Nothing))
    End Sub

    Private Sub NotifyException(ByVal pMessage As String) Implements IOperationCallbackRecipient.NotifyException
        BeginInvoke(Sub() ReportEngineEnd(CommonConfiguration.Localize("An error has occured: {0}", {pMessage})))
    End Sub

#End Region

#Region "Closing"

    Private Sub ExitItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitItem.Click
        Close()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        StopEngine()
    End Sub

#End Region

End Class
End Namespace

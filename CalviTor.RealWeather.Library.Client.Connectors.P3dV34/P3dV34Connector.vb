' Links the weather client to the simulator either directly through SimConnect or through a
' primary network bridge client plus optional secondary ones; every method picks its path by
' whether PrimaryNetworkBridgeClient is set. In bridge mode, weather, station and text calls are
' repeated on each secondary bridge, GetWeather asks every bridge, and status queries and menu
' calls go only to the primary. In direct mode a query clears RequestDataReady, sends a SimConnect
' request and blocks in WaitForData. It waits until a P3d_ handler, dispatched when
' ProcessSimConnectMessage pumps ReceiveMessage, stores the reply in a shared result field and
' sets the flag. Connect must run before any other call, because it creates the hidden message
' window, the connection, the handlers and the aircraft data definition.
Imports FsConnector
Imports MibeLix.Prepar3D.SimConnect
Imports System.Drawing
Imports System.Threading

Public Class P3dV34Connector
    Inherits EspConnector

    ' The bridge's simulator key and the separator after a station code in a report.
    Private Const ESC_AUTO_DETECT_SIM As String = "auto"
    Private Const CHR_SPACE As String = " "

    ''' <summary>
    ''' Direct SimConnect session, Nothing in bridge mode and before Connect or after Disconnect; it
    ''' also serves as the lock object for request and wait pairs.
    ''' </summary>
    Private pFsConnection As SimConnect
    ''' <summary>
    ''' Hidden window whose handle SimConnect posts its messages to; Connect sets its Connector to
    ''' this instance.
    ''' </summary>
    Private PFsMessagesForm As SimConnectWindow

    Private Property FsConnection As SimConnect
        Get
            Return pFsConnection
        End Get
        Set(ByVal value As SimConnect)
            pFsConnection = value
        End Set
    End Property
    Private Property FsMessagesForm As SimConnectWindow
        Get
            Return PFsMessagesForm
        End Get
        Set(ByVal value As SimConnectWindow)
            PFsMessagesForm = value
        End Set
    End Property
    ''' <summary>
    ''' Raw cloud samples stored by P3d_OnRecvCloudState and read by ExportWeatherRadarImage; stays
    ''' Nothing until the first radar reply arrives.
    ''' </summary>
    Private pCloudDataRawSamples As Object()

    ''' <summary>
    ''' Bridge settings go straight to the base class; the SimConnect objects and radar samples
    ''' start empty until Connect runs.
    ''' </summary>
    Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)

        MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)

        FsConnection = Nothing
        FsMessagesForm = Nothing

        pCloudDataRawSamples = Nothing
    End Sub

    ''' <summary>
    ''' Opens either the direct session or all bridge sessions and sets IsConnected only when every
    ''' step succeeds; any failure is reported through HandleException and rethrown wrapped in
    ''' ConnectionException.
    ''' </summary>
    Public Overrides Sub Connect(ByVal pTimeOut As Integer)
        Try
            ' Clears the previous error so that LastException only reflects this attempt.
            LastException = Nothing

            If (PrimaryNetworkBridgeClient Is Nothing) Then
                ' The window must exist and be shown before the SimConnect object is built,
                ' because its handle is what SimConnect posts incoming messages to.
                FsMessagesForm = New SimConnectWindow()
                FsMessagesForm.Connector = Me
                FsMessagesForm.ShowInvisibly()
                ' The handle and the 1026 message number tell SimConnect to notify the window; the
                ' window then has to get ProcessSimConnectMessage called so that the handlers
                ' below run.
                FsConnection = New SimConnect("RealWeatherClient", FsMessagesForm.Handle, 1026, Nothing, 0)
                ' Converts the caller's timeout by a factor of 1000, so 20 becomes 20000; it must
                ' be set before GetServerVersion below, which already waits for a reply.
                SimConnectTimeOut = pTimeOut * 1000
                ' Handlers are attached before the version check because that check's answer only
                ' arrives through P3d_OnRecvSystemState.
                AddHandler FsConnection.OnRecvQuit, AddressOf P3d_OnRecvQuit
                AddHandler FsConnection.OnRecvException, AddressOf P3d_OnRecvException
                AddHandler FsConnection.OnRecvSystemState, AddressOf P3d_OnRecvSystemState
                AddHandler FsConnection.OnRecvSimobjectDataBytype, AddressOf P3d_OnRecvSimobjectDataBytype
                AddHandler FsConnection.OnRecvWeatherObservation, AddressOf P3d_OnRecvWeatherObservation
                AddHandler FsConnection.OnRecvEvent, AddressOf P3d_OnRecvEvent
                AddHandler FsConnection.OnRecvCloudState, AddressOf P3d_OnRecvCloudState
                ' Any server version other than 25 aborts the connection; the catch block then
                ' disposes the half-built session.
                If (GetServerVersion() <> 25) Then
                    Throw New System.Exception("Network adapter incorrectly configured")
                Else
                    With FsConnection
                        ' The five fields are added in the order SimConnect will pack them, so
                        ' AircraftPosition must declare latitude, longitude, altitude, on-ground
                        ' flag and ground speed in this same order and with these types.
                        .AddToDataDefinition(DataDefinition.AircraftPosition, "Plane Latitude", "degrees", SIMCONNECT_DATATYPE.FLOAT64, Nothing, SimConnect.SIMCONNECT_UNUSED)
                        .AddToDataDefinition(DataDefinition.AircraftPosition, "Plane Longitude", "degrees", SIMCONNECT_DATATYPE.FLOAT64, Nothing, SimConnect.SIMCONNECT_UNUSED)
                        .AddToDataDefinition(DataDefinition.AircraftPosition, "Plane Altitude", "feet", SIMCONNECT_DATATYPE.FLOAT64, Nothing, SimConnect.SIMCONNECT_UNUSED)
                        .AddToDataDefinition(DataDefinition.AircraftPosition, "Sim On Ground", "bool", SIMCONNECT_DATATYPE.INT32, Nothing, SimConnect.SIMCONNECT_UNUSED)
                        .AddToDataDefinition(DataDefinition.AircraftPosition, "Ground Velocity", "knots", SIMCONNECT_DATATYPE.FLOAT64, Nothing, SimConnect.SIMCONNECT_UNUSED)
                        FsConnection.RegisterDataDefineStruct(Of AircraftPosition)(EspConnector.DataDefinition.AircraftPosition)
                    End With
                End If
                ' Menu maps are emptied on each direct connect, so event ids restart at 0 and old
                ' keys cannot match events from the new session.
                MenuItemsByKey.Clear()
                MenuItemsByEventId.Clear()
                IsSimulatorClosed = False
            Else
                PrimaryNetworkBridgeClient.Connect()
                ' The bridge is asked to detect the simulator itself using the auto key.
                PrimaryNetworkBridgeClient.Esp_Connect(ESC_AUTO_DETECT_SIM, pTimeOut)
                ' Starts the QueryEvents worker once the primary is connected; this branch never
                ' creates the SimConnect window.
                QueryEventsThread = New Thread(AddressOf Me.QueryEvents)
                QueryEventsThread.Start()
                ' If a secondary bridge fails, the worker thread is stopped and the primary is
                ' disconnected before the error goes on to the outer handler.
                Try
                    For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                        vSecondaryNetworkBridgeClient.Connect()
                        vSecondaryNetworkBridgeClient.Esp_Connect(ESC_AUTO_DETECT_SIM, pTimeOut)
                    Next
                Catch
                    QueryEventsThread.Abort()
                    PrimaryNetworkBridgeClient.Esp_Disconnect()
                    Throw
                End Try
            End If
            IsConnected = True
        Catch pException As System.Exception
            HandleException(pException, False)
            ' Cleanup only applies to direct mode; each object is checked because the failure may
            ' have come before it was created.
            If PrimaryNetworkBridgeClient Is Nothing Then
                If FsConnection IsNot Nothing Then FsConnection.Dispose()
                FsConnection = Nothing
                If FsMessagesForm IsNot Nothing Then FsMessagesForm.Close()
                FsMessagesForm = Nothing
            End If
            Throw New ConnectionException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Connect succeeded. Errors are passed to HandleException with True and
    ''' are not rethrown, so callers do not see a failed disconnect as an exception.
    ''' </summary>
    Public Overrides Sub Disconnect()
        Try
            If Not IsConnected Then Exit Sub
            If PrimaryNetworkBridgeClient Is Nothing Then
                ' Closing the window first stops further message notifications before the handlers
                ' are detached and the connection is disposed.
                FsMessagesForm.Close()
                RemoveHandler FsConnection.OnRecvQuit, AddressOf P3d_OnRecvQuit
                RemoveHandler FsConnection.OnRecvException, AddressOf P3d_OnRecvException
                RemoveHandler FsConnection.OnRecvSystemState, AddressOf P3d_OnRecvSystemState
                RemoveHandler FsConnection.OnRecvSimobjectDataBytype, AddressOf P3d_OnRecvSimobjectDataBytype
                RemoveHandler FsConnection.OnRecvWeatherObservation, AddressOf P3d_OnRecvWeatherObservation
                RemoveHandler FsConnection.OnRecvEvent, AddressOf P3d_OnRecvEvent
                FsConnection.Dispose()
                FsConnection = Nothing
            Else
                ' In bridge mode the event worker is stopped before the primary and then each
                ' secondary are told to disconnect.
                QueryEventsThread.Abort()
                PrimaryNetworkBridgeClient.Esp_Disconnect()
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_Disconnect()
                Next
            End If
            IsConnected = False
        Catch pException As System.Exception
            HandleException(pException, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks only the primary bridge in bridge mode; in direct mode the reply arrives through
    ''' P3d_OnRecvSystemState under the SimState request id.
    ''' </summary>
    Public Overrides Function GetSystemState() As Byte
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetSystemState
            End If
            ' The flag is cleared before the request is sent, so a stale True from an earlier
            ' reply cannot end WaitForData early.
            RequestDataReady = False
            FsConnection.RequestSystemState(EspConnector.DataRequest.SimState, "Sim")
            WaitForData()
            Return RequestResultSimState
        Catch pException As System.Exception
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' Used by Connect to validate the session; the answer comes back in RequestResultServerVersion
    ''' through P3d_OnRecvSystemState.
    ''' </summary>
    Public Overrides Function GetServerVersion() As UInteger
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetServerVersion
            End If
            RequestDataReady = False
            FsConnection.RequestSystemState(EspConnector.DataRequest.ServerVersion, "Sim")
            WaitForData()
            Return RequestResultServerVersion
        Catch pException As System.Exception
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' Returns latitude as X and longitude as Y, both narrowed to Single, from a fresh request on
    ''' the user aircraft.
    ''' </summary>
    Public Overrides Function GetAircraftPosition() As PointF
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftPosition
            End If
            RequestDataReady = False
            FsConnection.RequestDataOnSimObjectType(EspConnector.DataRequest.AircraftPosition, EspConnector.DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)
            WaitForData()
            With RequestResultAircraftPosition
                Return New PointF(.Latitude, .Longitude)
            End With
        Catch pException As System.Exception
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same AircraftPosition request as the position query but returns only the ground
    ''' speed, converted to Integer on return.
    ''' </summary>
    Public Overrides Function GetAircraftGroundSpeed() As Integer
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftGroundSpeed
            End If
            ' Locking the connection keeps another locked caller from resetting RequestDataReady
            ' or overwriting the shared position result during this wait.
            SyncLock FsConnection
                RequestDataReady = False
                FsConnection.RequestDataOnSimObjectType(EspConnector.DataRequest.AircraftPosition, EspConnector.DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)
                WaitForData()
            End SyncLock
            Return RequestResultAircraftPosition.GroundSpeed
        Catch pException As System.Exception
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' Reads the on-ground field that Connect registered as a 32-bit bool in the AircraftPosition
    ''' definition.
    ''' </summary>
    Public Overrides Function IsAircraftOnGround() As Boolean
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_IsAircraftOnGround
            End If
            SyncLock FsConnection
                RequestDataReady = False
                FsConnection.RequestDataOnSimObjectType(EspConnector.DataRequest.AircraftPosition, EspConnector.DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)
                WaitForData()
            End SyncLock
            Return RequestResultAircraftPosition.OnGround
        Catch pException As System.Exception
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' The rate is passed to SimConnect as unsigned, so a negative value fails the CUInt conversion
    ''' and surfaces as CommunicationException.
    ''' </summary>
    Public Overrides Sub SetDynamicUpdateRate(ByVal pRate As Integer)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetDynamicUpdateRate(pRate)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetDynamicUpdateRate(pRate)
                Next
            Else
                FsConnection.WeatherSetDynamicUpdateRate(CUInt(pRate))
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Station mode here maps to SimConnect's custom weather mode, the same mode that
    ''' SetWeatherGlobal switches back to when it finishes.
    ''' </summary>
    Public Overrides Sub SetStationMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetStationMode()
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetStationMode()
                Next
            Else
                FsConnection.WeatherSetModeCustom()
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    Public Overrides Sub SetGlobalMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetGlobalMode()
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetGlobalMode()
                Next
            Else
                FsConnection.WeatherSetModeGlobal()
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' In direct mode the report is sent with zero as the first, seconds argument that SimConnect
    ''' takes for the change.
    ''' </summary>
    Public Overrides Sub SetWeather(ByVal pExtendedMetarString As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeather(pExtendedMetarString)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetWeather(pExtendedMetarString)
                Next
            Else
                FsConnection.WeatherSetObservation(0, pExtendedMetarString)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters in direct mode: switch to global mode, send each report, then switch back to
    ''' custom mode, all under the lock so no other locked call can interleave a mode change.
    ''' </summary>
    Public Overrides Sub SetWeatherGlobal(ByVal pExtendedMetarStrings As String())
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeatherGlobal(pExtendedMetarStrings)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetWeatherGlobal(pExtendedMetarStrings)
                Next
            Else
                SyncLock FsConnection
                    FsConnection.WeatherSetModeGlobal()
                    For Each vExtendedMetarString In pExtendedMetarStrings
                        FsConnection.WeatherSetObservation(0, vExtendedMetarString)
                    Next
                    FsConnection.WeatherSetModeCustom()
                End SyncLock
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' The theme call is made under the connection lock with an empty theme name.
    ''' </summary>
    Public Overrides Sub SetClearWeatherTheme()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetClearWeatherTheme()
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_SetClearWeatherTheme()
                Next
            Else
                SyncLock FsConnection
                    FsConnection.WeatherSetModeTheme("")
                End SyncLock
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one entry per bridge in bridge mode, primary first and then secondaries in list
    ''' order, and a single entry in direct mode.
    ''' </summary>
    Public Overrides Function GetWeather(ByVal pCode As String) As String()
        Dim vRequestResultWeatherObservation As String = ""
        Dim vMetars As New List(Of String)
        Dim vTimedOut As Boolean = False
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                vMetars.Add(PrimaryNetworkBridgeClient.Esp_GetWeather(pCode))
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vMetars.Add(vSecondaryNetworkBridgeClient.Esp_GetWeather(pCode))
                Next
                Return vMetars.ToArray()
            End If
            ' The loop repeats the request until the reply is empty or belongs to the asked
            ' station; a reply for another code, for example "WXYZ ..." when "ABCD" was asked, is
            ' discarded and the request is sent again.
            SyncLock FsConnection
            Do
                vMetars.Clear()
                ' Both the result and the flag are reset each round, so only a reply to this
                ' round's request can end the wait.
                RequestResultWeatherObservation = ""
                RequestDataReady = False
                FsConnection.WeatherRequestObservationAtStation(EspConnector.DataRequest.WeatherStationMetar, pCode)
                Try
                    ' Uses a short wait and relies on WaitForData throwing TimeOutException when
                    ' no reply comes.
                    WaitForData(200)
                Catch pException As TimeOutException
                    ' vTimedOut is never reset, so across all rounds one timeout is tolerated with
                    ' a retry and the second one returns a single empty entry.
                    If vTimedOut Then
                        vMetars.Add(String.Empty)
                        Return vMetars.ToArray()
                    Else
                        vTimedOut = True
                        Continue Do
                    End If
                End Try
                vRequestResultWeatherObservation = RequestResultWeatherObservation.Trim()
                ' An empty reply also ends the loop; P3d_OnRecvException produces one for
                ' exception 15. The space check stops a code such as "ABC" from matching a report
                ' for "ABCD".
                If vRequestResultWeatherObservation.Length <= 0 OrElse vRequestResultWeatherObservation.StartsWith(pCode & CHR_SPACE) Then
                    Exit Do
                End If
            Loop
            End SyncLock
            vMetars.Add(vRequestResultWeatherObservation)
            Return vMetars.ToArray()
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Function

    ''' <summary>
    ''' Direct mode registers the station under the RequestCreateWeatherStation request id; no reply
    ''' is awaited here.
    ''' </summary>
    Public Overrides Sub CreateWeatherStation(ByVal pCode As String, ByVal pName As String, ByVal pLatitude As Single, ByVal pLongitude As Single, ByVal pElevation As Single)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)
                Next
            Else
                FsConnection.WeatherCreateStation(EspConnector.DataRequest.RequestCreateWeatherStation, pCode, pName, pLatitude, pLongitude, pElevation)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the station from the simulator, or from every bridge in bridge mode; no reply is
    ''' awaited in direct mode.
    ''' </summary>
    Public Overrides Sub RemoveWeatherStation(pCode As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_RemoveWeatherStation(pCode)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_RemoveWeatherStation(pCode)
                Next
            Else
                FsConnection.WeatherRemoveStation(EspConnector.DataRequest.WeatherRemoveStation, pCode)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' In bridge mode only the primary bridge gets the menu item.
    ''' </summary>
    Public Overrides Sub AddMenuItem(pKey As String, pText As String)
        Dim vMenuItem As EspConnector.MenuItem = Nothing

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_AddMenuItem(pKey, pText)
            Else
                ' The new event id is the first unused id from the current number of registered
                ' items upward, so ids start at 0 after Connect clears both maps. Dictionary.Add
                ' throws on a duplicate key or id, which reaches the caller as CommunicationException.
                vMenuItem = GetFreeMenuItemEventId()
                ' The allocated event id doubles as the menu item identifier that SimConnect
                ' returns when the item is chosen, which P3d_OnRecvEvent maps back to pKey.
                FsConnection.MenuAddItem(pText, vMenuItem, 0)
                MenuItemsByEventId.Add(vMenuItem, pKey)
                MenuItemsByKey.Add(pKey, vMenuItem)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a child under an existing item; in bridge mode only the primary bridge gets it.
    ''' </summary>
    Public Overrides Sub AddSubMenuItem(pMainMenuKey As String, pKey As String, pText As String)
        Dim vMenuItem As New EspConnector.MenuItem
        Dim vSubMenuItem As New EspConnector.MenuItem
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_AddSubMenuItem(pMainMenuKey, pKey, pText)
            Else
                vMenuItem = GetFreeMenuItemEventId()
                ' vSubMenuItem holds the parent here; a parent key that is not registered throws
                ' KeyNotFoundException, which the caller receives as CommunicationException.
                vSubMenuItem = MenuItemsByKey(pMainMenuKey)
                FsConnection.MenuAddSubItem(vSubMenuItem, pText, vMenuItem, 0)
                MenuItemsByEventId.Add(vMenuItem, pKey)
                MenuItemsByKey.Add(pKey, vMenuItem)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' An unknown key throws before the simulator is touched; on success both maps drop the entry,
    ''' freeing its event id for reuse.
    ''' </summary>
    Public Overrides Sub DeleteMenuItem(pKey As String)
        Dim vMenuItem As New EspConnector.MenuItem
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteMenuItem(pKey)
            Else
                vMenuItem = MenuItemsByKey(pKey)
                FsConnection.MenuDeleteItem(vMenuItem)
                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(vMenuItem)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Only the child is removed from the maps; the parent entry stays registered.
    ''' </summary>
    Public Overrides Sub DeleteSubMenuItem(pParentKey As String, pKey As String)
        Dim vMenuItem As New EspConnector.MenuItem
        Dim vSubMenuItem As New EspConnector.MenuItem
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteSubMenuItem(pParentKey, pKey)
            Else
                vMenuItem = MenuItemsByKey(pKey)
                ' The parent's id is looked up only to tell SimConnect which menu the child
                ' belongs to.
                vSubMenuItem = MenuItemsByKey(pParentKey)
                FsConnection.MenuDeleteSubItem(vSubMenuItem, vMenuItem)
                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(vMenuItem)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' The text appears in white for pSeconds on the simulator, and is mirrored to each secondary
    ''' bridge in bridge mode.
    ''' </summary>
    Public Overrides Sub DisplayText(pText As String, pSeconds As Integer)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DisplayText(pText, pSeconds)
                For Each vSecondaryNetworkBridgeClient In SecondaryNetworkBridgeClients
                    vSecondaryNetworkBridgeClient.Esp_DisplayText(pText, pSeconds)
                Next
            Else
                FsConnection.Text(SIMCONNECT_TEXT_TYPE.PRINT_WHITE, pSeconds, EspConnector.TextItems.None, pText)
            End If
        Catch pException As System.Exception
            HandleException(pException, False)
            Throw New CommunicationException(pException)
        End Try
    End Sub

    ''' <summary>
    ''' Pumps one round of SimConnect messages, which is what runs the P3d_ handlers. Every
    ''' exception is swallowed, including the one raised when FsConnection is Nothing after
    ''' Disconnect.
    ''' </summary>
    Public Overrides Sub ProcessSimConnectMessage()
        Try
            FsConnection.ReceiveMessage()
        Catch pException As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before the event is raised, so subscribers already see IsSimulatorClosed as
    ''' True.
    ''' </summary>
    Private Sub P3d_OnRecvQuit(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV)
        IsSimulatorClosed = True
        RaiseSimulatorClosed()
    End Sub

    ''' <summary>
    ''' Only exception 15 is handled: it is turned into an empty observation with the ready flag
    ''' set, which ends GetWeather's loop with an empty result instead of a timeout. Other
    ''' exceptions leave any pending wait to time out.
    ''' </summary>
    Private Sub P3d_OnRecvException(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_EXCEPTION)
        Select Case pData.dwException
            Case 15
                RequestResultWeatherObservation = ""
                RequestDataReady = True
        End Select
    End Sub

    Private Sub P3d_OnRecvSimobjectDataBytype(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)
        Select Case pData.dwRequestID
            Case DataRequest.AircraftPosition
                ' The first data element is unboxed into the struct registered in Connect;
                ' GetAircraftPosition, GetAircraftGroundSpeed and IsAircraftOnGround all read this
                ' one shared field.
                RequestResultAircraftPosition = DirectCast(pData.dwData(0), AircraftPosition)
                RequestDataReady = True
        End Select
    End Sub

    Private Sub P3d_OnRecvWeatherObservation(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_WEATHER_OBSERVATION)
        Select Case pData.dwRequestID
            Case DataRequest.WeatherStationMetar
                ' GetWeather trims this text and checks that it starts with the requested code.
                RequestResultWeatherObservation = pData.szMetar
                RequestDataReady = True
        End Select
    End Sub

    ''' <summary>
    ''' The SimConnect event id is cast back to the menu item id given out in AddMenuItem or
    ''' AddSubMenuItem. Ids not in the map are ignored, and a known id raises the click event with
    ''' the caller's key.
    ''' </summary>
    Private Sub P3d_OnRecvEvent(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_EVENT)
        Dim vMenuItem As MenuItem = CType(CInt(pData.uEventID), MenuItem)
        If (Me.MenuItemsByEventId.ContainsKey(vMenuItem)) Then
            Me.RaiseMenuItemClicked(Me.MenuItemsByEventId(vMenuItem))
        End If
    End Sub

    ''' <summary>
    ''' Both system-state queries share this handler and are told apart by request id; each stores
    ''' its value before setting the ready flag, so the waiter reads a complete result.
    ''' </summary>
    Private Sub P3d_OnRecvSystemState(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_SYSTEM_STATE)
        Select Case pData.dwRequestID
            Case DataRequest.SimState
                RequestResultSimState = pData.dwInteger
                RequestDataReady = True
            Case DataRequest.ServerVersion
                RequestResultServerVersion = pData.dwVersion
                RequestDataReady = True
        End Select
    End Sub

    ''' <summary>
    ''' Works only in direct mode, since it uses FsConnection without a bridge check. It requests
    ''' cloud state for a fixed area given as minimum and maximum latitude, longitude and altitude,
    ''' then writes the samples as a 64 by 64 grayscale bitmap.
    ''' </summary>
    Public Sub ExportWeatherRadarImage()
        Dim vBitMap As New Bitmap(64, 64)
        Dim pRadarDenity As Integer
        Try
            SyncLock FsConnection
                RequestDataReady = False
                FsConnection.WeatherRequestCloudState(DataRequest.WeatherRadar, CSng(40.5), CSng(-74), CSng(0), CSng(40.8), CSng(-73.5), CSng(800), 0)
                WaitForData()
                For vY As Integer = 0 To 63
                    For vX As Integer = 0 To 63
                        ' Samples are read row by row, so vX = 3 and vY = 2 reads index 2 * 64 + 3
                        ' = 131; the reply must hold at least 4096 samples.
                        pRadarDenity = pCloudDataRawSamples(vY * 64 + vX)
                        ' Each sample is used for red, green and blue alike, so it must lie
                        ' between 0 and 255 for FromArgb to accept it.
                        vBitMap.SetPixel(vX, vY, System.Drawing.Color.FromArgb(pRadarDenity, pRadarDenity, pRadarDenity))
                    Next
                Next
                ' The relative file name writes into the process's current working directory,
                ' replacing any earlier image.
                vBitMap.Save("Weather.Radar.bmp")
            End SyncLock
        Finally
            ' The bitmap is disposed even when the request or the save fails; those errors still
            ' propagate, because this method has no catch.
            vBitMap.Dispose()
        End Try
    End Sub

    Private Sub P3d_OnRecvCloudState(ByVal pSender As SimConnect, ByVal pData As MibeLix.Prepar3D.SimConnect.SIMCONNECT_RECV_CLOUD_STATE)
        Select Case pData.dwRequestID
            Case DataRequest.WeatherRadar
                ' Keeps the raw sample array for ExportWeatherRadarImage and signals its wait.
                pCloudDataRawSamples = pData.rgbData
                RequestDataReady = True
        End Select
    End Sub

End Class

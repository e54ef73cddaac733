Imports System.Threading
Imports MibeLix.Prepar3D.SimConnect
Imports CalviTor.RealWeather.Library.Client.Connectors

''' <summary>
''' Each operation either forwards to the network bridges (primary, then each secondary) or
''' calls SimConnect directly. Which path runs depends only on whether a primary bridge client
''' exists.
''' </summary>
Public Class P3dV14Connector

    Inherits EspConnector

#Region "Variables"

    Private WithEvents Connection As SimConnect = Nothing
    Private WithEvents EventHandler As SimConnectHostForm = Nothing

#End Region

#Region "Constructor"

    Public Sub New(pUseNetworkBridge As Boolean, Optional pPrimaryNetworkBridgeHost As String = "", Optional pPrimaryNetworkBridgePort As String = "", Optional pSecondaryNetworkBridges As String() = Nothing, Optional pNetworkBridgeTimeOut As Byte = 20)
        MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
    End Sub

#End Region

#Region "Connection Management"

    Public Overrides Sub Connect(pTimeOut As Integer)
        Try
            LastException = Nothing

            ' The primary bridge client exists only when the base constructor set up bridge
            ' mode.
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                'Use network bridge
                PrimaryNetworkBridgeClient.Connect()
                PrimaryNetworkBridgeClient.Esp_Connect("p3dv14", pTimeOut)

                QueryEventsThread = New Thread(AddressOf QueryEvents)
                QueryEventsThread.Start()

                Try
                    For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                        CurrentNetworkBridge.Connect()
                        CurrentNetworkBridge.Esp_Connect("p3dv14", pTimeOut)
                    Next
                Catch
                    QueryEventsThread.Abort()
                    PrimaryNetworkBridgeClient.Esp_Disconnect()
                    Throw
                End Try
            Else
                'Direct connection
                'Create event handler
                EventHandler = New SimConnectHostForm
                EventHandler.Connector = Me
                ' The window handler is set up before the connection because its Handle is
                ' passed to the SimConnect constructor.
                EventHandler.ShowHidden()

                'Connect
                Connection = New SimConnect("CalviTor Real Weather", EventHandler.Handle, &H402, Nothing, 0)
                ' The timeout is given in seconds and stored in milliseconds, so 20 becomes
                ' 20000.
                SimConnectTimeOut = pTimeOut * 1000

                'Register events
                AddHandler Connection.OnRecvQuit, AddressOf Connection_OnRecvQuit
                AddHandler Connection.OnRecvException, AddressOf Connection_OnRecvException
                AddHandler Connection.OnRecvSystemState, AddressOf Connection_OnRecvSystemState
                AddHandler Connection.OnRecvSimobjectDataBytype, AddressOf Connection_OnRecvSimObjectDataByType
                AddHandler Connection.OnRecvWeatherObservation, AddressOf Connection_OnRecvWeatherObservation
                AddHandler Connection.OnRecvEvent, AddressOf Connection_OnRecvEvent

                'Check server version
                If GetServerVersion() <> &HB Then 'Version 11
                    ' Only server version 11 (&HB) is accepted. The check runs after the
                    ' handlers are registered because the version comes back through
                    ' Connection_OnRecvSystemState.
                    Throw New Exception("SimConnect server version not compatible!")
                End If

                'Setup request data
                With Connection
                    ' SimConnect packs the values in the order they are added here, so this
                    ' order must match the field layout of AircraftPosition.
                    .AddToDataDefinition(DataDefinition.AircraftPositionData, "Plane Latitude", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPositionData, "Plane Longitude", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPositionData, "Plane Altitude", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPositionData, "Sim On Ground", "bool", SIMCONNECT_DATATYPE.INT32, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPositionData, "GPS Ground Speed", "meters per second", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                End With
                ' This registration is what lets dwData(0) be cast to AircraftPosition when
                ' the data arrives.
                Connection.RegisterDataDefineStruct(Of AircraftPosition)(DataDefinition.AircraftPositionData)

                'Reset menu keys
                MenuItemsByKey.Clear()
                ' Both maps are emptied so that event IDs, which are taken from the map count,
                ' start again at 0 for a new connection.
                MenuItemsByEventId.Clear()

                'Reset status
                IsSimulatorClosed = False
            End If

            ' This is only reached when every step succeeded. On failure IsConnected stays
            ' unchanged and the caller gets a ConnectionException.
            IsConnected = True
        Catch ex As Exception
            HandleException(ex, False)
            If PrimaryNetworkBridgeClient Is Nothing Then
                If Connection IsNot Nothing Then Connection.Dispose()
                Connection = Nothing
                If EventHandler IsNot Nothing Then EventHandler.Close()
            End If
            Throw New FsConnector.ConnectionException(ex)
        End Try
    End Sub

    Public Overrides Sub Disconnect()
        Try
            ' Calling this while not connected does nothing. Errors are passed to
            ' HandleException and never rethrown.
            If Not IsConnected Then Exit Sub

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                'Use network bridge
                QueryEventsThread.Abort()
                ' The event query thread started in Connect is stopped before the bridges are
                ' disconnected.
                PrimaryNetworkBridgeClient.Esp_Disconnect()
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_Disconnect()
                Next
            Else
                'Direct connection
                'Close event handler
                EventHandler.Close()

                'Close connection to simulator
                RemoveHandler Connection.OnRecvQuit, AddressOf Connection_OnRecvQuit
                RemoveHandler Connection.OnRecvException, AddressOf Connection_OnRecvException
                RemoveHandler Connection.OnRecvSystemState, AddressOf Connection_OnRecvSystemState
                RemoveHandler Connection.OnRecvSimobjectDataBytype, AddressOf Connection_OnRecvSimObjectDataByType
                RemoveHandler Connection.OnRecvWeatherObservation, AddressOf Connection_OnRecvWeatherObservation
                RemoveHandler Connection.OnRecvEvent, AddressOf Connection_OnRecvEvent
                ' The handlers are removed before disposing so that no callback reaches this
                ' connector through the old connection.
                Connection.Dispose()
                Connection = Nothing
            End If

            IsConnected = False
        Catch ex As Exception
            HandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "General Information and Functions"

    Public Overrides Function GetSystemState() As Byte
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetSystemState()
            Else
                ' The flag is cleared before sending so that a True left over from an earlier
                ' reply is not read as this answer. The matching event handler sets it again.
                RequestDataReady = False
                Connection.RequestSystemState(DataRequest.SimulatorState, "Sim")

                WaitForData(Integer.MinValue)

                Return RequestResultSimState
            End If
        Catch ex As Exception
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

    Public Overrides Function GetServerVersion() As UInteger
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetServerVersion()
            Else
                RequestDataReady = False
                Connection.RequestSystemState(DataRequest.ServerVersion, "Sim")

                WaitForData(Integer.MinValue)

                Return RequestResultServerVersion
            End If
        Catch ex As Exception
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

#End Region

#Region "Aircraft Information"

    Public Overrides Function GetAircraftPosition() As Drawing.PointF
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftPosition()
            Else
                RequestDataReady = False
                ' A radius of 0 limits the reply to the user's own aircraft.
                Connection.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPositionData, 0, 0)

                WaitForData(Integer.MinValue)

                ' PointF holds Singles, so latitude and longitude lose precision here.
                Return New Drawing.PointF(RequestResultAircraftPosition.Latitude, RequestResultAircraftPosition.Longitude)
            End If
        Catch ex As Exception
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

    Public Overrides Function GetAircraftGroundSpeed() As Integer
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftGroundSpeed()
            Else
                ' The lock covers both the request and the wait, so another caller that locks
                ' the connection cannot clear the shared flag or overwrite the result in
                ' between.
                SyncLock Connection
                    RequestDataReady = False
                    Connection.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPositionData, 0, 0)
                    WaitForData(Integer.MinValue)
                End SyncLock

                ' The speed is in metres per second, as set in the data definition.
                Return RequestResultAircraftPosition.GroundSpeed
            End If
        Catch ex As Exception
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

    Public Overrides Function IsAircraftOnGround() As Boolean
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_IsAircraftOnGround()
            Else
                SyncLock Connection
                    RequestDataReady = False
                    Connection.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPositionData, 0, 0)
                    WaitForData(Integer.MinValue)
                End SyncLock

                Return RequestResultAircraftPosition.OnGround
            End If
        Catch ex As Exception
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

#End Region

#Region "Weather Mode"

    Public Overrides Sub SetDynamicUpdateRate(pRate As Integer)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetDynamicUpdateRate(pRate)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetDynamicUpdateRate(pRate)
                Next
            Else
                Connection.WeatherSetDynamicUpdateRate(pRate)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub SetStationMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetStationMode()
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetStationMode()
                Next
            Else
                Connection.WeatherSetModeCustom()
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub SetGlobalMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetGlobalMode()
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetGlobalMode()
                Next
            Else
                Connection.WeatherSetModeGlobal()
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region "Weather"

    Public Overrides Sub SetWeather(pExtendedMetarString As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeather(pExtendedMetarString)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetWeather(pExtendedMetarString)
                Next
            Else
                ' The first argument is the number of seconds over which the change happens; 0
                ' applies it at once.
                Connection.WeatherSetObservation(0, pExtendedMetarString)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub SetWeatherGlobal(pExtendedMetarStrings As String())
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeatherGlobal(pExtendedMetarStrings)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetWeatherGlobal(pExtendedMetarStrings)
                Next
            Else
                ' Observations are applied while in global mode, and the simulator is always
                ' switched back to custom mode afterwards. An empty array still switches the
                ' mode twice.
                SyncLock Connection
                    Connection.WeatherSetModeGlobal()
                    For Each CurrentObservation As String In pExtendedMetarStrings
                        Connection.WeatherSetObservation(0, CurrentObservation)
                    Next
                    Connection.WeatherSetModeCustom()
                End SyncLock
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub SetClearWeatherTheme()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetClearWeatherTheme()
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_SetClearWeatherTheme()
                Next
            Else
                SyncLock Connection
                    Connection.WeatherSetModeTheme("")
                End SyncLock
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In direct mode this makes one request and retries once after a timeout. A second timeout
    ''' returns a single empty entry. With bridges it returns one entry per bridge, primary
    ''' first.
    ''' </summary>
    Public Overrides Function GetWeather(pCode As String) As String()
        Dim lCurrentMetar As String = ""
        Dim lSavedMetars As New List(Of String)
        Dim lTimedOutOnce As Boolean = False

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                lSavedMetars.Add(PrimaryNetworkBridgeClient.Esp_GetWeather(pCode))
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    lSavedMetars.Add(CurrentNetworkBridge.Esp_GetWeather(pCode))
                Next
                Return lSavedMetars.ToArray
            Else
                SyncLock Connection
                Do
                    lSavedMetars.Clear()

                    ' Both values are reset before every attempt so that a reply left over
                    ' from an earlier request cannot be taken for this one.
                    RequestResultWeatherObservation = ""
                    RequestDataReady = False
                    Connection.WeatherRequestObservationAtStation(DataRequest.Observation, pCode)
                    Try
                        ' A timeout here is caught so the retry can happen; any other failure
                        ' falls through to the outer handler.
                        WaitForData(200)
                    Catch tEx As FsConnector.TimeOutException
                        If Not lTimedOutOnce Then
                            lTimedOutOnce = True
                            Continue Do
                        Else
                            lSavedMetars.Add(String.Empty)
                            Return lSavedMetars.ToArray
                        End If
                    End Try
                    lCurrentMetar = RequestResultWeatherObservation.Trim

                    ' A non-empty reply is accepted only if it starts with the code and "&".
                    ' For "EDDF" the reply must begin "EDDF&"; any other reply is dropped and
                    ' the request is sent again. An empty reply, including the one set by the
                    ' observation exception handler, ends the loop.
                    If lCurrentMetar.Length <= 0 OrElse lCurrentMetar.StartsWith(pCode & "&") Then Exit Do
                Loop
                End SyncLock
                lSavedMetars.Add(lCurrentMetar)

                Return lSavedMetars.ToArray
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Function

#End Region

#Region "Weather Stations"

    Public Overrides Sub CreateWeatherStation(pCode As String, pName As String, pLatitude As Single, pLongitude As Single, pElevation As Single)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)
                Next
            Else
                Connection.WeatherCreateStation(DataRequest.RequestCreateWeatherStation, pCode, pName, pLatitude, pLongitude, pElevation)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub RemoveWeatherStation(pCode As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_RemoveWeatherStation(pCode)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_RemoveWeatherStation(pCode)
                Next
            Else
                Connection.WeatherRemoveStation(DataRequest.RequestRemoveWeatherStation, pCode)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region "Menu Items"

    Public Overrides Sub AddMenuItem(pKey As String, pText As String)
        Dim lNewMenuItem As MenuItem = Nothing

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                ' Menu items go only to the primary bridge and not to the secondary ones.
                PrimaryNetworkBridgeClient.Esp_AddMenuItem(pKey, pText)
            Else
                ' The new event ID starts at the current number of items and moves past any ID
                ' still in use, so with items 0, 1 and 2 registered the next one gets 3.
                lNewMenuItem = GetFreeMenuItemEventId()
                Connection.MenuAddItem(pText, lNewMenuItem, 0)
                ' A key or ID that is already present makes Add throw after the item is
                ' already in the simulator menu. The caller then gets a
                ' CommunicationException.
                MenuItemsByEventId.Add(lNewMenuItem, pKey)
                MenuItemsByKey.Add(pKey, lNewMenuItem)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub AddSubMenuItem(pMainMenuKey As String, pKey As String, pText As String)
        Dim lNewMenuItem As MenuItem = Nothing
        Dim lParentMenuItem As MenuItem = Nothing

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_AddSubMenuItem(pMainMenuKey, pKey, pText)
            Else
                lNewMenuItem = GetFreeMenuItemEventId()
                ' An unknown parent key throws KeyNotFoundException, which ends in a
                ' CommunicationException.
                lParentMenuItem = MenuItemsByKey(pMainMenuKey)
                Connection.MenuAddSubItem(lParentMenuItem, pText, lNewMenuItem, 0)
                MenuItemsByEventId.Add(lNewMenuItem, pKey)
                MenuItemsByKey.Add(pKey, lNewMenuItem)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub DeleteMenuItem(pKey As String)
        Dim lDeleteMenuItem As MenuItem = Nothing

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteMenuItem(pKey)
            Else
                lDeleteMenuItem = MenuItemsByKey(pKey)
                Connection.MenuDeleteItem(lDeleteMenuItem)
                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(lDeleteMenuItem)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

    Public Overrides Sub DeleteSubMenuItem(pParentKey As String, pKey As String)
        Dim lDeleteMenuItem As MenuItem = Nothing
        Dim lParentMenuItem As MenuItem = Nothing

        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteSubMenuItem(pParentKey, pKey)
            Else
                lDeleteMenuItem = MenuItemsByKey(pKey)
                lParentMenuItem = MenuItemsByKey(pParentKey)
                Connection.MenuDeleteSubItem(lParentMenuItem, lDeleteMenuItem)
                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(lDeleteMenuItem)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region "Text Messages"

    Public Overrides Sub DisplayText(pText As String, pSeconds As Integer)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DisplayText(pText, pSeconds)
                For Each CurrentNetworkBridge As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    CurrentNetworkBridge.Esp_DisplayText(pText, pSeconds)
                Next
            Else
                Connection.Text(SIMCONNECT_TEXT_TYPE.PRINT_WHITE, pSeconds, TextItems.None, pText)
            End If
        Catch ex As Exception
            HandleException(ex, False)
            Throw New FsConnector.CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region "Process Messages"

    ''' <summary>
    ''' ReceiveMessage dispatches to the handlers below on the calling thread, so the waiting
    ''' request methods only complete when this is called.
    ''' </summary>
    Public Overrides Sub ProcessSimConnectMessage()
        Try
            Connection.ReceiveMessage()
        Catch ex1 As Exception
            'Can throw exceptions when FSX is closing (Sometimes it is not too fast in closing when you evoke .ReceiveMessage() )
        End Try
    End Sub

#End Region

#Region "Events"

    Private Sub Connection_OnRecvQuit(sender As SimConnect, data As SIMCONNECT_RECV)
        IsSimulatorClosed = True
        RaiseSimulatorClosed()
    End Sub

    ''' <summary>
    ''' Only a failed observation request is handled. It completes a pending GetWeather with an
    ''' empty result instead of leaving it to wait until the timeout.
    ''' </summary>
    Private Sub Connection_OnRecvException(sender As SimConnect, data As SIMCONNECT_RECV_EXCEPTION)
        Select Case data.dwException
            Case SIMCONNECT_EXCEPTION.WEATHER_UNABLE_TO_GET_OBSERVATION
                RequestResultWeatherObservation = ""
                RequestDataReady = True
        End Select
    End Sub

    ''' <summary>
    ''' Only replies to the aircraft position request are stored; replies to other requests are
    ''' dropped.
    ''' </summary>
    Private Sub Connection_OnRecvSimObjectDataByType(sender As SimConnect, data As SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)
        Select Case data.dwRequestID
            Case DataRequest.AircraftPosition
                RequestResultAircraftPosition = CType(data.dwData(0), AircraftPosition)
                RequestDataReady = True
        End Select
    End Sub

    Private Sub Connection_OnRecvWeatherObservation(sender As SimConnect, data As SIMCONNECT_RECV_WEATHER_OBSERVATION)
        Select Case data.dwRequestID
            Case DataRequest.Observation
                RequestResultWeatherObservation = data.szMetar
                RequestDataReady = True
        End Select
    End Sub

    Private Sub Connection_OnRecvEvent(sender As SimConnect, data As SIMCONNECT_RECV_EVENT)
        Dim lClickedMenuItemByEventId As MenuItem = CType(data.uEventID, MenuItem)
        ' Events whose ID is not a registered menu item are ignored.
        If MenuItemsByEventId.ContainsKey(lClickedMenuItemByEventId) Then RaiseMenuItemClicked(MenuItemsByEventId(lClickedMenuItemByEventId))
    End Sub

    Private Sub Connection_OnRecvSystemState(sender As SimConnect, data As SIMCONNECT_RECV_SYSTEM_STATE)
        Select Case data.dwRequestID
            Case DataRequest.SimulatorState
                ' The simulator state and the server version share the same ready flag, so
                ' only one of these requests can be outstanding at a time.
                RequestResultSimState = data.dwInteger
                RequestDataReady = True
            Case DataRequest.ServerVersion
                RequestResultServerVersion = data.dwVersion
                RequestDataReady = True
        End Select
    End Sub

#End Region

End Class

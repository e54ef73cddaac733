' Connects the weather library to the simulator, either directly through the managed SimConnect
' API or through one primary and optional secondary network bridge clients. Every public method
' except ProcessSimConnectMessage first checks PrimaryNetworkBridgeClient to choose the path. In
' direct mode, Connect creates a hidden host form that receives SimConnect messages, and
' ProcessSimConnectMessage pumps them into the private Handle* callbacks. Those callbacks store
' replies in RequestResult* fields and set RequestDataReady; query methods reset that flag, send a
' request tagged with a DataRequest ID, wait, then read the stored result. In bridge mode, reads
' and menu calls go to the primary bridge only, while weather, station and text calls are repeated
' on each secondary bridge.
Imports MibeLix.Prepar3D.SimConnect

Public Class P3dV54Connector
    Inherits EspConnector

#Region "Declarations"
    ''' <summary>
    ''' Nothing until a direct-mode Connect creates it; both Disconnect and Connect's failure path
    ''' dispose it and reset it to Nothing. It also serves as the lock object for the SyncLock
    ''' blocks, which serialise requests that share RequestDataReady.
    ''' </summary>
    Private WithEvents Fsx As SimConnect = Nothing
    ''' <summary>
    ''' Hidden form whose window handle is given to SimConnect as its message target. It holds a
    ''' reference back to this connector and is closed on disconnect or on a failed connect.
    ''' </summary>
    Private WithEvents WndProcWindow As SimConnectHostForm = Nothing
#End Region

#Region "Construction"
    ''' <summary>
    ''' All bridge settings are handed unchanged to EspConnector. Whether the bridge clients exist
    ''' afterwards decides which path every other method takes. By default there are no secondary
    ''' bridges and the timeout is 20.
    ''' </summary>
    Public Sub New(ByVal pUseNetworkBridge As Boolean, Optional ByVal pPrimaryNetworkBridgeHost As String = "", Optional ByVal pPrimaryNetworkBridgePort As String = "", Optional ByVal pSecondaryNetworkBridges As String() = Nothing, Optional ByVal pNetworkBridgeTimeOut As Byte = 20)
        MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
    End Sub
#End Region

#Region "Convenience methods"
    Public Overrides Sub Connect(ByVal pTimeOut As Integer)
        Try
            ' Cleared so that an exception left by an earlier attempt is not taken for one from
            ' this attempt.
            LastException = Nothing

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                'Connect primary network bridge.
                PrimaryNetworkBridgeClient.Connect()
                ' The timeout is forwarded as given, in the same unit the caller used.
                PrimaryNetworkBridgeClient.Esp_Connect("WndProc", pTimeOut)

                'Start thread for query events queue.
                QueryEventsThread = New System.Threading.Thread(AddressOf QueryEvents)
                ' Started after the primary bridge is connected but before the secondaries, so the
                ' inner Catch can abort it and disconnect the primary if any secondary fails.
                QueryEventsThread.Start()

                'Connect secondary network bridges.
                Try
                    ' Secondaries are connected in order. One failure stops the loop, and the
                    ' primary is torn down before the exception is rethrown to the outer Catch.
                    For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                        NetworkBridgeClient.Connect()
                        NetworkBridgeClient.Esp_Connect("WndProc", pTimeOut)
                    Next
                Catch
                    QueryEventsThread.Abort()
                    PrimaryNetworkBridgeClient.Esp_Disconnect()
                    Throw
                End Try
            Else
                'Connect simulator.
                WndProcWindow = New SimConnectHostForm
                WndProcWindow.Connector = Me
                WndProcWindow.ShowHidden()
                ' SimConnect is created against the hidden form's handle so that its notifications
                ' reach that window. This is why the form must exist and be shown first.
                Fsx = New SimConnect("ClientName", WndProcWindow.Handle, 1026, Nothing, 0)

                ' Scaled by 1000 from the caller's value; for example, 20 becomes 20000.
                SimConnectTimeOut = pTimeOut * 1000

                'Handle Message Receive 
                AddHandler Fsx.OnRecvQuit, AddressOf HandleEspQuit
                AddHandler Fsx.OnRecvException, AddressOf HandleEspException
                ' The system-state handler must be attached before the version check further down,
                ' because GetServerVersion waits for the reply that this handler stores.
                AddHandler Fsx.OnRecvSystemState, AddressOf HandleSimStateSystemState
                AddHandler Fsx.OnRecvSimobjectDataBytype, AddressOf HandleSimobjectDataBytype
                AddHandler Fsx.OnRecvWeatherObservation, AddressOf HandleWeatherObservation
                ' With all handlers in place, the version check that follows throws for any server
                ' version other than 36. That exception reaches the Catch below, which disposes
                ' SimConnect and closes the form.
                AddHandler Fsx.OnRecvEvent, AddressOf HandleEvent

                'Check simulator version.
                If GetServerVersion() <> 36 Then Throw New System.Exception("Prepar3D V4 server required (current server version is " & (GetServerVersion()).ToString & ").")

                'Data definitions
                With Fsx
                    ' The five AddToDataDefinition calls form one definition, in this order:
                    ' latitude, longitude, altitude in feet, on-ground flag as INT32, and ground
                    ' speed in knots. SimConnect marshals the reply into the AircraftPosition
                    ' struct, so this order must match that struct's field order.
                    .AddToDataDefinition(DataDefinition.AircraftPosition, "PLANE LATITUDE", "DEGREES", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPosition, "PLANE LONGITUDE", "DEGREES", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPosition, "PLANE ALTITUDE", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED) 'Altitude above sea level.
                    .AddToDataDefinition(DataDefinition.AircraftPosition, "SIM ON GROUND", "Bool", SIMCONNECT_DATATYPE.INT32, 0, SimConnect.SIMCONNECT_UNUSED)
                    .AddToDataDefinition(DataDefinition.AircraftPosition, "GROUND VELOCITY", "Knots", SIMCONNECT_DATATYPE.FLOAT64, 0, SimConnect.SIMCONNECT_UNUSED)
                End With
                ' Registers AircraftPosition as the type that dwData(0) is converted to in
                ' HandleSimobjectDataBytype.
                Fsx.RegisterDataDefineStruct(Of AircraftPosition)(DataDefinition.AircraftPosition)

                'Clear menu items.
                MenuItemsByKey.Clear()
                ' Both maps are emptied together so that no event ID from an earlier session
                ' resolves to a stale key.
                MenuItemsByEventId.Clear()

                ' Reset here; HandleEspQuit sets it again when the simulator quits.
                IsSimulatorClosed = False
            End If

            'Connection complete.
            IsConnected = True

        Catch ex As System.Exception
            ' Only direct-mode resources are released in this block. In bridge mode, a secondary
            ' failure was already undone by the inner Catch.
            HandleException(ex, False)
            If PrimaryNetworkBridgeClient Is Nothing Then
                If Fsx IsNot Nothing Then Fsx.Dispose()
                Fsx = Nothing
                If WndProcWindow IsNot Nothing Then WndProcWindow.Close()
            End If
            ' Callers always receive a ConnectionException wrapping the original error.
            Throw New FsConnector.ConnectionException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when not connected. Errors go to HandleException with True and are not
    ''' rethrown, so IsConnected stays True if a step fails before it is reset.
    ''' </summary>
    Public Overrides Sub Disconnect()
        Try
            If IsConnected = False Then Exit Sub

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                'Stop QueryEventsThread.
                QueryEventsThread.Abort()

                'Disconnect primary network bridge.
                PrimaryNetworkBridgeClient.Esp_Disconnect()
                'Disconnect secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_Disconnect()
                Next
            Else
                ' The form is closed first, then each handler added in Connect is removed, and Fsx
                ' is disposed last and set to Nothing.
                WndProcWindow.Close()

                'Remove event handlers.
                RemoveHandler Fsx.OnRecvQuit, AddressOf HandleEspQuit
                RemoveHandler Fsx.OnRecvException, AddressOf HandleEspException
                RemoveHandler Fsx.OnRecvSystemState, AddressOf HandleSimStateSystemState
                RemoveHandler Fsx.OnRecvSimobjectDataBytype, AddressOf HandleSimobjectDataBytype
                RemoveHandler Fsx.OnRecvWeatherObservation, AddressOf HandleWeatherObservation
                RemoveHandler Fsx.OnRecvEvent, AddressOf HandleEvent

                Fsx.Dispose()
                Fsx = Nothing
            End If
            IsConnected = False

        Catch ex As System.Exception
            HandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' In direct mode, the result is the dwInteger stored by HandleSimStateSystemState for the
    ''' SimState request, returned as a Byte.
    ''' </summary>
    Public Overrides Function GetSystemState() As Byte
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetSystemState
            Else
                'Initialize.
                RequestDataReady = False
                ' The flag was reset on the line before this request, so the wait that follows
                ' ends on this reply rather than an earlier one.
                Fsx.RequestSystemState(DataRequest.SimState, "Sim")
                WaitForData(Integer.MinValue)

                Return RequestResultSimState
            End If
        Catch E As System.Exception
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
    ''' <summary>
    ''' Replies are told apart by request ID. Both known IDs set RequestDataReady, and any other ID
    ''' is ignored.
    ''' </summary>
    Private Sub HandleSimStateSystemState(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SYSTEM_STATE)
        Select Case data.dwRequestID
            Case DataRequest.SimState
                RequestResultSimState = data.dwInteger
                RequestDataReady = True
            Case DataRequest.ServerVersion
                RequestResultServerVersion = data.dwVersion
                RequestDataReady = True
        End Select
    End Sub
    ''' <summary>
    ''' Called twice during Connect's version check, and always through the same request-and-wait
    ''' pattern as GetSystemState.
    ''' </summary>
    Public Overrides Function GetServerVersion() As UInt32
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetServerVersion
            Else
                'Initialize.
                RequestDataReady = False
                Fsx.RequestSystemState(DataRequest.ServerVersion, "ServerVersion")
                WaitForData(Integer.MinValue)

                Return RequestResultServerVersion
            End If
        Catch E As System.Exception
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
#End Region

#Region "Dynamic data"
    ''' <summary>
    ''' Returns a PointF with X as latitude and Y as longitude. The values are narrowed from the
    ''' struct's fields to Single.
    ''' </summary>
    Public Overrides Function GetAircraftPosition() As System.Drawing.PointF
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftPosition
            Else
                'Initialize.
                RequestDataReady = False
                ' Requests the whole five-field definition for the user aircraft; the reply
                ' arrives in HandleSimobjectDataBytype.
                Fsx.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)

                WaitForData(Integer.MinValue)

                Return New System.Drawing.PointF(RequestResultAircraftPosition.Latitude, RequestResultAircraftPosition.Longitude)
            End If
        Catch E As System.Exception
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
    ''' <summary>
    ''' Sends the same full-struct request as GetAircraftPosition and returns only GroundSpeed,
    ''' which is converted to Int32 on return.
    ''' </summary>
    Public Overrides Function GetAircraftGroundSpeed() As System.Int32
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_GetAircraftGroundSpeed
            Else
                ' The request and wait run under the Fsx lock, so another locked caller cannot
                ' reset RequestDataReady in between.
                SyncLock Fsx
                    'Initialize.
                    RequestDataReady = False
                    Fsx.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)
                    WaitForData(Integer.MinValue)
                End SyncLock

                Return RequestResultAircraftPosition.GroundSpeed
            End If
        Catch E As System.Exception
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same request as the other position reads and returns only the on-ground flag.
    ''' </summary>
    Public Overrides Function IsAircraftOnGround() As System.Boolean
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                Return PrimaryNetworkBridgeClient.Esp_IsAircraftOnGround
            Else
                SyncLock Fsx
                    'Initialize.
                    RequestDataReady = False
                    Fsx.RequestDataOnSimObjectType(DataRequest.AircraftPosition, DataDefinition.AircraftPosition, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)
                    WaitForData(Integer.MinValue)
                End SyncLock

                Return RequestResultAircraftPosition.OnGround
            End If
        Catch E As System.Exception
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
    ''' <summary>
    ''' dwData(0) holds the struct registered in Connect. Only the AircraftPosition request ID is
    ''' handled.
    ''' </summary>
    Private Sub HandleSimobjectDataBytype(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)
        Select Case data.dwRequestID
            Case DataRequest.AircraftPosition
                RequestResultAircraftPosition = CType(data.dwData(0), AircraftPosition)
                RequestDataReady = True
        End Select
    End Sub
#End Region

#Region "Dynamic weather"

    ''' <summary>
    ''' Bridges are called in order, primary first. If one throws, the later bridges are not
    ''' reached, and the calls that already succeeded stay applied.
    ''' </summary>
    Public Overrides Sub SetDynamicUpdateRate(ByVal pRate As System.Int32)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetDynamicUpdateRate(pRate)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetDynamicUpdateRate(pRate)
                Next
            Else
                Fsx.WeatherSetDynamicUpdateRate(pRate)
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' In direct mode, station mode is carried out by switching the weather mode to custom.
    ''' </summary>
    Public Overrides Sub SetStationMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetStationMode()

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetStationMode()
                Next
            Else
                Fsx.WeatherSetModeCustom()
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    Public Overrides Sub SetGlobalMode()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetGlobalMode()

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetGlobalMode()
                Next
            Else
                Fsx.WeatherSetModeGlobal()
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' In direct mode, the extended METAR string goes straight to WeatherSetObservation; in bridge
    ''' mode, it goes to every bridge.
    ''' </summary>
    Public Overrides Sub SetWeather(ByVal pExtendedMetarString As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeather(pExtendedMetarString)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetWeather(pExtendedMetarString)
                Next
            Else
                Fsx.WeatherSetObservation(0, pExtendedMetarString)
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' Example: with three strings, direct mode switches to global, sends three observations, then
    ''' switches to custom. An empty array only switches modes. The simulator always ends in custom
    ''' mode, whatever mode it was in before.
    ''' </summary>
    Public Overrides Sub SetWeatherGlobal(ByVal pExtendedMetarStrings As String())
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetWeatherGlobal(pExtendedMetarStrings)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetWeatherGlobal(pExtendedMetarStrings)
                Next
            Else
                ' Locked so that the mode switches and the observations are not interleaved with
                ' other locked SimConnect calls.
                SyncLock Fsx
                    'Change to global mode.
                    Fsx.WeatherSetModeGlobal()

                    For Each s In pExtendedMetarStrings
                        Fsx.WeatherSetObservation(0, s)
                    Next

                    'Restore to custom mode.
                    Fsx.WeatherSetModeCustom()
                End SyncLock
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' In bridge mode, the theme change is repeated on each secondary bridge after the primary.
    ''' </summary>
    Public Overrides Sub SetClearWeatherTheme()
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_SetClearWeatherTheme()

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_SetClearWeatherTheme()
                Next
            Else
                SyncLock Fsx
                    Fsx.WeatherSetModeTheme("")
                End SyncLock
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub

    'Weather
    Public Overrides Function GetWeather(ByVal pCode As String) As String()
        ' In bridge mode, the result has one element per bridge, primary first, then secondaries
        ' in order. In direct mode, it always has exactly one element, which may be empty.
        Dim ResultString As String = ""
        Dim ResultsList As New List(Of String)
        Dim TimeOutOccured As Boolean = False
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                'Handle primary network bridge.
                ResultsList.Add(PrimaryNetworkBridgeClient.Esp_GetWeather(pCode))

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    ResultsList.Add(NetworkBridgeClient.Esp_GetWeather(pCode))
                Next

                Return ResultsList.ToArray

            Else
                'Establish connection with simulator.
                SyncLock Fsx
                ' Repeats the request until the reply is for pCode or is empty. Replies for other
                ' stations are discarded and the request is sent again.
                Do
                    ResultsList.Clear()
                    ' Reset before each request so that if HandleEspException releases the wait
                    ' for exception code 15, the reply reads as empty and ends the loop.
                    RequestResultWeatherObservation = ""
                    RequestDataReady = False
                    Fsx.WeatherRequestObservationAtStation(DataRequest.WeatherObservation, pCode)

                    'Wait for data.
                    Try
                        ' The first timeout sends the request once more. A second timeout returns
                        ' a single empty string instead of throwing.
                        WaitForData(200)
                    Catch ex As FsConnector.TimeOutException
                        If TimeOutOccured = False Then
                            TimeOutOccured = True
                            Continue Do
                        Else
                            ResultsList.Add(String.Empty)
                            Return ResultsList.ToArray
                        End If
                    End Try

                    ' Example: for pCode "EDDF", a reply "EDDF 121250Z ..." ends the loop and is
                    ' returned. A reply "EDDM ..." sends the request again. A reply of only spaces
                    ' trims to empty and is returned as "".
                    ResultString = RequestResultWeatherObservation.Trim

                    'Check if specified code returned a valid result.
                    If ResultString.Length <= 0 OrElse ResultString.StartsWith(pCode & " ") Then
                        Exit Do
                    End If
                Loop
                End SyncLock

                ResultsList.Add(ResultString)
                Return ResultsList.ToArray
            End If

        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Function
    ''' <summary>
    ''' Stores the METAR text for the WeatherObservation request ID. Other IDs are ignored.
    ''' </summary>
    Private Sub HandleWeatherObservation(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_WEATHER_OBSERVATION)
        Select Case data.dwRequestID
            Case DataRequest.WeatherObservation
                RequestResultWeatherObservation = data.szMetar
                RequestDataReady = True
        End Select
    End Sub
    ''' <summary>
    ''' In direct mode, the station request is sent and no reply is awaited; in bridge mode, it is
    ''' repeated on each secondary.
    ''' </summary>
    Public Overrides Sub CreateWeatherStation(ByVal pCode As String, ByVal pName As String, ByVal pLatitude As Single, ByVal pLongitude As Single, ByVal pElevation As Single)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_CreateWeatherStation(pCode, pName, pLatitude, pLongitude, pElevation)
                Next
            Else
                Fsx.WeatherCreateStation(DataRequest.RequestCreateWeatherStation, pCode, pName, pLatitude, pLongitude, pElevation)
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' Like CreateWeatherStation, this sends the request without waiting for a reply.
    ''' </summary>
    Public Overrides Sub RemoveWeatherStation(ByVal pCode As String)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_RemoveWeatherStation(pCode)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_RemoveWeatherStation(pCode)
                Next
            Else
                Fsx.WeatherRemoveStation(DataRequest.WeatherRemoveStation, pCode)
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
#End Region

#Region "Menu modifications"
    ''' <summary>
    ''' In bridge mode, only the primary bridge gets the item. In direct mode, the item is recorded
    ''' in both maps: HandleEvent maps a click back to pKey, and the delete methods find the event
    ''' ID by key.
    ''' </summary>
    Public Overrides Sub AddMenuItem(pKey As String, pText As String)
        Dim ItemNum As MenuItem = Nothing
        Try

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_AddMenuItem(pKey, pText)
            Else

                ' The new ID starts at the current count and moves past any ID still in use,
                ' so after Connect clears the maps the IDs start at 0.
                ItemNum = GetFreeMenuItemEventId()
                Fsx.MenuAddItem(pText, ItemNum, 0)

                MenuItemsByEventId.Add(ItemNum, pKey)
                MenuItemsByKey.Add(pKey, ItemNum)
            End If

        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' The parent must already be registered under pMainMenuKey, because its event ID is looked up
    ''' to attach the sub-item. The sub-item gets its own free event ID and is recorded in both
    ''' maps, like a top-level item.
    ''' </summary>
    Public Overrides Sub AddSubMenuItem(pMainMenuKey As String, pKey As String, pText As String)
        Dim ItemNum As MenuItem = Nothing
        Dim SubItemNum As MenuItem = Nothing
        Try

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_AddSubMenuItem(pMainMenuKey, pKey, pText)
            Else

                SubItemNum = GetFreeMenuItemEventId()
                ItemNum = MenuItemsByKey.Item(pMainMenuKey)

                Fsx.MenuAddSubItem(ItemNum, pText, SubItemNum, 0)

                MenuItemsByEventId.Add(SubItemNum, pKey)
                MenuItemsByKey.Add(pKey, SubItemNum)
            End If

        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' The simulator item is deleted before the key and event ID are removed from both maps.
    ''' </summary>
    Public Overrides Sub DeleteMenuItem(pKey As String)
        Dim ItemNum As MenuItem = Nothing
        Try

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteMenuItem(pKey)
            Else

                ItemNum = MenuItemsByKey.Item(pKey)
                Fsx.MenuDeleteItem(ItemNum)

                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(ItemNum)
            End If

        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' Only the sub-item's entries are removed; the parent stays registered under pParentKey.
    ''' </summary>
    Public Overrides Sub DeleteSubMenuItem(pParentKey As String, pKey As String)
        Dim ItemNum As MenuItem = Nothing
        Dim SubItemNum As MenuItem = Nothing
        Try

            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DeleteSubMenuItem(pParentKey, pKey)
            Else

                SubItemNum = MenuItemsByKey.Item(pKey)
                ItemNum = MenuItemsByKey.Item(pParentKey)
                Fsx.MenuDeleteSubItem(ItemNum, SubItemNum)

                MenuItemsByKey.Remove(pKey)
                MenuItemsByEventId.Remove(SubItemNum)
            End If

        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
    ''' <summary>
    ''' Menu clicks arrive as events whose ID is the menu item's event ID. An ID with no entry in
    ''' MenuItemsByEventId is ignored.
    ''' </summary>
    Private Sub HandleEvent(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EVENT)
        Dim ItemNum As MenuItem = CType(data.uEventID, MenuItem)
        If MenuItemsByEventId.ContainsKey(ItemNum) Then RaiseMenuItemClicked(MenuItemsByEventId(ItemNum))
    End Sub
#End Region

#Region "Other methods"
    ''' <summary>
    ''' In direct mode, the text is shown as white print for pSeconds; in bridge mode, it is sent to
    ''' every bridge.
    ''' </summary>
    Public Overrides Sub DisplayText(ByVal pText As String, ByVal pSeconds As Integer)
        Try
            If PrimaryNetworkBridgeClient IsNot Nothing Then
                PrimaryNetworkBridgeClient.Esp_DisplayText(pText, pSeconds)

                'Handle secondary network bridges.
                For Each NetworkBridgeClient As NetworkBridgeClient In SecondaryNetworkBridgeClients
                    NetworkBridgeClient.Esp_DisplayText(pText, pSeconds)
                Next
            Else
                Fsx.Text(SIMCONNECT_TEXT_TYPE.PRINT_WHITE, pSeconds, TextItems.None, pText)
            End If
        Catch E As System.Exception
            HandleException(E, False)
            Throw New FsConnector.CommunicationException(E)
        End Try
    End Sub
#End Region

#Region "Process messages"
    ''' <summary>
    ''' Dispatches pending SimConnect messages to the handlers registered in Connect, on the calling
    ''' thread. Any exception, including one thrown while Fsx is Nothing, is swallowed.
    ''' </summary>
    Public Overrides Sub ProcessSimConnectMessage()
        Try
            Fsx.ReceiveMessage()
        Catch ex As System.Exception
            'No action.
        End Try
    End Sub
    ''' <summary>
    ''' The flag is set before the event is raised, so handlers of SimulatorClosed already see
    ''' IsSimulatorClosed as True.
    ''' </summary>
    Private Sub HandleEspQuit(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV)
        IsSimulatorClosed = True
        RaiseSimulatorClosed()
    End Sub
    ''' <summary>
    ''' For exception code 15 only, an empty observation is stored and the wait is released, which
    ''' GetWeather's loop accepts as its final result. Other exception codes are ignored.
    ''' </summary>
    Private Sub HandleEspException(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EXCEPTION)
        If data.dwException = 15 Then
            RequestResultWeatherObservation = ""
            RequestDataReady = True
        End If
    End Sub
#End Region

End Class

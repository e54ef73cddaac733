' Abstract base for simulator connectors that reach the simulator through the network bridge
' inherited from FsConnector, with each concrete connector supplying every operation declared
' MustOverride. Request results are kept in the protected result properties, and WaitForData polls
' RequestDataReady for them. A request must therefore clear that flag, be sent, and only then
' wait. QueryEvents runs a separate endless poll of the primary bridge and turns its event strings
' into the SimulatorClosed and MenuItemClicked events. It also sets IsSimulatorClosed, so that any
' wait in progress stops.
Imports CalviTor.RealWeather.Library.Common
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

Public MustInherit Class EspConnector

    Inherits FsConnector

#Region " Variables and Constants "
#Region " User Environment Variables "

Protected Enum MenuItem
    None
End Enum

Protected Enum TextItems
    None
End Enum

#End Region

#Region " Simulator Variables "

    ' Structures
Protected Enum DataDefinition
    AircraftPosition
    ''' <summary>
    ''' An alias with the same value 0, so both names select the same definition.
    ''' </summary>
    AircraftPositionData = AircraftPosition
End Enum

''' <summary>
''' The layout is sequential with no padding, so the order and types of these fields decide how a
''' block of data maps onto them; reordering or retyping a field changes every value read after it.
''' </summary>
<StructLayout(LayoutKind.Sequential, pack:=1)>
Protected Structure AircraftPosition
    Public Latitude As Double
    Public Longitude As Double
    Public Altitude As Double
    Public OnGround As Boolean
    Public GroundSpeed As Double
End Structure

''' <summary>
''' Several names share one value, e.g. WeatherObservation, Observation and WeatherStationMetar all
''' equal RequestWeatherObservation (1), so a Select Case on this enum cannot tell them apart and
''' only the first matching case runs.
''' </summary>
Protected Enum DataRequest
    RequestAircraftPosition
    RequestWeatherObservation
    RequestCreateWeatherStation
    RequestRemoveWeatherStation
    RequestSimSate
    RequestServerVersion
    RequestCloudState
    ' The names the connectors of each simulator version use.
    AircraftPosition = RequestAircraftPosition
    WeatherObservation = RequestWeatherObservation
    Observation = RequestWeatherObservation
    WeatherStationMetar = RequestWeatherObservation
    WeatherRemoveStation = RequestRemoveWeatherStation
    SimState = RequestSimSate
    SimulatorState = RequestSimSate
    ServerVersion = RequestServerVersion
    WeatherRadar = RequestCloudState
End Enum
#End Region

#Region " Connection Information "

Public Delegate Sub MenuItemClickedEventHandler(pKey As String)
Public Event MenuItemClicked As MenuItemClickedEventHandler

Public Delegate Sub SimulatorClosedEventHandler()
Public Event SimulatorClosed As SimulatorClosedEventHandler


Protected Property SimConnectTimeOut As Integer
Protected Property IsConnected As Boolean
Protected Property IsSimulatorClosed As Boolean
''' <summary>
''' Keys are boxed enum values, and boxed enums are equal only when both value and enum type match,
''' so ids must be stored as MenuItem for GetFreeMenuItemEventId to find them.
''' </summary>
Protected ReadOnly Property MenuItemsByEventId As New Dictionary(Of [Enum], String)
Protected ReadOnly Property MenuItemsByKey As New Dictionary(Of String, [Enum])

#End Region

#Region " ESP Request Result Values "
Protected Property RequestDataReady As Boolean
Protected Property RequestResultServerVersion As UInteger
Protected Property RequestResultSimState As UInteger
Protected Property RequestResultWeatherObservation As String
Protected Property RequestResultAircraftPosition As AircraftPosition
Protected Property RequestResultCloudState As List(Of Byte)
#End Region

#Region " Technical Variables "
Protected Property QueryEventsThread As Thread
#End Region


#End Region
#Region " New "

Public Sub New(pUseNetworkBridge As Boolean, Optional pNetworkBridgeHost As String = "", Optional pNetworkBridgePort As String = "", Optional pSecondaryNetworkBridges As String() = Nothing, Optional pNetworkBridgeTimeOut As Byte = 20)

    MyBase.New(pUseNetworkBridge, pNetworkBridgeHost, pNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)

    ' With zero, WaitForData makes a single check and sleeps 20 ms before timing out, unless a
    ' timeout is passed to it.
    Me.SimConnectTimeOut = 0
    Me.IsConnected = False
    Me.IsSimulatorClosed = False

    ' ESP and ENV values
    Me.RequestDataReady = False
    Me.RequestResultServerVersion = 0
    Me.RequestResultSimState = 0
    Me.RequestResultWeatherObservation = ""
    Me.RequestResultAircraftPosition = Nothing
    Me.RequestResultCloudState = Nothing

    ' Technical
    Me.QueryEventsThread = Nothing

End Sub

#End Region
#Region " Mid-Level Procedures "

''' <summary>
''' The event id for a new menu item: the number of registered items, or the next id above it
''' that no registered item still uses.
''' </summary>
Protected Function GetFreeMenuItemEventId() As MenuItem
    ' Example: with ids 0, 1 and 3 registered, the search starts at 3, finds it taken and returns
    ' 4.
    Dim vEventId As Integer = Me.MenuItemsByEventId.Count
    Do While Me.MenuItemsByEventId.ContainsKey(CType(vEventId, MenuItem))
        vEventId += 1
    Loop
    Return CType(vEventId, MenuItem)
End Function

''' <summary>
''' Checks every 20 ms and pumps the Windows message queue between checks; Int32.MinValue means use
''' SimConnectTimeOut. The flag is not reset here, so if it is already True the call returns at
''' once.
''' </summary>
Protected Sub WaitForData(Optional pTimeOut As Integer = System.Int32.MinValue)

    Dim vTimeOut As Integer = Me.SimConnectTimeOut
    If pTimeOut <> System.Int32.MinValue Then vTimeOut = pTimeOut

    ' A timeout of 100 checks at 0, 20, 40, 60, 80 and 100, six times in all, while a negative
    ' timeout runs no check and throws at once.
    For vWaited As Integer = 0 To vTimeOut Step 20
        Application.DoEvents()
        ' A closed simulator ends the wait without an exception, so the result properties may
        ' still hold their previous values when this returns.
        If Me.IsSimulatorClosed Then Exit Sub
        If Me.RequestDataReady = True Then Exit Sub
        Thread.Sleep(20)
    Next vWaited


    Throw New TimeOutException(Nothing)
End Sub

Protected Sub RaiseSimulatorClosed()
    RaiseEvent SimulatorClosed()
End Sub

Protected Sub RaiseMenuItemClicked(pKey As String)
    RaiseEvent MenuItemClicked(pKey)
End Sub

''' <summary>
''' Disconnects unless told not to and swallows anything Disconnect throws, so calling it from a
''' Catch block never raises a second exception.
''' </summary>
Protected Sub HandleException(pException As Exception, Optional pSuppressDisconnect As Boolean = False)
    Try
        If pSuppressDisconnect = False Then Me.Disconnect()
    Catch ex As Exception

    End Try
End Sub
#End Region
#Region " Polling "

''' <summary>
''' Loops until an exception ends it, so it blocks its caller and must run on its own thread.
''' ThreadAbortException ends it quietly; any other exception is kept in LastException and also
''' stops polling.
''' </summary>
Protected Sub QueryEvents()
    Dim vEvents As String()
    Dim vEventParts As String() = Nothing

    Try
        Do
            Thread.Sleep(500) ' Threadly! ;)

            vEvents = Me.PrimaryNetworkBridgeClient.Esp_GetEvents
            For Each vEvent As String In vEvents
                ' Events are strings of the form kind;payload, and unknown kinds are ignored. A
                ' MenuItem event with no payload throws, which ends the loop.
                vEventParts = vEvent.Split(";"c)

                Select Case vEventParts(0)

                    Case "SimEvent"
                        ' Set before the event is raised, so a WaitForData in progress stops at
                        ' its next check.
                        Me.IsSimulatorClosed = True
                        Me.RaiseSimulatorClosed()

                    Case "MenuItem"
                        Me.RaiseMenuItemClicked(vEventParts(1))

                End Select
            Next
        Loop
    Catch ex As ThreadAbortException
    Catch ex As Exception
        Me.LastException = ex
    End Try

End Sub

#End Region
#Region " Abstract Methods "

Public MustOverride Sub Connect(pTimeOut As Integer)
Public MustOverride Sub Disconnect()

Public MustOverride Function GetSystemState() As Byte
Public MustOverride Function GetServerVersion() As UInteger
Public MustOverride Function GetAircraftPosition() As PointF
Public MustOverride Function GetAircraftGroundSpeed() As Integer
Public MustOverride Function IsAircraftOnGround() As Boolean

Public MustOverride Sub SetDynamicUpdateRate(pRate As Integer)

Public MustOverride Sub SetStationMode()
Public MustOverride Sub SetGlobalMode()
Public MustOverride Sub SetWeather(pExtendedMetarString As String)
Public MustOverride Sub SetWeatherGlobal(pExtendedMetarStrings As String())
Public MustOverride Sub SetClearWeatherTheme()
Public MustOverride Function GetWeather(pCode As String) As String()
Public MustOverride Sub CreateWeatherStation(pCode As String, pName As String, pLatitude As Single, pLongitude As Single, pElevation As Single)
Public MustOverride Sub RemoveWeatherStation(pCode As String)

Public MustOverride Sub AddMenuItem(pKey As String, pText As String)
Public MustOverride Sub AddSubMenuItem(pMainMenuKey As String, pKey As String, pText As String)
Public MustOverride Sub DeleteMenuItem(pKey As String)
Public MustOverride Sub DeleteSubMenuItem(pParentKey As String, pKey As String)
Public MustOverride Sub DisplayText(pText As String, pSeconds As Integer)
Public MustOverride Sub ProcessSimConnectMessage()

#End Region


End Class

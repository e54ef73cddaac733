' Connects to a flight simulator through the FSUIPC client library, either directly or through
' network bridge clients that receive the same calls. In direct mode, each read or write at an
' address becomes a typed Offset object, stored under a Guid in one dictionary, with separate
' address-to-Guid maps for reads and for writes. Callers use the returned Guid with the Get
' methods after a call to Process, which sends pending values. Open must come before reads and
' writes, and it stores the key and timeout that Process later uses to reconnect. SetWeather
' unpacks a delimited weather description into many writes, commits them, and polls a stamp to
' learn whether the simulator took them.
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather.Phenomena
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports FSUIPC
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' PrimaryNetworkBridgeClient, SecondaryNetworkBridgeClients and LastException come from
''' FsConnector. Whether PrimaryNetworkBridgeClient is Nothing decides, in every public method here,
''' between bridge mode and direct FSUIPC mode.
''' </summary>
Public Class FsuipcConnector
    Inherits FsConnector

#Region " Class members "

#Region " Interface "

    ''' <summary>
    ''' Backs IsOpen only in direct mode. In bridge mode the getter ignores it and uses the
    ''' registration flags instead.
    ''' </summary>
    Private m_IsOpen As Boolean = False
#End Region

#Region " Primary network bridge client interface "

    ''' <summary>
    ''' Holds, for each bridge client, whether Fsuipc_Open has been sent to it since the last Close.
    ''' It is filled only when the constructor gets pUseNetworkBridge True, and indexing it with a
    ''' client that was never added throws KeyNotFoundException.
    ''' </summary>
    Private m_RegisteredNetworkBridgeClients As New Dictionary(Of NetworkBridgeClient, Boolean)

#End Region

#Region " Multi threading interface "

    ''' <summary>
    ''' It is shared, so Lock and Unlock on any connector instance in the process contend for this
    ''' one write lock.
    ''' </summary>
    Private Shared m_FsuipcRwLock As New ReaderWriterLockSlim

#End Region

#Region " Open interface "

    ''' <summary>
    ''' Written by Open only after it succeeds, so ReconnectAndRestoreFsuipcSessions can reopen with
    ''' the same arguments. OpenTimeOut is also the number of seconds Process allows for retries;
    ''' while it is 0, that deadline is the moment Process starts.
    ''' </summary>
    Private m_SimulatorKey As String = ""
    Private m_OpenTimeOut As Integer = 0
#End Region

#Region " Read / write interface "

    ''' <summary>
    ''' Holds every Offset created in direct mode, reads and writes alike, under the Guid returned
    ''' to the caller. Values are typed Object so Offsets of every element type fit in one
    ''' dictionary, which is why Value, Reconnect and ValueUpdated are reached by late binding
    ''' elsewhere.
    ''' </summary>
    Private m_Fsuipc As New Dictionary(Of Guid, Object)
    Private m_Addresses As New Dictionary(Of Integer, Guid)

    ''' <summary>
    ''' Each value is an integer offset that a caller can pass as pOffset to the Read and Write
    ''' methods.
    ''' </summary>
    Public Enum FsuipcOffset As Integer
        GroundAltitude = &H20
        VerticalSpeed = &H2C8
        AmbientWindDirection = &H2DE0
        AmbientWindSpeed = &H2DE8
        AmbientVisibility = &H2DF0

        Latitude = &H6010
        Longitude = &H6018

        Altitude = &H6020
        GroundSpeed = &H6030

        SimulationRate = &HC1A
    End Enum

    ''' <summary>
    ''' Maps an address to its read Guid. The key is the address alone, so each address must always
    ''' be read with the same Read method; otherwise the CType on the stored Offset throws
    ''' InvalidCastException, which surfaces as a CommunicationException.
    ''' </summary>
    Private m_Offsets As New Dictionary(Of Integer, Guid)
    ''' <summary>
    ''' Kept apart from m_Offsets, so a read and a write at the same address get two separate Offset
    ''' objects and two separate Guids.
    ''' </summary>
    Private m_WriteOffsets As New Dictionary(Of Integer, Guid)

#End Region

#End Region

#Region " Class constructor "

    ''' <summary>
    ''' Passes the bridge settings to FsConnector, then registers the primary and each secondary
    ''' bridge client as not yet opened. Because Dictionary.Add is used, the same client object
    ''' appearing twice makes construction throw ArgumentException.
    ''' </summary>
    Public Sub New(pUseNetworkBridge As Boolean, Optional pPrimaryNetworkBridgeHost As String = "", Optional pPrimaryNetworkBridgePort As String = "", Optional pSecondaryNetworkBridges As String() = Nothing, Optional pNetworkBridgeTimeOut As Byte = 20)
        MyBase.New(pUseNetworkBridge, pPrimaryNetworkBridgeHost, pPrimaryNetworkBridgePort, pSecondaryNetworkBridges, pNetworkBridgeTimeOut)
        ' In direct mode the registration dictionary stays empty and is never indexed, since every
        ' bridge branch first checks PrimaryNetworkBridgeClient.
        If Not pUseNetworkBridge Then Return

        Me.m_RegisteredNetworkBridgeClients.Clear()
        Me.m_RegisteredNetworkBridgeClients.Add(Me.PrimaryNetworkBridgeClient, False)

        For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
            Me.m_RegisteredNetworkBridgeClients.Add(SNBCi, False)
        Next
    End Sub

#End Region

#Region " Open / close interface "

    ''' <summary>
    ''' Bridge mode connects every client on each call but sends Fsuipc_Open only to clients whose
    ''' flag is False, so calling Open again only reconnects. Direct mode opens a single FSUIPC
    ''' connection. With pSuppressExceptionHandling True the original exception is rethrown
    ''' untouched: no Close, no lock release, no wrapping. Otherwise HandleException closes the
    ''' connection and releases the write lock, and a ConnectionException is thrown.
    ''' </summary>
    Public Sub Open(pSimulatorKey As String, pTimeOut As Integer, Optional pSuppressExceptionHandling As Boolean = False)
        Try
            Me.LastException = Nothing

            ' The primary client is handled before the secondaries. A failure on the primary
            ' therefore leaves every secondary unconnected for this call.
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Connect()
                ' After the constructor, every flag is False, so the first Open sends Fsuipc_Open
                ' to every client.
                If Not Me.m_RegisteredNetworkBridgeClients(Me.PrimaryNetworkBridgeClient) Then
                    Me.PrimaryNetworkBridgeClient.Fsuipc_Open(pSimulatorKey, pTimeOut)
                End If
                ' The flag is set only after Fsuipc_Open returns. A client whose open throws keeps
                ' False and is opened again on the next Open.
                Me.m_RegisteredNetworkBridgeClients(Me.PrimaryNetworkBridgeClient) = True

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Connect()
                    If Not Me.m_RegisteredNetworkBridgeClients(SNBCi) Then
                        SNBCi.Fsuipc_Open(pSimulatorKey, pTimeOut)
                    End If
                    Me.m_RegisteredNetworkBridgeClients(SNBCi) = True
                Next
            Else
                ' FlightSim.Any lets the library attach to whichever supported simulator answers.
                FSUIPCConnection.Open(FlightSim.Any)
                Me.IsOpen = True
            End If

            ' Reached only when no exception occurred, so a failed Open keeps the previously
            ' stored key and timeout.
            Me.m_OpenTimeOut = pTimeOut
            Me.m_SimulatorKey = pSimulatorKey
        Catch ex As Exception
            ' Used by ReconnectAndRestoreFsuipcSessions so it can inspect the FSUIPCException
            ' error code instead of a wrapped ConnectionException.
            If pSuppressExceptionHandling Then Throw
            Me.HandleException(ex)
            Throw New ConnectionException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loops until the connection is back or it gives up. Each pass reopens with the stored key and
    ''' timeout, then re-enables every session listed in pGuids. It returns True on success, and
    ''' also when the library reports the connection already open. On a send-message error it sleeps
    ''' one second and retries until pLockoutTime has passed. Any other error returns False at once.
    ''' Example: Process sets pLockoutTime to its start plus 20 seconds, so about twenty passes run
    ''' before False.
    ''' </summary>
    Private Function ReconnectAndRestoreFsuipcSessions(pLockoutTime As DateTime, pGuids As List(Of Guid)) As Boolean
        Do
            Try
                CommonConfiguration.LogInformation("Connection with simulator MSFS was lost. Start reconnecting with the simulator", "")
                ' Suppressed mode lets the raw FSUIPCException reach the Catch below and keeps
                ' Open from calling Close, which would undo the reconnect.
                Me.Open(Me.SimulatorKey, Me.OpenTimeOut, True)
                For Each lGuid As Guid In pGuids
                    ' Late-bound Offset.Reconnect makes each session take part in Process calls
                    ' again.
                    CType(Me.m_Fsuipc(lGuid), Object).Reconnect()
                Next
                CommonConfiguration.LogInformation("The connection was successfully re-established with the MSFS simulator", "")
                Return True
            Catch ex As FSUIPCException
                Select Case ex.FSUIPCErrorCode
                    ' An already-open connection counts as restored, but this path returns without
                    ' calling Reconnect on the listed sessions.
                    Case FSUIPCError.FSUIPC_ERR_OPEN
                        CommonConfiguration.LogInformation("The connection was successfully re-established with the MSFS simulator", "")
                        Return True
                    ' The simulator did not answer, which is treated as temporary, so the loop
                    ' repeats after the sleep below.
                    Case FSUIPCError.FSUIPC_ERR_SENDMSG
                        CommonConfiguration.LogWarning("Error while trying to reconnect with the Microsoft Flight Simulator application. Is Flight Simulator not active ?", ex, "")
                        Thread.Sleep(1000)
                        ' The deadline is checked after sleeping, so one more pass can start just
                        ' before it expires.
                        If DateTime.Now > pLockoutTime Then Return False
                    ' Every other FSUIPC error code ends reconnection at once.
                    Case Else
                        CommonConfiguration.LogWarning("Error while trying to reconnect with the Microsoft Flight Simulator application. Unrecoverable problem have been encountered", ex, "")
                        Return False
                End Select
            Catch ex As Exception
                CommonConfiguration.LogWarning("Error while trying to reconnect with the Microsoft Flight Simulator application. Unrecoverable problem have been encountered", ex, "")
                Return False
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Fsuipc_Close goes only to registered bridges. Their registration flags are cleared first,
    ''' so a later Open sends Fsuipc_Open to them again.
    ''' </summary>
    Public Sub Close()
        ' Errors go to HandleException with True so it does not call Close again. Without that
        ' flag, HandleException and Close would call each other in a loop.
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                If Me.m_RegisteredNetworkBridgeClients(Me.PrimaryNetworkBridgeClient) Then
                    Me.m_RegisteredNetworkBridgeClients(Me.PrimaryNetworkBridgeClient) = False
                    Me.PrimaryNetworkBridgeClient.Fsuipc_Close()
                End If

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    ' Clients that were never opened get no Fsuipc_Close.
                    If Not Me.m_RegisteredNetworkBridgeClients(SNBCi) Then Continue For
                    Me.m_RegisteredNetworkBridgeClients(SNBCi) = False
                    SNBCi.Fsuipc_Close()
                Next
            Else
                FSUIPCConnection.Close()
            End If

            ' Skipped when an exception occurs above. In bridge mode this changes only m_IsOpen,
            ' which the getter does not read.
            Me.IsOpen = False
        Catch ex As Exception
            Me.HandleException(ex, True)
        End Try
    End Sub

#End Region

#Region " Read / write property interface "

    ''' <summary>
    ''' In bridge mode the result is True only if every registered client is flagged open. For
    ''' example, primary True and one secondary False gives False. An empty registration dictionary
    ''' gives True, because the loop never runs.
    ''' </summary>
    Public Property IsOpen As Boolean
        Get
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                For Each lRegistration As KeyValuePair(Of NetworkBridgeClient, Boolean) In Me.RegisteredNetworkBridgeClients
                    If Not lRegistration.Value Then Return False
                Next
                ' Reached only when no flag was False.
                Return True
            End If

            Return Me.m_IsOpen
        End Get
        Private Set(value As Boolean)
            Me.m_IsOpen = value
        End Set
    End Property

    Private ReadOnly Property RegisteredNetworkBridgeClients As Dictionary(Of NetworkBridgeClient, Boolean)
        Get
            Return Me.m_RegisteredNetworkBridgeClients
        End Get
    End Property

    Private Property SimulatorKey As String
        Get
            Return Me.m_SimulatorKey
        End Get
        Set(value As String)
            Me.m_SimulatorKey = value
        End Set
    End Property

    Private Property OpenTimeOut As Integer
        Get
            Return Me.m_OpenTimeOut
        End Get
        Set(value As Integer)
            Me.m_OpenTimeOut = value
        End Set
    End Property
    ''' <summary>
    ''' Despite the name, it returns m_Fsuipc, which holds the write Offsets as well.
    ''' </summary>
    Private ReadOnly Property FsuipcReadSessions As Dictionary(Of Guid, Object)
        Get
            Return Me.m_Fsuipc
        End Get
    End Property

    Private ReadOnly Property FsuipcOffsets As Dictionary(Of Integer, Guid)
        Get
            Return Me.m_Offsets
        End Get
    End Property

    Private ReadOnly Property FsuipcWriteOffsets As Dictionary(Of Integer, Guid)
        Get
            Return Me.m_WriteOffsets
        End Get
    End Property

    ''' <summary>
    ''' Brackets are needed because SyncLock is a Visual Basic keyword. It returns the one lock
    ''' shared by all instances.
    ''' </summary>
    Private Shared ReadOnly Property [SyncLock] As ReaderWriterLockSlim
        Get
            Return FsuipcConnector.m_FsuipcRwLock
        End Get
    End Property

#End Region

#Region " Read / write property functions "

#Region " Synchronised object accessors "

    ''' <summary>
    ''' Bridge mode forwards the call to each client and returns. Direct mode sends pending Offsets
    ''' through FSUIPCConnection.Process, retrying on send-message errors until the OpenTimeOut
    ''' deadline. Between tries it closes and reopens the connection and re-enables the sessions
    ''' that had pending values. After success, every stored session is re-enabled. Any failure left
    ''' over closes the connection, releases the write lock held by this thread and is thrown as a
    ''' CommunicationException.
    ''' </summary>
    Public Sub Process()
        Dim lFsuipcReadSessionsToReconnect As New List(Of Guid)
        ' Computed once at entry and shared by the retry loop here and the reconnect loop. With
        ' OpenTimeOut 20, both stop about 20 seconds after Process was entered.
        Dim lLockoutTime As DateTime = DateTime.Now.AddSeconds(Me.OpenTimeOut)
        Dim lNotifyWarning As Boolean = True

        Try
            ' In bridge mode the secondaries are processed in turn after the primary, and each
            ' client keeps its own session state.
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_Process()

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_Process()
                Next

                Return
            End If

            ' Collects only the sessions whose late-bound ValueUpdated is True. This list is what
            ' gets re-enabled after a reconnect.
            For Each lSession As KeyValuePair(Of Guid, Object) In Me.m_Fsuipc
                If CType(lSession.Value, Object).ValueUpdated Then
                    lFsuipcReadSessionsToReconnect.Add(lSession.Key)
                End If
            Next
            ' When no session reports ValueUpdated, FSUIPCConnection.Process is never called, and
            ' no values are sent or received on this call.
            If lFsuipcReadSessionsToReconnect.Count = 0 Then Return

            Do
                Try
                    ' Exit Do runs only when Process returns normally; every exception goes to the
                    ' Catch below.
                    FSUIPCConnection.Process()
                    Exit Do
                Catch ex As Exception
                    ' A bare Throw inside this Catch rethrows the original exception to the outer
                    ' Catch. This happens once the deadline has passed, or when
                    ' HandleFsuipcException reports the error as not recoverable (any code other
                    ' than send-message, and any non-FSUIPC exception).
                    If DateTime.Now > lLockoutTime OrElse Not Me.HandleFsuipcException(ex, lNotifyWarning) Then Throw
                    ' Only the first failure of this call logs a warning; later retries stay
                    ' quiet.
                    lNotifyWarning = False
                    Thread.Sleep(1000)
                    ' Closing first makes the Open inside the reconnect start a fresh connection
                    ' instead of hitting an open one.
                    FSUIPCConnection.Close()
                    ' If reconnecting gives up, the Process error is rethrown to the outer Catch.
                    If Not Me.ReconnectAndRestoreFsuipcSessions(lLockoutTime, lFsuipcReadSessionsToReconnect) Then Throw
                End Try
            Loop

            ' Every stored session is re-enabled, reads and writes alike, not only those collected
            ' above.
            For Each lSession As KeyValuePair(Of Guid, Object) In Me.m_Fsuipc
                CType(lSession.Value, Object).Reconnect()
            Next

        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region " New property accessors "

    ''' <summary>
    ''' In bridge mode it returns the Guid that the primary client allocates; secondaries are not
    ''' asked, so the matching Get call is also answered by the primary alone. In direct mode the
    ''' first call at an address creates and stores a one-byte Offset. Later calls return the same
    ''' Guid and re-enable the Offset. The value becomes available through GetByte after a Process.
    ''' </summary>
    Public Function ReadByte(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadByte(pOffset)
            Else
                Dim lOffset As Offset(Of Byte)
                ' Keyed by address only; see m_Offsets for what happens when another Read method
                ' used this address first.
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Byte))
                    ' Re-enabling the existing Offset ensures the next Process reads it again.
                    lOffset.Reconnect()
                Else
                    ' A new Guid is stored in both maps, so every later read of this address
                    ' reuses this object.
                    lOffset = New Offset(Of Byte)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like ReadByte for a byte array. pLength is used only when the Offset is first created.
    ''' A later call at the same address with another length gets the original object and its
    ''' original length.
    ''' </summary>
    Public Function ReadBytes(pOffset As Integer, pLength As Short) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadBytes(pOffset, pLength)
            Else
                Dim lOffset As Offset(Of Byte())
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Byte()))
                    lOffset.Reconnect()
                Else
                    ' The False argument keeps the Offset readable rather than write-only.
                    lOffset = New Offset(Of Byte())(pOffset, pLength, False)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same registration and reuse as ReadByte, with a two-byte signed Offset.
    ''' </summary>
    Public Function ReadShort(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadShort(pOffset)
            Else
                Dim lOffset As Offset(Of Short)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Short))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of Short)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with an unsigned two-byte Offset. Reading the same address through
    ''' ReadShort first makes this call fail the cast.
    ''' </summary>
    Public Function ReadUShort(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadUShort(pOffset)
            Else
                Dim lOffset As Offset(Of UShort)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of UShort))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of UShort)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with a four-byte signed Offset.
    ''' </summary>
    Public Function ReadInteger(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadInteger(pOffset)
            Else
                Dim lOffset As Offset(Of Integer)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Integer))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of Integer)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with a four-byte unsigned Offset.
    ''' </summary>
    Public Function ReadUInteger(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadUInteger(pOffset)
            Else
                Dim lOffset As Offset(Of UInteger)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of UInteger))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of UInteger)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with a single-precision Offset.
    ''' </summary>
    Public Function ReadSingle(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadSingle(pOffset)
            Else
                Dim lOffset As Offset(Of Single)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Single))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of Single)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with an eight-byte signed Offset.
    ''' </summary>
    Public Function ReadLong(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadLong(pOffset)
            Else
                Dim lOffset As Offset(Of Long)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Long))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of Long)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with an eight-byte unsigned Offset.
    ''' </summary>
    Public Function ReadULong(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadULong(pOffset)
            Else
                Dim lOffset As Offset(Of ULong)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of ULong))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of ULong)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReadByte with a double-precision Offset.
    ''' </summary>
    Public Function ReadDouble(pOffset As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadDouble(pOffset)
            Else
                Dim lOffset As Offset(Of Double)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Double))
                    lOffset.Reconnect()
                Else
                    lOffset = New Offset(Of Double)(pOffset)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Like ReadBytes, the length is fixed by the first call at this address, and later calls with
    ''' other lengths reuse that Offset.
    ''' </summary>
    Public Function ReadString(pOffset As Integer, pLength As Short) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                lGuid = Me.PrimaryNetworkBridgeClient.Fsuipc_ReadString(pOffset, pLength)
            Else
                Dim lOffset As Offset(Of String)
                If Me.m_Offsets.ContainsKey(pOffset) Then
                    lGuid = Me.m_Offsets(pOffset)
                    lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of String))
                    lOffset.Reconnect()
                Else
                    ' The False argument keeps the string Offset readable.
                    lOffset = New Offset(Of String)(pOffset, pLength, False)
                    lGuid = Guid.NewGuid
                    Me.m_Fsuipc.Add(lGuid, lOffset)
                    Me.m_Offsets.Add(pOffset, lGuid)
                End If
            End If
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' In direct mode it converts the late-bound Value of the stored Offset with CByte. An unknown
    ''' Guid throws KeyNotFoundException. A Guid from a wider read holding, say, 300 throws
    ''' OverflowException. Either one closes the connection through HandleException and comes back
    ''' as a CommunicationException.
    ''' </summary>
    Public Function GetByte(pId As Guid) As Byte
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetByte(pId)
            Else
                ' The value is whatever the last Process left in the Offset. For a write Guid it
                ' is the value last assigned.
                Return CByte(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the array held by the Offset. For a Guid from ReadBytes, its length is the length
    ''' given at registration.
    ''' </summary>
    Public Function GetBytes(pId As Guid) As Byte()
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetBytes(pId)
            Else
                Return CType(Me.m_Fsuipc(pId).Value, Byte())
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte. CShort throws OverflowException for stored values outside -32768 to
    ''' 32767.
    ''' </summary>
    Public Function GetShort(pId As Guid) As Short
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetShort(pId)
            Else
                Return CShort(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CUShort; negative values overflow.
    ''' </summary>
    Public Function GetUShort(pId As Guid) As UShort
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetUShort(pId)
            Else
                Return CUShort(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CInt.
    ''' </summary>
    Public Function GetInteger(pId As Guid) As Integer
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetInteger(pId)
            Else
                Return CInt(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CUInt.
    ''' </summary>
    Public Function GetUInteger(pId As Guid) As UInteger
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetUInteger(pId)
            Else
                Return CUInt(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CLng.
    ''' </summary>
    Public Function GetLong(pId As Guid) As Long
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetLong(pId)
            Else
                Return CLng(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CULng.
    ''' </summary>
    Public Function GetULong(pId As Guid) As ULong
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetULong(pId)
            Else
                Return CULng(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CSng.
    ''' </summary>
    Public Function GetSingle(pId As Guid) As Single
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetSingle(pId)
            Else
                Return CSng(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CDbl.
    ''' </summary>
    Public Function GetDouble(pId As Guid) As Double
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetDouble(pId)
            Else
                Return CDbl(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByte, converted with CStr.
    ''' </summary>
    Public Function GetString(pId As Guid) As String
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Return Me.PrimaryNetworkBridgeClient.Fsuipc_GetString(pId)
            Else
                Return CStr(Me.m_Fsuipc(pId).Value)
            End If
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' In bridge mode the value goes to the primary, then to each secondary, and the method returns
    ''' Guid.Empty, leaving nothing to read back. In direct mode it reuses or creates a write-only
    ''' Offset for the address and assigns the value. The simulator receives it only on the next
    ''' Process, and writing the same address again before then replaces the pending value.
    ''' </summary>
    Public Function WriteByte(pOffset As Integer, pValue As Byte) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            ' A failure on any client stops the loop, so the clients after it miss this write.
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteByte(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteByte(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Byte)
            ' Looks up the write map, never the read map, so an earlier read of this address does
            ' not affect this write.
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Byte))
                lOffset.Reconnect()
            Else
                ' True makes the Offset write-only, so Process sends it without reading it back.
                lOffset = New Offset(Of Byte)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            ' Assigning Value marks the Offset as changed, which Process uses to decide whether to
            ' call the library at all.
            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as WriteByte for a byte array. The Offset size is taken from the first array written at
    ''' this address and is kept for later writes there.
    ''' </summary>
    Public Function WriteBytes(pOffset As Integer, pValue As Byte()) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteBytes(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteBytes(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Byte())
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Byte()))
                lOffset.Reconnect()
            Else
                ' A Nothing pValue throws NullReferenceException here, which surfaces as a
                ' CommunicationException.
                lOffset = New Offset(Of Byte())(pOffset, pValue.Length, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with a two-byte signed Offset.
    ''' </summary>
    Public Function WriteShort(pOffset As Integer, pValue As Short) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteShort(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteShort(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Short)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Short))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of Short)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with an unsigned two-byte Offset.
    ''' </summary>
    Public Function WriteUShort(pOffset As Integer, pValue As UShort) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteUShort(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteUShort(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of UShort)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of UShort))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of UShort)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with a four-byte signed Offset.
    ''' </summary>
    Public Function WriteInteger(pOffset As Integer, pValue As Integer) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteInteger(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteInteger(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Integer)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Integer))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of Integer)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with a four-byte unsigned Offset.
    ''' </summary>
    Public Function WriteUInteger(pOffset As Integer, pValue As UInteger) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteUInteger(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteUInteger(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of UInteger)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of UInteger))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of UInteger)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with an eight-byte signed Offset.
    ''' </summary>
    Public Function WriteLong(pOffset As Integer, pValue As Long) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteLong(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteLong(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Long)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Long))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of Long)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with an eight-byte unsigned Offset.
    ''' </summary>
    Public Function WriteULong(pOffset As Integer, pValue As ULong) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteULong(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteULong(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of ULong)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of ULong))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of ULong)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with a single-precision Offset.
    ''' </summary>
    Public Function WriteSingle(pOffset As Integer, pValue As Single) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteSingle(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteSingle(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Single)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Single))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of Single)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte with a double-precision Offset.
    ''' </summary>
    Public Function WriteDouble(pOffset As Integer, pValue As Double) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteDouble(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteDouble(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of Double)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of Double))
                lOffset.Reconnect()
            Else
                lOffset = New Offset(Of Double)(pOffset, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as WriteByte for text. The Offset size is fixed by the first string written at
    ''' this address.
    ''' </summary>
    Public Function WriteString(pOffset As Integer, pValue As String) As Guid
        Try
            Dim lGuid As Guid = Guid.Empty
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                Me.PrimaryNetworkBridgeClient.Fsuipc_WriteString(pOffset, pValue)

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    SNBCi.Fsuipc_WriteString(pOffset, pValue)
                Next

                Return Guid.Empty
            End If

            Dim lOffset As Offset(Of String)
            If Me.m_WriteOffsets.ContainsKey(pOffset) Then
                lGuid = Me.m_WriteOffsets(pOffset)
                lOffset = CType(Me.m_Fsuipc(lGuid), Offset(Of String))
                lOffset.Reconnect()
            Else
                ' One byte more than the character count leaves room for a terminating zero, so
                ' "ABC" gets a 4-byte Offset.
                lOffset = New Offset(Of String)(pOffset, pValue.Length + 1, True)
                lGuid = Guid.NewGuid
                Me.m_Fsuipc.Add(lGuid, lOffset)
                Me.m_WriteOffsets.Add(pOffset, lGuid)
            End If

            lOffset.Value = pValue
            Return lGuid
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

#End Region

#End Region

#Region " Firing addresses / synchronisation interface "

    ''' <summary>
    ''' ReaderWriterLockSlim built with its default constructor does not allow recursion, so calling
    ''' Lock twice on one thread throws LockRecursionException. HandleException then closes the
    ''' connection and releases the lock.
    ''' </summary>
    Public Sub [Lock]()
        Try
            [SyncLock].EnterWriteLock()
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Must run on the thread that called Lock. Otherwise ExitWriteLock throws
    ''' SynchronizationLockException, which is wrapped as a CommunicationException.
    ''' </summary>
    Public Sub Unlock()
        Try
            [SyncLock].ExitWriteLock()
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Sub

#End Region

#Region " Simulator settings interface "

    ''' <summary>
    ''' Bridge mode forwards the description to the primary, then to each secondary, and stops at
    ''' the first client returning False, so later clients are not updated. Direct mode runs
    ''' SetWeatherInternal under the shared write lock and returns whether the simulator's stamp
    ''' changed.
    ''' </summary>
    Public Function SetWeather(pSituation As String, pVisibilityControl As Boolean, pTransferHighAltitudeWindsAndTemperatures As Boolean, pTransferHighAltitudeTurbulence As Boolean, pRealismValue As Integer) As Boolean
        Try
            If Not Me.PrimaryNetworkBridgeClient Is Nothing Then
                ' The primary has to accept the weather before any secondary receives it.
                If Not Me.PrimaryNetworkBridgeClient.Fsuipc_SetWeather(pSituation, pVisibilityControl, pTransferHighAltitudeWindsAndTemperatures, pTransferHighAltitudeTurbulence, pRealismValue) Then Return False

                For Each SNBCi As NetworkBridgeClient In Me.SecondaryNetworkBridgeClients
                    If Not SNBCi.Fsuipc_SetWeather(pSituation, pVisibilityControl, pTransferHighAltitudeWindsAndTemperatures, pTransferHighAltitudeTurbulence, pRealismValue) Then Return False
                Next

                Return True
            End If

            ' Holding the write lock keeps another instance from starting its own weather write
            ' sequence at the same time.
            Me.Lock()
            Dim lWeatherChanged As Boolean = Me.SetWeatherInternal(pSituation, pVisibilityControl, pTransferHighAltitudeWindsAndTemperatures, pTransferHighAltitudeTurbulence, pRealismValue)
            ' Skipped if SetWeatherInternal throws; the Catch then reaches HandleException, which
            ' releases the write lock held by this thread.
            Me.Unlock()
            Return lWeatherChanged
        Catch ex As Exception
            Me.HandleException(ex)
            Throw New CommunicationException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Splits pSituation into a general field list, cloud layers and wind layers. It writes them as
    ''' a long run of typed writes to fixed addresses, then commits with two Process calls and a
    ''' control write. Finally it polls a four-byte stamp for up to ten 100 ms steps. The result is
    ''' True when the stamp changes within that time and False otherwise.
    ''' </summary>
    Private Function SetWeatherInternal(pSituation As String, pVisibilityControl As Boolean, pTransferHighAltitudeWindsAndTemperatures As Boolean, pTransferHighAltitudeTurbulence As Boolean, pRealismValue As Integer) As Boolean
        Dim lWeatherChanged As Boolean
        Dim lOffset As Integer = 0

        Dim lCurrentCloudRandomBaseType As Byte = 0
        Dim lRand As New Random
        Dim lTimePassed As Integer = 0
        Dim lWeatherStamp As UInteger = 0

        Dim laSituation() As String
        Dim laCloudCondition() As String
        Dim laAltitude() As String
        Dim laWeatherSituation() As String

        Dim lMMI As Integer = 0
        Dim lWI As Guid = Guid.Empty
        Dim lHasVC As Boolean = False

#Region " Initialization "

        'Tableaux de données
        Dim lCloudLayers As New List(Of String())
        Dim lWindLayers As New List(Of String())

        'Altitudes
        Dim liCloudBaseAltitude As Integer = Integer.MinValue
        Dim liMinimumAltitude As Integer = Integer.MinValue

#End Region

#Region " Dynamic array population "

        ' Expects at least three parts split by "|". Part 0 holds ";"-separated general fields,
        ' and parts 1 and 2 hold "~"-separated layers whose fields are again ";"-separated. For
        ' example, "g0;g1;...|c1~c2|w1" gives two cloud layers and one wind layer. Fewer than
        ' three parts throws IndexOutOfRangeException.
        laSituation = pSituation.Split(CChar("|"))
        laCloudCondition = laSituation(0).Split(CChar(";"))
        ' An empty part 1 leaves lCloudLayers empty, so the count written later is 0 and no cloud
        ' blocks are written.
        If laSituation(1).Length > 0 Then
            laAltitude = laSituation(1).Split(CChar("~"))
            For Each lsAltitude As String In laAltitude
                lCloudLayers.Add(lsAltitude.Split(CChar(";")))
            Next
        End If
        ' Part 2 needs at least one wind layer, because lWindLayers.First() is called further down
        ' and throws InvalidOperationException on an empty list.
        If laSituation(2).Length > 0 Then
            laWeatherSituation = laSituation(2).Split(CChar("~"))
            For Each lsWeatherCondition As String In laWeatherSituation
                lWindLayers.Add(lsWeatherCondition.Split(CChar(";")))
            Next
        End If

#End Region

        ' These replace the Integer.MinValue placeholders. A field that is not an integer throws
        ' FormatException.
        liCloudBaseAltitude = Convert.ToInt32(laCloudCondition(1))
        liMinimumAltitude = Convert.ToInt32(laCloudCondition(2))

        ' Per WriteString, the string Offset at this address is sized by the first call, so later,
        ' longer strings reuse that size.
        WriteString(&HC808, laCloudCondition(0))

        ' Field 11 is scaled by 16, so 5 becomes 80. Results above 65535 throw OverflowException
        ' in CUShort.
        WriteUShort(&HC828, CUShort(Convert.ToInt32(laCloudCondition(11)) * 16))
        WriteShort(&HC82A, 0)
        ' The choice depends only on pVisibilityControl, not on any field of pSituation.
        If pVisibilityControl Then WriteUShort(&HC82C, 25000US) Else WriteUShort(&HC82C, 3300US)

        ' Field 1, the cloud base, minus 100; for example, 1500 becomes 1400.
        WriteShort(&HC82E, CShort(Convert.ToInt32(laCloudCondition(1)) - 100))

        ' For example, 16000 gives 16000 / 1000 / 1.6 * 100 = 1000. CUShort rounds a fractional
        ' result to the nearest integer, with halves going to the even value.
        WriteUShort(&HC830, CUShort(Convert.ToInt32(laCloudCondition(10)) / 1000 / 1.6 * 100))

        ' When high-altitude transfer is on, the count is every wind layer plus one, including
        ' layers the filter below skips.
        If pTransferHighAltitudeWindsAndTemperatures Then WriteInteger(&HC834, lWindLayers.Count + 1) Else WriteInteger(&HC834, 1)
        ' IIf evaluates both branches. A negative minimum altitude yields 0; otherwise the minimum
        ' is divided by GeographicalSupporter.FeetByMeters.
        WriteUShort(&HC838, CUShort(IIf(liMinimumAltitude >= 0, liMinimumAltitude / GeographicalSupporter.FeetByMeters, 0)))

        ' Fields 12 and 13 go into the two outer slots, and the middle one is cleared to 0.
        WriteShort(&HC83A, CShort(Convert.ToInt32(laCloudCondition(12))))
        WriteShort(&HC83C, 0)
        WriteShort(&HC83E, CShort(Convert.ToInt32(laCloudCondition(13))))

        ' Start of the wind blocks; each block written takes 8 bytes.
        lOffset = &HC840

        ' With the flag off, no wind blocks are written, though the count above is still set to 1.
        If pTransferHighAltitudeWindsAndTemperatures Then
            For Each laWindLayer As String() In lWindLayers
                ' Only layers more than 1000 above the minimum altitude get a block. With a
                ' minimum of 500, a layer at 1200 is skipped and one at 3000 is written. Skipped
                ' layers advance no offset, so written blocks stay contiguous.
                If Convert.ToInt32(laWindLayer(0)) > liMinimumAltitude + 1000 Then
                    WriteUShort(lOffset, Convert.ToUInt16(Convert.ToInt32(laWindLayer(0)) / GeographicalSupporter.FeetByMeters))
                    WriteShort(lOffset + 2, CShort(Convert.ToInt32(laWindLayer(1))))
                    WriteShort(lOffset + 4, 0S)
                    ' Field 1 is written to both the +2 and +6 slots of the block.
                    WriteShort(lOffset + 6, CShort(Convert.ToInt32(laWindLayer(1))))
                    lOffset += &H8
                End If
            Next
        End If

        ' Same count rule as the wind-layer count above, keyed to the turbulence flag instead.
        If pTransferHighAltitudeTurbulence Then WriteInteger(&HC8F8, lWindLayers.Count + 1) Else WriteInteger(&HC8F8, 1)
        ' Uses the first wind layer's altitude minus 50, divided by
        ' GeographicalSupporter.FeetByMeters.
        WriteUShort(&HC8FC, Convert.ToUInt16((Convert.ToInt32(lWindLayers.First()(0)) - 50) / GeographicalSupporter.FeetByMeters))
        WriteUShort(&HC8FE, CUShort(Convert.ToInt32(laCloudCondition(4))))
        ' Convert.ToBoolean accepts only "True" or "False" text here; "1" throws FormatException.
        ' When True, the value is field 6 minus field 4, for example 30 - 10 = 20. A negative
        ' difference throws OverflowException.
        If Convert.ToBoolean(laCloudCondition(5)) Then WriteUShort(&HC900, CUShort(Convert.ToInt32(laCloudCondition(6)) - Convert.ToInt32(laCloudCondition(4)))) Else WriteUShort(&HC900, 0US)
        ' Field 3 is multiplied by 182, so 90 gives 16380. Inputs above 360 exceed the UShort
        ' range and throw OverflowException.
        WriteUShort(&HC902, CUShort(Convert.ToInt32(laCloudCondition(3)) * 182))
        WriteByte(&HC904, CByte(Convert.ToInt32(laCloudCondition(14))))
        WriteByte(&HC905, 0)
        WriteUShort(&HC906, 0US)

        ' Turbulence blocks start at &HC90C and take 16 bytes each, filtered by the same altitude
        ' rule as the wind blocks.
        If pTransferHighAltitudeTurbulence Then
            lOffset = &HC90C
            ' Takes wind layer fields 0, 3, 2 and 4, using the same 182 factor as above for field
            ' 2.
            For Each laWindLayer As String() In lWindLayers
                If Convert.ToInt32(laWindLayer(0)) > liMinimumAltitude + 1000 Then
                    WriteUShort(lOffset, Convert.ToUInt16(Convert.ToInt32(laWindLayer(0)) / GeographicalSupporter.FeetByMeters))
                    WriteUShort(lOffset + 2, CUShort(Convert.ToInt32(laWindLayer(3)))) 'wind speed
                    WriteUShort(lOffset + 4, 0US)
                    WriteUShort(lOffset + 6, CUShort(Convert.ToInt32(laWindLayer(2)) * 182)) 'wind direction
                    WriteByte(lOffset + 8, CByte(Convert.ToInt32(laWindLayer(4))))
                    WriteByte(lOffset + 9, 0)
                    WriteUShort(&HC906, 0US)
                    lOffset += &H10
                End If
            Next
        End If

        ' This cloud-layer count is written before the blocks and includes every parsed cloud
        ' layer.
        WriteInteger(&HCA7C, lCloudLayers.Count)

        ' 51840 equals &HCA80, four bytes after the count at &HCA7C. Each cloud layer takes a
        ' 16-byte block from there.
        lOffset = 51840

        For Each laCloudLayer As String() In lCloudLayers

            ' Block +0 is the base altitude plus layer field 2, for example 1000 + 500 = 1500.
            WriteUShort(lOffset, CUShort(liCloudBaseAltitude + Convert.ToInt32(laCloudLayer(2))))
            ' Only layer field 1 is divided by GeographicalSupporter.FeetByMeters before the base
            ' altitude is added. Negative results are clamped to 0 on the next line so CUShort
            ' cannot overflow.
            lMMI = Convert.ToInt32(liCloudBaseAltitude + Convert.ToInt32(laCloudLayer(1)) / GeographicalSupporter.FeetByMeters)
            If lMMI < 0 Then lMMI = 0
            WriteUShort(lOffset + 2, CUShort(lMMI))
            WriteUShort(lOffset + 4, 0US)

            ' -32768 in field 4 means "not given", so field 3 doubled is used instead; for
            ' example, 4 becomes 8.
            If Convert.ToInt32(laCloudLayer(4)) <> -32768 Then
                WriteByte(lOffset + 6, CByte(Convert.ToInt32(laCloudLayer(4))))
            Else
                WriteByte(lOffset + 6, CByte(Convert.ToInt32(laCloudLayer(3)) * 2))
            End If

            ' Types not listed keep the code from the previous layer, because
            ' lCurrentCloudRandomBaseType is not reset inside the loop. The first layer starts at
            ' 0.
            Select Case CType(CByte(Convert.ToInt32(laCloudLayer(0))), CloudType)
                Case CloudType.Cirrocumulus
                    lCurrentCloudRandomBaseType = 1
                Case CloudType.Altocumulus, CloudType.Altostratus
                    lCurrentCloudRandomBaseType = 10
                Case CloudType.Cumulus
                    ' At 100, Cumulus always gets 8, without drawing a random number.
                    If pRealismValue = 100 Then
                        lCurrentCloudRandomBaseType = 8
                    ElseIf lRand.Next(0, 101) < pRealismValue Then
                        lCurrentCloudRandomBaseType = 8
                    Else
                        lCurrentCloudRandomBaseType = 9
                    End If
                Case CloudType.Stratocumulus
                    lCurrentCloudRandomBaseType = 9
            End Select

            WriteByte(lOffset + 7, lCurrentCloudRandomBaseType)           'Cloud type
            ' Layer field 5 is written only when turbulence transfer is on; otherwise the slot is
            ' cleared.
            If pTransferHighAltitudeTurbulence Then WriteByte(lOffset + 8, CByte(Convert.ToInt32(laCloudLayer(5)))) Else WriteByte(lOffset + 8, 0)
            WriteByte(lOffset + 9, CByte(Convert.ToInt32(laCloudLayer(6))))

            ' Only the first cloud layer can receive -200 and general fields 15 and 16; after that
            ' lHasVC is True and every later layer gets zeros. If field 15 is 0, every layer gets
            ' zeros.
            If lHasVC OrElse Convert.ToInt32(laCloudCondition(15)) = 0 Then
                WriteShort(lOffset + 10, 0S)
                WriteByte(lOffset + 12, 0)
                WriteByte(lOffset + 13, 0)
            ElseIf Not lHasVC Then
                WriteShort(lOffset + 10, -200S)
                WriteByte(lOffset + 12, CByte(Convert.ToInt32(laCloudCondition(15))))
                WriteByte(lOffset + 13, CByte(Convert.ToInt32(laCloudCondition(16))))
                lHasVC = True
            End If

            lOffset += &H10
        Next

        ' The first Process sends every pending write above, since they all marked their Offsets
        ' as changed.
        Process()
        ' Registers, or re-enables, a four-byte read of the stamp. Repeat calls return the same
        ' Guid.
        lWI = ReadBytes(&HC824, 4S)
        ' This control value is sent by the following Process, and the stamp read on the same pass
        ' becomes the baseline.
        WriteUShort(&HC800, &H102US)
        Process()
        lWeatherStamp = BitConverter.ToUInt32(Me.GetBytes(lWI), 0)

        ' At most ten passes. Each one reads the stamp, and on no change it sleeps 100 ms and adds
        ' 100 to lTimePassed; 1000 is reached after the tenth sleep, which returns False.
        While True
            lWI = ReadBytes(&HC824, 4S)
            Process()

            If BitConverter.ToUInt32(Me.GetBytes(lWI), 0) <> lWeatherStamp Then
                lWeatherChanged = True
                Exit While
            Else
                Thread.Sleep(100)
                lTimePassed += 100
            End If

            ' The equality test works because lTimePassed grows only in steps of 100 from 0.
            If lTimePassed = 1000 Then
                lWeatherChanged = False
                Exit While
            End If

            ' Lets a Windows Forms message loop on this thread handle pending messages while it
            ' waits.
            Application.DoEvents()
        End While

        Return lWeatherChanged
    End Function

#End Region

#Region " Exception handling "

    ''' <summary>
    ''' Unless suppressed, it calls Close, which in turn passes True back, so the two never recurse.
    ''' It then releases the shared write lock if this thread holds it, so a failure between Lock
    ''' and Unlock does not block other instances. Any error in this cleanup is swallowed, leaving
    ''' the caller's own exception as the one reported.
    ''' </summary>
    Private Sub HandleException(pException As Exception, Optional pSuppressSynchronisationExceptionHandling As Boolean = False)
        Try
            ' Close is skipped when called from Close itself.
            If Not pSuppressSynchronisationExceptionHandling Then Me.Close()

            'Make the synchronisation process available
            If [SyncLock].IsWriteLockHeld Then [SyncLock].ExitWriteLock()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for an FSUIPCException with the send-message code. Every other FSUIPC code
    ''' and every non-FSUIPC exception gives False, which makes Process rethrow at once.
    ''' </summary>
    Private Function HandleFsuipcException(pException As Exception, pNotifyWarning As Boolean) As Boolean
        Dim lException As FSUIPCException
        Dim lRecoverable As Boolean = False

        lException = TryCast(pException, FSUIPCException)

        ' TryCast gives Nothing for exceptions of other types, so they stay unrecoverable.
        If lException IsNot Nothing Then
            Select Case lException.FSUIPCErrorCode
                Case FSUIPCError.FSUIPC_ERR_SENDMSG
                    If pNotifyWarning Then CommonConfiguration.LogWarning("Microsoft Flight Simulator stopped responding to system requests as attempts to reconnect to it failed", pException, "")
                    lRecoverable = True
            End Select
        End If

        Return lRecoverable
    End Function

#End Region

End Class

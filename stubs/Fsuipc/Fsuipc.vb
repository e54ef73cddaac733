' Stand-in for the offset-IPC client library (namespace FSUIPC) that FsuipcConnector imports;
' no registry serves it. It holds only the members the connector calls and plays the simulator in
' process: a 64 KiB offset memory (FsuipcSimulator) in which Process keeps the writes and fills the
' reads, a plain aircraft state at the offsets the engines read, and the weather stamp at &HC824,
' which the simulator advances after &H102 is written to &HC800.
Imports System.Runtime.InteropServices

Public Enum FlightSim
    Any
End Enum

Public Enum FSUIPCError
    FSUIPC_ERR_OK
    FSUIPC_ERR_OPEN
    FSUIPC_ERR_NOFS
    FSUIPC_ERR_NOTOPEN
    FSUIPC_ERR_SENDMSG
End Enum

Public Class FSUIPCException
    Inherits Exception

    Public ReadOnly Property FSUIPCErrorCode As FSUIPCError

    Public Sub New(pErrorCode As FSUIPCError)
        MyBase.New(pErrorCode.ToString())
        Me.FSUIPCErrorCode = pErrorCode
    End Sub
End Class

''' <summary>
''' The simulator side: its offset memory and the switches a test turns.
''' </summary>
Public NotInheritable Class FsuipcSimulator

    Public Shared ReadOnly Memory(&HFFFF) As Byte

    ''' <summary>False plays a machine with no simulator: Open fails.</summary>
    Public Shared Property Running As Boolean = True

    ''' <summary>The next n Process calls go unanswered, as when the simulator stops responding.</summary>
    Public Shared Property UnansweredProcessCalls As Integer = 0

    Shared Sub New()
        Reset()
    End Sub

    ''' <summary>Clears the memory and puts a plain aircraft on the ground, ready, at normal sim rate.</summary>
    Public Shared Sub Reset()
        Array.Clear(Memory, 0, Memory.Length)
        Running = True
        UnansweredProcessCalls = 0
        SetAircraft(47.5, 8.5, 400, 0, True)
        Poke(&HC1A, 256S)
        Poke(&H3365, CByte(0))
    End Sub

    ''' <summary>Latitude and longitude in degrees, altitude in metres (also the ground altitude when on the ground), ground speed in m/s.</summary>
    Public Shared Sub SetAircraft(pLatitude As Double, pLongitude As Double, pAltitude As Double, pGroundSpeed As Double, pOnGround As Boolean)
        Poke(&H6010, pLatitude)
        Poke(&H6018, pLongitude)
        Poke(&H6020, pAltitude)
        Poke(&H6030, pGroundSpeed)
        Poke(&H366, If(pOnGround, 1S, 0S))
        If pOnGround Then Poke(&H20, CInt(pAltitude * 256))
    End Sub

    Friend Shared Sub Poke(pAddress As Integer, pValue As Object)
        Dim lBytes As Byte() = If(TypeOf pValue Is Byte, {CByte(pValue)}, BitConverter.GetBytes(pValue))
        Array.Copy(lBytes, 0, Memory, pAddress, lBytes.Length)
    End Sub

End Class

''' <summary>
''' The connection: Process exchanges every offset that waits for it, writes first, then reads.
''' </summary>
Public NotInheritable Class FSUIPCConnection

    Private Shared mIsOpen As Boolean = False
    Friend Shared ReadOnly Offsets As New List(Of IOffset)

    Public Shared Sub Open(pFlightSim As FlightSim)
        If mIsOpen Then Throw New FSUIPCException(FSUIPCError.FSUIPC_ERR_OPEN)
        If Not FsuipcSimulator.Running Then Throw New FSUIPCException(FSUIPCError.FSUIPC_ERR_NOFS)
        mIsOpen = True
    End Sub

    Public Shared Sub Close()
        mIsOpen = False
    End Sub

    Public Shared Sub Process()
        If Not mIsOpen Then Throw New FSUIPCException(FSUIPCError.FSUIPC_ERR_NOTOPEN)
        If FsuipcSimulator.UnansweredProcessCalls > 0 Then
            FsuipcSimulator.UnansweredProcessCalls -= 1
            Throw New FSUIPCException(FSUIPCError.FSUIPC_ERR_SENDMSG)
        End If

        Dim lWaiting As List(Of IOffset) = Offsets.FindAll(Function(o) o.ValueUpdated)
        For Each lOffset As IOffset In lWaiting.FindAll(Function(o) o.IsWriteOnly)
            lOffset.Exchange(FsuipcSimulator.Memory)
        Next
        For Each lOffset As IOffset In lWaiting.FindAll(Function(o) Not o.IsWriteOnly)
            lOffset.Exchange(FsuipcSimulator.Memory)
        Next

        ' The simulator applies a written weather block (command &H102 at &HC800) after this
        ' exchange and stamps it.
        If BitConverter.ToUInt16(FsuipcSimulator.Memory, &HC800) = &H102US AndAlso lWaiting.Exists(Function(o) o.IsWriteOnly AndAlso o.Covers(&HC800)) Then
            FsuipcSimulator.Poke(&HC824, BitConverter.ToUInt32(FsuipcSimulator.Memory, &HC824) + 1UI)
        End If
    End Sub

End Class

Friend Interface IOffset
    ReadOnly Property ValueUpdated As Boolean
    ReadOnly Property IsWriteOnly As Boolean
    Function Covers(pAddress As Integer) As Boolean
    Sub Exchange(pMemory As Byte())
End Interface

''' <summary>
''' One value at an address. It waits for the next Process once created, reconnected or given a
''' value (ValueUpdated), and is exchanged once. Byte() and String take their length from the
''' constructor; strings are zero-terminated ASCII.
''' </summary>
Public Class Offset(Of T)
    Implements IOffset

    Private ReadOnly mAddress As Integer
    Private ReadOnly mLength As Integer
    Private ReadOnly mWriteOnly As Boolean
    Private mValue As T
    Private mWaiting As Boolean = True

    Public Sub New(pAddress As Integer)
        Me.New(pAddress, 0, False)
    End Sub

    Public Sub New(pAddress As Integer, pWriteOnly As Boolean)
        Me.New(pAddress, 0, pWriteOnly)
    End Sub

    Public Sub New(pAddress As Integer, pLength As Integer, pWriteOnly As Boolean)
        mAddress = pAddress
        mLength = If(GetType(T) Is GetType(String) OrElse GetType(T) Is GetType(Byte()), pLength, Marshal.SizeOf(GetType(T)))
        mWriteOnly = pWriteOnly
        FSUIPCConnection.Offsets.Add(Me)
    End Sub

    Public Property Value As T
        Get
            Return mValue
        End Get
        Set(value As T)
            mValue = value
            mWaiting = True
        End Set
    End Property

    Public ReadOnly Property ValueUpdated As Boolean Implements IOffset.ValueUpdated
        Get
            Return mWaiting
        End Get
    End Property

    Private ReadOnly Property IsWriteOnly As Boolean Implements IOffset.IsWriteOnly
        Get
            Return mWriteOnly
        End Get
    End Property

    Public Sub Reconnect()
        mWaiting = True
    End Sub

    Private Function Covers(pAddress As Integer) As Boolean Implements IOffset.Covers
        Return pAddress >= mAddress AndAlso pAddress < mAddress + mLength
    End Function

    Private Sub Exchange(pMemory As Byte()) Implements IOffset.Exchange
        Dim lBytes(mLength - 1) As Byte
        If mWriteOnly Then
            Dim lValue As Object = mValue
            If TypeOf lValue Is String Then
                Text.Encoding.ASCII.GetBytes(CStr(lValue), 0, Math.Min(CStr(lValue).Length, mLength - 1), lBytes, 0)
            ElseIf TypeOf lValue Is Byte() Then
                Array.Copy(CType(lValue, Byte()), lBytes, Math.Min(CType(lValue, Byte()).Length, mLength))
            Else
                Dim lHandle As GCHandle = GCHandle.Alloc(lBytes, GCHandleType.Pinned)
                Marshal.StructureToPtr(lValue, lHandle.AddrOfPinnedObject, False)
                lHandle.Free()
            End If
            Array.Copy(lBytes, 0, pMemory, mAddress, mLength)
        Else
            Array.Copy(pMemory, mAddress, lBytes, 0, mLength)
            If GetType(T) Is GetType(String) Then
                mValue = CType(CObj(Text.Encoding.ASCII.GetString(lBytes).Split(ChrW(0))(0)), T)
            ElseIf GetType(T) Is GetType(Byte()) Then
                mValue = CType(CObj(lBytes), T)
            Else
                Dim lHandle As GCHandle = GCHandle.Alloc(lBytes, GCHandleType.Pinned)
                mValue = CType(Marshal.PtrToStructure(lHandle.AddrOfPinnedObject, GetType(T)), T)
                lHandle.Free()
            End If
        End If
        mWaiting = False
    End Sub

End Class

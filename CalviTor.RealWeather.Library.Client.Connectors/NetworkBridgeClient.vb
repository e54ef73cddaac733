' Talks to a remote bridge process over TCP with a line-based request and reply protocol, and
' exposes each remote command as a typed method. GetClient hands out one shared instance per host
' and port. Connect must run before any command: it asks the given port for a working port, then
' opens the connection whose reader and writer all later calls use. Every command goes through
' Send and SendTelegram, where a per-instance write lock keeps each request together with its
' reply. Replies are converted to the return type, and failures reach callers wrapped in
' NetworkBridgeClientException.
Imports System.IO
Imports System.Net.Sockets
Imports System.Drawing
Imports CalviTor.RealWeather.Library.Common.Environment
Imports System.Reflection
Imports System.Threading

Public Class NetworkBridgeClient

#Region "Cache manager"
    ''' <summary>
    ''' Shared across the process and keyed by host and port, so callers asking for the same
    ''' endpoint share one instance, and with it one connection and one lock. Entries are added by
    ''' GetClient and removed only by ClearCache.
    ''' </summary>
    Private Shared ReadOnly Property Cache As New Dictionary(Of String, NetworkBridgeClient)
#End Region

#Region "Members"
    ''' <summary>
    ''' Taken only in write mode, around one write and its matching read in SendTelegram, so threads
    ''' sharing an instance cannot take each other's replies. Clients for different endpoints have
    ''' separate locks and do not wait on each other.
    ''' </summary>
    Private ReadOnly Property Lock As New ReaderWriterLockSlim
    ''' <summary>
    ''' Host and Port address the endpoint that Connect asks for the working port; the data
    ''' connection goes to the port it returns.
    ''' </summary>
    Private Property Host As String = ""
    Private Property Port As Integer = 0
    ''' <summary>
    ''' In seconds: Connect multiplies it by 1000 for ReceiveTimeout, so 5 gives 5000 ms, while 0
    ''' leaves the socket without a receive timeout.
    ''' </summary>
    Private Property TimeOut As Integer = 0
    ''' <summary>
    ''' Nothing until the first Connect. It is closed by Disconnect and after an IOException in
    ''' SendTelegram, and a closed client reports Connected as False, which makes the next Connect
    ''' build a new one.
    ''' </summary>
    Private Property TcpClient As TcpClient = Nothing
    ''' <summary>
    ''' Reader and Writer are rebuilt by each Connect that opens a new connection; a command sent
    ''' before the first Connect finds them Nothing.
    ''' </summary>
    Private Property Reader As StreamReader = Nothing
    Private Property Writer As StreamWriter = Nothing
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Private so instances only come from GetClient and end up in the cache; nothing is connected
    ''' here.
    ''' </summary>
    Private Sub New(pHost As String, pPort As Integer, pTimeOut As Integer)
        Host = pHost
        Port = pPort
        TimeOut = pTimeOut
    End Sub
#End Region

#Region "Exclusive access methods"
    Private Sub EnterWrite()
        Lock.EnterWriteLock()
    End Sub

    Private Sub ExitWrite()
        Lock.ExitWriteLock()
    End Sub
#End Region

#Region "Telegram methods"
    ''' <summary>
    ''' Builds one telegram: the name, then '¶', then the parameters joined by '§', so
    ''' ("Fsuipc_ReadBytes", "2048", "8") gives "Fsuipc_ReadBytes¶2048§8" and no parameters give the
    ''' bare name. The test is on the joined text, so a single empty parameter also gives the bare
    ''' name, while ("", "x") gives "name¶§x". Parameters are not escaped, so a '§' inside one
    ''' reaches the wire as a separator.
    ''' </summary>
    Private Function BuildTelegram(pName As String, ParamArray pParameters() As String) As String

        Dim _result As String

        Dim _separator As String = ""
        Dim _parameters As String = ""
        For Each _parameter In pParameters
            _parameters &= _separator
            _parameters &= _parameter
            _separator = "§"
        Next

        If _parameters.Length > 0 Then
            _result = pName & "¶" & _parameters
        Else
            _result = pName
        End If

        Return _result

    End Function

    ''' <summary>
    ''' The write and the read run under one write lock, so each reply is matched to its own
    ''' request. WriteLine and ReadLine frame every telegram as one line, so a line break inside a
    ''' parameter would split it.
    ''' </summary>
    Private Function SendTelegram(pTelegram As String) As String

        Dim _result As String = ""

        Try
            ' Enter write lock
            EnterWrite()

            ' Write telegram
            Writer.WriteLine(pTelegram)

            ' Read telegram
            _result = Reader.ReadLine()

            ' Is it a error?
            If _result.StartsWith("ExceptionMessage|") Then
                ' Takes the field between the first and second '§': "ExceptionMessage|x§Not open"
                ' raises with the message "Not open". The calling command method then wraps this
                ' exception once more.
                Throw New NetworkBridgeClientException(New Exception(_result.Split(CChar("§"))(1)))
            End If

        Catch _exception As IOException
            ' A read that timed out leaves its reply on the way, so the connection is closed
            ' rather than letting that reply answer the next telegram.
            Me.TcpClient.Close()
            ' Rethrown unchanged after closing. Other exceptions, including the one raised for an
            ' error reply, leave the connection open.
            Throw
        Finally
            ' Leave write lock
            ExitWrite()
        End Try

        Return _result

    End Function

    ''' <summary>
    ''' pParameters is passed on as an array, so BuildTelegram receives its elements as separate
    ''' parameters.
    ''' </summary>
    Private Function Send(pName As String, ParamArray pParameters() As String) As String
        Return SendTelegram(BuildTelegram(pName, pParameters))
    End Function

    ''' <summary>
    ''' Acknowledged commands must answer exactly "Result_Ok", with the same case and no extra text.
    ''' A reply of "Busy" to Fsuipc_Open raises "Result of command 'Fsuipc_Open' was 'Busy'", and
    ''' the caller then wraps it in NetworkBridgeClientException.
    ''' </summary>
    Private Sub ValidateResult(pResult As String, pName As String)
        If pResult <> "Result_Ok" Then
            Throw New NetworkBridgeClientAcknowledgeException(New Exception("Result of command '" & pName & "' was '" & pResult & "'"))
        End If
    End Sub

#End Region

#Region "Connection methods"

    ''' <summary>
    ''' Does nothing while the current connection reports Connected, so it is cheap to call again.
    ''' Otherwise it first makes a short connection to Host:Port to learn the data port, then
    ''' connects to that port with retries, and finally points Reader and Writer at the new stream.
    ''' </summary>
    Public Sub Connect()
        Dim _stream As Stream = Nothing
        Dim _port As Integer = 0
        Dim _networkStream As Stream = Nothing
        Dim _connectRetry As Integer = 0
        If TcpClient Is Nothing OrElse Not TcpClient.Connected Then

            CommonConfiguration.LogInformation("Connecting to " & Host & ":" & Port.ToString & "...", "NetworkBridgeClient")

            ' Determine port
            With New TcpClient() With {
                    .ReceiveTimeout = 2000
                }
                ' This discovery socket has a fixed 2000 ms receive timeout, independent of
                ' TimeOut. It sends "get_port" and expects a line holding a whole number, and any
                ' other reply makes CInt throw out of Connect. The Finally closes the socket in
                ' every case.
                Try
                    .Connect(Host, Port)
                    _stream = .GetStream()
                    With New StreamReader(_stream)
                        With New StreamWriter(_stream) With {.AutoFlush = True}
                            .WriteLine("get_port")
                        End With
                        _port = CInt(.ReadLine())
                    End With
                Finally
                    .Close()
                End Try
            End With

            ' Establish TCP connection
            If Me.TcpClient IsNot Nothing Then Me.TcpClient.Close()
            ' A new TcpClient is created because a closed one cannot connect again, and the old
            ' one is closed first.
            Me.TcpClient = New TcpClient

            ' We need to multiply with 1000 because ReceiveTimeout is in milliseconds.
            Me.TcpClient.ReceiveTimeout = Me.TimeOut * 1000

            ' Makes up to 11 attempts, because the counter passes 10 only after the eleventh
            ' failure, which is rethrown. There is a 200 ms pause after each earlier failure,
            ' about 2 seconds in all, and any exception type counts as a failure.
            While True
                Try
                    Me.TcpClient.Connect(Me.Host, _port)
                    Exit While
                Catch _exception As Exception
                    _connectRetry += 1
                    If _connectRetry > 10 Then
                        Throw
                    End If
                    Thread.Sleep(200)
                End Try
            End While

            ' Get the sought stream and initialize reader and writer
            _networkStream = Me.TcpClient.GetStream

            Me.Reader = New StreamReader(_networkStream)

            Me.Writer = New StreamWriter(_networkStream)
            ' Without AutoFlush the telegram could sit in the buffer while SendTelegram waits for
            ' its reply.
            Me.Writer.AutoFlush = True

        End If
    End Sub

    ''' <summary>
    ''' Errors from both steps are swallowed, so this can be called on an instance that never
    ''' connected or has lost its link, and the reply is not checked. The instance stays cached, and
    ''' a later Connect opens a new connection.
    ''' </summary>
    Public Sub Disconnect()
        Try
            SendTelegram("Disconnect")
        Catch _exception As Exception
        End Try
        Try
            Me.TcpClient.Close()
        Catch _exception As Exception
        End Try
    End Sub
#End Region

#Region "FSUIPC"

    ''' <summary>
    ''' Every command method follows this pattern: any failure, whether an acknowledge exception, a
    ''' conversion error or an IOException, is rethrown wrapped in NetworkBridgeClientException.
    ''' </summary>
    Public Sub Fsuipc_Open(pSimulatorKey As String, pTimeOut As Integer)
        Try
            ValidateResult(Send("Fsuipc_Open", pSimulatorKey, pTimeOut.ToString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Fsuipc_Close()
        Try
            ValidateResult(Send("Fsuipc_Close"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    ''' <summary>
    ''' Each Fsuipc_Read and Fsuipc_Write method parses its reply as a Guid, the value the
    ''' Fsuipc_Get methods take as pId. A reply in any other format makes the Guid constructor
    ''' throw.
    ''' </summary>
    Public Function Fsuipc_ReadByte(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadByte", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadBytes(pOffset As Integer, pLength As Short) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadBytes", pOffset.ToString, pLength.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadShort(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadShort", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadUShort(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadUShort", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadInteger(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadInteger", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadUInteger(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadUInteger", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadSingle(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadSingle", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadLong(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadLong", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadULong(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadULong", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadDouble(pOffset As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadDouble", pOffset.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_ReadString(pOffset As Integer, pLength As Short) As Guid
        Try
            Return New Guid(Send("Fsuipc_ReadString", pOffset.ToString, pLength.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Convert.ToByte accepts only decimal text from 0 to 255. Larger numbers and other text throw
    ''' and arrive wrapped.
    ''' </summary>
    Public Function Fsuipc_GetByte(pId As Guid) As Byte
        Try
            Return Convert.ToByte(Send("Fsuipc_GetByte", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Expects decimal bytes joined by '~', so "1~2~255" gives {1, 2, 255}. An empty reply splits
    ''' into one empty element, which Convert.ToByte rejects, so no data is reported as an error
    ''' rather than as an empty array.
    ''' </summary>
    Public Function Fsuipc_GetBytes(pId As Guid) As Byte()
        Dim _result() As Byte
        Dim _resultList As New List(Of Byte)
        Try
            Dim _data() As String = Send("Fsuipc_GetBytes", pId.ToString).Split(CChar("~"))
            For Each _element In _data
                With _element
                    _resultList.Add(Convert.ToByte(_element))
                End With
            Next
            _result = _resultList.ToArray
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
        Return _result
    End Function

    ''' <summary>
    ''' The integer Get methods parse the reply as text of their own type, so an out-of-range reply
    ''' such as "70000" here throws OverflowException instead of wrapping around.
    ''' </summary>
    Public Function Fsuipc_GetShort(pId As Guid) As Short
        Try
            Return Convert.ToInt16(Send("Fsuipc_GetShort", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_GetUShort(pId As Guid) As UShort
        Try
            Return Convert.ToUInt16(Send("Fsuipc_GetUShort", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_GetInteger(pId As Guid) As Integer
        Try
            Return Convert.ToInt32(Send("Fsuipc_GetInteger", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_GetUInteger(pId As Guid) As UInteger
        Try
            Return Convert.ToUInt32(Send("Fsuipc_GetUInteger", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_GetLong(pId As Guid) As Long
        Try
            Return Convert.ToInt64(Send("Fsuipc_GetLong", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_GetULong(pId As Guid) As ULong
        Try
            Return Convert.ToUInt64(Send("Fsuipc_GetULong", pId.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' The reply is the value times 1,000,000 as a whole number, the same scaling
    ''' Fsuipc_WriteSingle uses: "1500000" gives 1.5 and "-250000" gives -0.25. Digits beyond the
    ''' sixth decimal place do not survive the round trip.
    ''' </summary>
    Public Function Fsuipc_GetSingle(pId As Guid) As Single
        Try
            Return CSng(Convert.ToInt64(Send("Fsuipc_GetSingle", pId.ToString)) / 1000000)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same millionths scaling as Fsuipc_GetSingle.
    ''' </summary>
    Public Function Fsuipc_GetDouble(pId As Guid) As Double
        Try
            Return CDbl(Convert.ToInt64(Send("Fsuipc_GetDouble", pId.ToString)) / 1000000)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Returned unchanged; only the "ExceptionMessage|" prefix is checked, in SendTelegram.
    ''' </summary>
    Public Function Fsuipc_GetString(pId As Guid) As String
        Try
            Return Send("Fsuipc_GetString", pId.ToString)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function
    Public Function Fsuipc_WriteByte(pOffset As Integer, pValue As Byte) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteByte", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' The bytes are joined with '§', the same character BuildTelegram puts between parameters, so
    ''' each byte reaches the wire as its own parameter: offset 16 with {1, 2} gives
    ''' "Fsuipc_WriteBytes¶16§1§2". An empty array still adds an empty parameter, giving
    ''' "Fsuipc_WriteBytes¶16§".
    ''' </summary>
    Public Function Fsuipc_WriteBytes(pOffset As Integer, pValue() As Byte) As Guid
        Dim _result As Guid
        Dim _bytes As String = ""
        Try
            For Each _byte In pValue
                If _bytes.Length > 0 Then
                    _bytes &= "§"
                End If
                _bytes &= _byte.ToString
            Next
            _result = New Guid(Send("Fsuipc_WriteBytes", pOffset.ToString, _bytes))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
        Return _result
    End Function

    Public Function Fsuipc_WriteShort(pOffset As Integer, pValue As Short) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteShort", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteUShort(pOffset As Integer, pValue As UShort) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteUShort", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteInteger(pOffset As Integer, pValue As Integer) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteInteger", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteUInteger(pOffset As Integer, pValue As UInteger) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteUInteger", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteLong(pOffset As Integer, pValue As Long) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteLong", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteULong(pOffset As Integer, pValue As ULong) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteULong", pOffset.ToString, pValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Scales by 1,000,000 and rounds with Convert.ToInt64, so 1.5 is sent as "1500000". A scaled
    ''' value outside the Long range throws OverflowException.
    ''' </summary>
    Public Function Fsuipc_WriteSingle(pOffset As Integer, pValue As Single) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteSingle", pOffset.ToString, Convert.ToInt64(pValue * 1000000).ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteDouble(pOffset As Integer, pValue As Double) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteDouble", pOffset.ToString, Convert.ToInt64(pValue * 1000000).ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Fsuipc_WriteString(pOffset As Integer, pValue As String) As Guid
        Try
            Return New Guid(Send("Fsuipc_WriteString", pOffset.ToString, pValue))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Sub Fsuipc_Process()
        Try
            ValidateResult(Send("Fsuipc_Process"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    ''' <summary>
    ''' Boolean.ToString sends the flags as "True" or "False". Convert.ToBoolean accepts only those
    ''' words, in any case, so a "Result_Ok" reply fails here.
    ''' </summary>
    Public Function Fsuipc_SetWeather(pSituation As String, pVisibilityControl As Boolean, pTransferHighAltitudeWindsAndTemperatures As Boolean, pTransferHighAltitudeTurbulence As Boolean, pRealismValue As Integer) As Boolean
        Try
            Return Convert.ToBoolean(Send("Fsuipc_SetWeather", pSituation, pVisibilityControl.ToString, pTransferHighAltitudeWindsAndTemperatures.ToString, pTransferHighAltitudeTurbulence.ToString, pRealismValue.ToString))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

#End Region

#Region "ESP"
    Public Sub Esp_Connect(pSimulatorKey As String, pTimeOut As Integer)
        Try
            ValidateResult(Send("Esp_Connect", pSimulatorKey, pTimeOut.ToString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_Disconnect()
        Try
            ValidateResult(Send("Esp_Disconnect"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Function Esp_GetSystemState() As Byte
        Try
            Return Convert.ToByte(Send("Esp_GetSystemState"))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Esp_GetServerVersion() As UInteger
        Try
            Return Convert.ToUInt32(Send("Esp_GetServerVersion"))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Expects two scaled whole numbers joined by '~', each divided by 1,000,000 and used as X and
    ''' then Y, so "48137000~11575000" gives (48.137, 11.575). A reply without '~' fails at index 1.
    ''' </summary>
    Public Function Esp_GetAircraftPosition() As PointF
        Dim _result As PointF
        Dim _data As String = ""
        Try
            _data = Send("Esp_GetAircraftPosition")
            _result = New PointF(CSng(Convert.ToInt64(_data.Split(CChar("~"))(0)) / 1000000), CSng(Convert.ToInt64(_data.Split(CChar("~"))(1)) / 1000000))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
        Return _result
    End Function

    Public Function Esp_GetAircraftGroundSpeed() As Integer
        Try
            Return Convert.ToInt32(Send("Esp_GetAircraftGroundSpeed"))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Function Esp_IsAircraftOnGround() As Boolean
        Try
            Return Convert.ToBoolean(Send("Esp_IsAircraftOnGround"))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    Public Sub Esp_SetDynamicUpdateRate(pRate As Integer)
        Try
            ValidateResult(Send("Esp_SetDynamicUpdateRate", pRate.ToString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_SetStationMode()
        Try
            ValidateResult(Send("Esp_SetStationMode"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub
    Public Sub Esp_SetGlobalMode()
        Try
            ValidateResult(Send("Esp_SetGlobalMode"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_SetWeather(pExtendedMetarString As String)
        Try
            ValidateResult(Send("Esp_SetWeather", pExtendedMetarString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    ''' <summary>
    ''' Each array element becomes its own parameter, so {"a", "b"} gives
    ''' "Esp_SetWeatherGlobal¶a§b", and an empty array gives the bare command name.
    ''' </summary>
    Public Sub Esp_SetWeatherGlobal(pExtendedMetarStrings() As String)
        Try
            ValidateResult(Send("Esp_SetWeatherGlobal", pExtendedMetarStrings), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_SetClearWeatherTheme()
        Try
            ValidateResult(Send("Esp_SetClearWeatherTheme"), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Function Esp_GetWeather(pCode As String) As String
        Try
            Return Send("Esp_GetWeather", pCode)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function

    ''' <summary>
    ''' Latitude, longitude and elevation are each scaled by 1,000,000 and rounded to Long text, so
    ''' a latitude of 47.5 is sent as "47500000".
    ''' </summary>
    Public Sub Esp_CreateWeatherStation(pCode As String, pName As String, pLatitude As Single, pLongitude As Single, pElevation As Single)
        Try
            ValidateResult(Send("Esp_CreateWeatherStation", pCode, pName, Convert.ToInt64(pLatitude * 1000000).ToString, Convert.ToInt64(pLongitude * 1000000).ToString, Convert.ToInt64(pElevation * 1000000).ToString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_RemoveWeatherStation(pCode As String)
        Try
            ValidateResult(Send("Esp_RemoveWeatherStation", pCode), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_AddMenuItem(pKey As String, pText As String)
        Try
            ValidateResult(Send("Esp_AddMenuItem", pKey, pText), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub
    Public Sub Esp_AddSubMenuItem(pMainMenuKey As String, pKey As String, pText As String)
        Try
            ValidateResult(Send("Esp_AddSubMenuItem", pMainMenuKey, pKey, pText), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_DeleteMenuItem(pKey As String)
        Try
            ValidateResult(Send("Esp_DeleteMenuItem", pKey), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_DeleteSubMenuItem(pParentKey As String, pKey As String)
        Try
            ValidateResult(Send("Esp_DeleteSubMenuItem", pParentKey, pKey), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    Public Sub Esp_DisplayText(pText As String, pSeconds As Integer)
        Try
            ValidateResult(Send("Esp_DisplayText", pText, pSeconds.ToString), MethodBase.GetCurrentMethod.Name)
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Sub

    ''' <summary>
    ''' An empty reply gives a one-element array holding an empty string, not an empty array.
    ''' </summary>
    Public Function Esp_GetEvents() As String()
        Try
            Return Send("Esp_GetEvents").Split(CChar("~"))
        Catch _exception As Exception
            Throw New NetworkBridgeClientException(_exception)
        End Try
    End Function
#End Region

#Region "Exceptions"
    ''' <summary>
    ''' Wraps every failure of a public command. The cause may be nested one level deeper when it
    ''' came from ValidateResult or from an error reply in SendTelegram.
    ''' </summary>
    Public Class NetworkBridgeClientException
        Inherits System.Exception

        Public Sub New(pInnerException As System.Exception)
            MyBase.New("Error in Networkbridge Client [See InnerException for details]", pInnerException)
        End Sub

    End Class

    ''' <summary>
    ''' Raised only by ValidateResult and has the same message as NetworkBridgeClientException, so
    ''' the two are told apart by type. Callers find it as the InnerException of a
    ''' NetworkBridgeClientException.
    ''' </summary>
    Public Class NetworkBridgeClientAcknowledgeException
        Inherits System.Exception

        Public Sub New(pInnerException As System.Exception)
            MyBase.New("Error in Networkbridge Client [See InnerException for details]", pInnerException)
        End Sub

    End Class
#End Region

#Region "Factory"
    ''' <summary>
    ''' The key is host and port, for example "server_4000", and pTimeOut is used only when the
    ''' instance is created. A later call with the same host and port but another timeout gets the
    ''' existing instance with its first timeout, already connected if an earlier caller connected
    ''' it.
    ''' </summary>
    Public Shared Function GetClient(pHost As String, pPort As Integer, pTimeOut As Integer) As NetworkBridgeClient
        Dim _result As NetworkBridgeClient
        Dim _key As String = pHost.ToString & "_" & pPort.ToString
        Dim _client As NetworkBridgeClient = Nothing
        If Cache.ContainsKey(_key) Then
            _result = Cache(_key)
        Else
            _client = New NetworkBridgeClient(pHost, pPort, pTimeOut)
            Cache.Add(_key, _client)
            _result = _client
        End If
        Return _result
    End Function

    ''' <summary>
    ''' Each failure is ignored so one broken client does not stop the others from disconnecting.
    ''' Later GetClient calls create new instances.
    ''' </summary>
    Public Shared Sub ClearCache()
        For Each _item In Cache
            Try
                _item.Value.Disconnect()
            Catch _exception As Exception
            End Try
        Next
        Cache.Clear()
    End Sub
#End Region

End Class

Imports CalviTor.RealWeather.Library.Client.Connectors
Imports FSUIPC

Namespace Connectors

  ''' <summary>
  ''' FsuipcConnector in direct mode, called as the engines call it (Lock, Read/Write, Process,
  ''' Get, Unlock), against the offset-IPC stand-in.
  ''' </summary>
  Public Class FsuipcConnectorTests
    Implements IDisposable

    Private ReadOnly mConnector As New FsuipcConnector(False)

    Public Sub New()
      FsuipcSimulator.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      mConnector.Close()
    End Sub

    <Fact>
    Public Sub ReadsTheAircraftAsTheEngineDoes()
      FsuipcSimulator.SetAircraft(51.25, -0.75, 1200, 60, False)
      mConnector.Open("P3DV5.4", 5)
      Assert.True(mConnector.IsOpen)
      mConnector.Lock()
      Dim lLatitude = mConnector.ReadDouble(&H6010), lLongitude = mConnector.ReadDouble(&H6018)
      Dim lAltitude = mConnector.ReadDouble(&H6020), lSpeed = mConnector.ReadDouble(&H6030)
      Dim lOnGround = mConnector.ReadShort(&H366), lRate = mConnector.ReadShort(&HC1A), lReady = mConnector.ReadByte(&H3365)
      mConnector.Process()
      Assert.Equal({51.25, -0.75, 1200.0, 60.0}, {mConnector.GetDouble(lLatitude), mConnector.GetDouble(lLongitude), mConnector.GetDouble(lAltitude), mConnector.GetDouble(lSpeed)})
      Assert.Equal(0S, mConnector.GetShort(lOnGround))
      Assert.Equal(256S, mConnector.GetShort(lRate))
      Assert.Equal(0, mConnector.GetByte(lReady))
      mConnector.Unlock()
      mConnector.Close()
      Assert.False(mConnector.IsOpen)
    End Sub

    <Fact>
    Public Sub WritesOfEachTypeAreReadBackAfterProcess()
      mConnector.Open("Fs9", 5)
      mConnector.Lock()
      mConnector.WriteByte(&H66C0, 7) : mConnector.WriteShort(&H66C2, -3S) : mConnector.WriteUShort(&H66C4, 65000US)
      mConnector.WriteInteger(&H66C8, -70000) : mConnector.WriteUInteger(&H66CC, 4000000000UI) : mConnector.WriteSingle(&H66D0, 1.5F)
      mConnector.WriteLong(&H66D8, -5000000000L) : mConnector.WriteULong(&H66E0, 10000000000UL) : mConnector.WriteDouble(&H66E8, 2.25)
      mConnector.WriteBytes(&H66F0, {1, 2, 3}) : mConnector.WriteString(&H3380, "Weather set")
      mConnector.Process()
      Dim lIds = {mConnector.ReadByte(&H66C0), mConnector.ReadShort(&H66C2), mConnector.ReadUShort(&H66C4), mConnector.ReadInteger(&H66C8),
                  mConnector.ReadUInteger(&H66CC), mConnector.ReadSingle(&H66D0), mConnector.ReadLong(&H66D8), mConnector.ReadULong(&H66E0),
                  mConnector.ReadDouble(&H66E8), mConnector.ReadBytes(&H66F0, 3S), mConnector.ReadString(&H3380, 64S)}
      mConnector.Process()
      Assert.Equal(7, mConnector.GetByte(lIds(0)))
      Assert.Equal(-3S, mConnector.GetShort(lIds(1)))
      Assert.Equal(65000US, mConnector.GetUShort(lIds(2)))
      Assert.Equal(-70000, mConnector.GetInteger(lIds(3)))
      Assert.Equal(4000000000UI, mConnector.GetUInteger(lIds(4)))
      Assert.Equal(1.5F, mConnector.GetSingle(lIds(5)))
      Assert.Equal(-5000000000L, mConnector.GetLong(lIds(6)))
      Assert.Equal(10000000000UL, mConnector.GetULong(lIds(7)))
      Assert.Equal(2.25, mConnector.GetDouble(lIds(8)))
      Assert.Equal(New Byte() {1, 2, 3}, mConnector.GetBytes(lIds(9)))
      Assert.Equal("Weather set", mConnector.GetString(lIds(10)))
      mConnector.Unlock()
    End Sub

    <Fact>
    Public Sub SetWeatherWritesTheBlockAndSeesTheStamp()
      mConnector.Open("Fs9", 5)
      Assert.True(mConnector.SetWeather("EGLL;1000;0;270;0;False;0;0;0;0;16000;10;15;10;0;0;0|7;3000;1000;4;-32768;0;0|1050;10;270;15;0", False, True, True, 100))
      mConnector.Lock()
      Dim lVisibility = mConnector.ReadUShort(&HC830), lStation = mConnector.ReadString(&HC808, 5S), lLayers = mConnector.ReadInteger(&HCA7C)
      mConnector.Process()
      Assert.Equal(1000US, mConnector.GetUShort(lVisibility))
      Assert.Equal("EGLL", mConnector.GetString(lStation))
      Assert.Equal(1, mConnector.GetInteger(lLayers))
      mConnector.Unlock()
    End Sub

    <Fact>
    Public Sub ProcessReconnectsAfterASendFailure()
      mConnector.Open("Fs9", 5)
      FsuipcSimulator.UnansweredProcessCalls = 1
      Dim lRate = mConnector.ReadShort(&HC1A)
      mConnector.Process()
      Assert.Equal(256S, mConnector.GetShort(lRate))
      Assert.True(mConnector.IsOpen)
    End Sub

    <Fact>
    Public Sub ProcessGivesUpWhenTheSimulatorStaysSilent()
      mConnector.Open("Fs9", 1)
      FsuipcSimulator.UnansweredProcessCalls = 100
      mConnector.ReadShort(&HC1A)
      Assert.Throws(Of FsConnector.CommunicationException)(Sub() mConnector.Process())
      Assert.False(mConnector.IsOpen)
    End Sub

    <Fact>
    Public Sub OpenFailsWithoutASimulator()
      FsuipcSimulator.Running = False
      Assert.Throws(Of FsConnector.ConnectionException)(Sub() mConnector.Open("Fs9", 5))
      Assert.False(mConnector.IsOpen)
    End Sub

  End Class

End Namespace

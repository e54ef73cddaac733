' Keeps the ESP engine settings in shared properties, so one set exists per process, and copies
' them to and from the attributes of one XmlElement. Load and Save use matching attribute names,
' so a saved element loads back into the same values. Scalars round-trip through ToString and
' Convert. The list of secondary network bridges is the only array: Save joins it into one
' '#'-separated attribute, and Load splits that attribute back apart. Both methods are shared and
' touch the same properties, so a Load overwrites whatever an earlier Load or caller set.
Imports System.Xml

Namespace Environment
Public Class EspEngineConfiguration
    Public Shared Property SimConnectTimeOut As Short = 0
    Public Shared Property FsEngineLoopDelay As Integer = 0
    Public Shared Property SetWeatherRadius As Short = 0
    Public Shared Property WeatherMode As String = ""
    Public Shared Property LockWeatherRadius As Short = 0
    Public Shared Property RefreshStationDistance As Short = 0
    Public Shared Property StationOperationBatchSize As Byte = 0
    Public Shared Property StationOperationWaitTime As Short = 0
    Public Shared Property CreateLowVisibilityCloudLayer As Boolean = False
    Public Shared Property LowVisibilityCloudLayerVisibility As Integer = 0
    Public Shared Property MaximumLowestVisibilityLayerHeight As Short = 0
    Public Shared Property CreateSmoothVisibilityLayers As Boolean = False
    Public Shared Property NormalSmoothedVisibilityLayerDepth As Short = 0
    Public Shared Property InversionSmoothedVisibilityLayerDepth As Short = 0
    Public Shared Property LimitMaximumVisibility As Boolean = False
    Public Shared Property MaximumVisibilityLimit As Short = 0
    Public Shared Property TransferHighAltitudeWindsAndTemperatures As Boolean = False
    Public Shared Property TransferHighAltitudeTurbulence As Boolean = False
    Public Shared Property ResetAi As Boolean = False
    Public Shared Property EnableProAtcXSupport As Boolean = False
    Public Shared Property ImproveOvercastLayers As Boolean = False
    Public Shared Property UseNetworkBridge As Boolean = False
    Public Shared Property NetworkBridgeHost As String = ""
    Public Shared Property NetworkBridgePort As Integer = 0
    ''' <summary>
    ''' Nothing stands for "no secondary bridges". Load sets this value from an empty SecNb
    ''' attribute, and Save writes it back as an empty attribute.
    ''' </summary>
    Public Shared Property SecondaryNetworkBridges As String() = Nothing

    ''' <summary>
    ''' Every numeric and boolean attribute must be present and parse. A missing one reads as an
    ''' empty string and makes Convert throw FormatException, and the properties already assigned
    ''' before it keep their new values. WrMode and NbHost are taken as raw strings, so if they are
    ''' absent they simply become empty.
    ''' </summary>
    Public Shared Sub Load(pXmlElement As XmlElement)
        ' Int16 conversions throw OverflowException outside -32768 to 32767. For example, "40000"
        ' fails here and in the other Short properties.
        SimConnectTimeOut = Convert.ToInt16(pXmlElement.GetAttribute("SimConnectTimeOut"))
        FsEngineLoopDelay = Convert.ToInt32(pXmlElement.GetAttribute("FsEngineLoopDelay"))
        SetWeatherRadius = Convert.ToInt16(pXmlElement.GetAttribute("SetWrRadius"))
        WeatherMode = pXmlElement.GetAttribute("WrMode")
        LockWeatherRadius = Convert.ToInt16(pXmlElement.GetAttribute("LockWrRadius"))
        RefreshStationDistance = Convert.ToInt16(pXmlElement.GetAttribute("RefreshStationWrRadius"))
        ' The batch size must be 0 to 255 to fit a Byte.
        StationOperationBatchSize = Convert.ToByte(pXmlElement.GetAttribute("StationOperationBatchSize"))
        StationOperationWaitTime = Convert.ToInt16(pXmlElement.GetAttribute("StationOperationWaitTime"))

        CreateLowVisibilityCloudLayer = Convert.ToBoolean(pXmlElement.GetAttribute("CreateLowVisibilityCloudLayer"))
        LowVisibilityCloudLayerVisibility = Convert.ToInt32(pXmlElement.GetAttribute("LowVisibilityCloudLayerVisibility"))
        MaximumLowestVisibilityLayerHeight = Convert.ToInt16(pXmlElement.GetAttribute("MaximumLowestVisibilityLayerHeight"))

        CreateSmoothVisibilityLayers = Convert.ToBoolean(pXmlElement.GetAttribute("CreateSmoothVisibilityLayers"))
        NormalSmoothedVisibilityLayerDepth = Convert.ToInt16(pXmlElement.GetAttribute("NormalSmoothedVisibilityLayerDepth"))
        InversionSmoothedVisibilityLayerDepth = Convert.ToInt16(pXmlElement.GetAttribute("InversionSmoothedVisibilityLayerDepth"))

        LimitMaximumVisibility = Convert.ToBoolean(pXmlElement.GetAttribute("LimitMaximumVisibility"))
        MaximumVisibilityLimit = Convert.ToInt16(pXmlElement.GetAttribute("MaximumVisibilityLimit"))
        TransferHighAltitudeWindsAndTemperatures = Convert.ToBoolean(pXmlElement.GetAttribute("TransferHighAltitudeWindsAndTemperatures"))
        TransferHighAltitudeTurbulence = Convert.ToBoolean(pXmlElement.GetAttribute("TransferHighAltitudeTurbulence"))

        ResetAi = Convert.ToBoolean(pXmlElement.GetAttribute("ResetAi"))
        EnableProAtcXSupport = Convert.ToBoolean(pXmlElement.GetAttribute("EnableProAtcXSupport"))
        ImproveOvercastLayers = Convert.ToBoolean(pXmlElement.GetAttribute("ImproveOvercastLayers"))

        UseNetworkBridge = Convert.ToBoolean(pXmlElement.GetAttribute("UseNetworkBridge"))
        NetworkBridgeHost = pXmlElement.GetAttribute("NbHost")
        NetworkBridgePort = Convert.ToInt32(pXmlElement.GetAttribute("NbPort"))

        ' An empty or absent SecNb resets SecondaryNetworkBridges to Nothing, so no secondary
        ' bridges remain from an earlier Load. A nonzero length converts to True.
        If pXmlElement.GetAttribute("SecNb").Length Then
            ' The attribute is split on each '#'. For example, "hostA:1#hostB:2" gives two
            ' entries, and "a##b" gives an empty middle entry. An entry that itself contains '#'
            ' comes back as two entries.
            SecondaryNetworkBridges = pXmlElement.GetAttribute("SecNb").Split("#")
        Else
            SecondaryNetworkBridges = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Existing attributes with these names are overwritten. The booleans are written as "True" or
    ''' "False", which Convert.ToBoolean in Load accepts.
    ''' </summary>
    Public Shared Sub Save(pXmlElement As XmlElement)
        pXmlElement.SetAttribute("SimConnectTimeOut", SimConnectTimeOut.ToString())
        pXmlElement.SetAttribute("FsEngineLoopDelay", FsEngineLoopDelay.ToString())
        pXmlElement.SetAttribute("SetWrRadius", SetWeatherRadius.ToString())
        pXmlElement.SetAttribute("WrMode", WeatherMode)
        pXmlElement.SetAttribute("LockWrRadius", LockWeatherRadius.ToString())
        pXmlElement.SetAttribute("RefreshStationWrRadius", RefreshStationDistance)
        pXmlElement.SetAttribute("StationOperationBatchSize", StationOperationBatchSize.ToString())
        pXmlElement.SetAttribute("StationOperationWaitTime", StationOperationWaitTime.ToString())

        pXmlElement.SetAttribute("CreateLowVisibilityCloudLayer", CreateLowVisibilityCloudLayer.ToString())
        pXmlElement.SetAttribute("LowVisibilityCloudLayerVisibility", LowVisibilityCloudLayerVisibility.ToString())
        pXmlElement.SetAttribute("MaximumLowestVisibilityLayerHeight", MaximumLowestVisibilityLayerHeight.ToString())

        pXmlElement.SetAttribute("CreateSmoothVisibilityLayers", CreateSmoothVisibilityLayers.ToString())
        pXmlElement.SetAttribute("NormalSmoothedVisibilityLayerDepth", NormalSmoothedVisibilityLayerDepth.ToString())
        pXmlElement.SetAttribute("InversionSmoothedVisibilityLayerDepth", InversionSmoothedVisibilityLayerDepth.ToString())

        pXmlElement.SetAttribute("LimitMaximumVisibility", LimitMaximumVisibility.ToString())
        pXmlElement.SetAttribute("MaximumVisibilityLimit", MaximumVisibilityLimit.ToString())
        pXmlElement.SetAttribute("TransferHighAltitudeWindsAndTemperatures", TransferHighAltitudeWindsAndTemperatures.ToString())
        pXmlElement.SetAttribute("TransferHighAltitudeTurbulence", TransferHighAltitudeTurbulence.ToString())

        pXmlElement.SetAttribute("ResetAi", ResetAi.ToString())
        pXmlElement.SetAttribute("EnableProAtcXSupport", EnableProAtcXSupport.ToString())
        pXmlElement.SetAttribute("ImproveOvercastLayers", ImproveOvercastLayers.ToString())

        pXmlElement.SetAttribute("UseNetworkBridge", UseNetworkBridge.ToString())
        pXmlElement.SetAttribute("NbHost", NetworkBridgeHost)
        pXmlElement.SetAttribute("NbPort", NetworkBridgePort.ToString())

        ' Accumulates the secondary bridges in the same '#'-separated form that Load splits.
        Dim NetworkBridgeSerial As String = ""

        ' Nothing is written as an empty attribute, which Load sets back to Nothing.
        If Not SecondaryNetworkBridges Is Nothing Then
            For Each Nb As String In SecondaryNetworkBridges
                ' The separator is added only once some text has been collected. For example,
                ' {"a", "b", "c"} builds "a", then "a#b", then "a#b#c", with no leading or
                ' trailing '#'. An empty entry adds nothing to the text, so it is not preserved
                ' across a save and load.
                If Not NetworkBridgeSerial.Length = 0 Then NetworkBridgeSerial &= "#"
                NetworkBridgeSerial &= Nb
            Next
        End If

        ' SecNb is written even when it is empty, so an earlier value on the same element is
        ' always replaced.
        pXmlElement.SetAttribute("SecNb", NetworkBridgeSerial)
    End Sub
End Class
End Namespace

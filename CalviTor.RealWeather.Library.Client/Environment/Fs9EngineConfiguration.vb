' Keeps a single process-wide set of simulator engine, visibility, AI and network-bridge settings
' in shared fields, and reads and writes them as attributes of one XmlElement. The shared
' constructor sets zero, False, empty or Nothing defaults before any member is first used. Load
' converts each attribute text into its typed property, and Save writes every property back as
' text. Because every member is shared, a Load or a property assignment anywhere changes the
' values seen by all other code in the process.
Imports System.Xml

Namespace Environment
Public Class Fs9EngineConfiguration

#Region "Private variables"

    Private Shared fFsEngineLoopDelay As Integer
    ''' <summary>
    ''' Radii, the station distance and the visibility limit are Short, so Load's Convert.ToInt16
    ''' throws an OverflowException for attribute values outside -32768 to 32767.
    ''' </summary>
    Private Shared fSetWeatherRadius As Short
    Private Shared fLockWeatherRadius As Short
    Private Shared fRefreshStationDistance As Short

    Private Shared fVisibilityControl As Boolean
    Private Shared fLimitMaximumVisibility As Boolean
    Private Shared fMaximumVisibilityLimit As Short
    Private Shared fTransferHighAltitudeWindsAndTemperatures As Boolean
    Private Shared fTransferHighAltitudeTurbulence As Boolean

    Private Shared fResetAi As Boolean

    Private Shared fUseNetworkBridge As Boolean
    Private Shared fNetworkBridgeHost As String
    Private Shared fNetworkBridgePort As Integer
    ''' <summary>
    ''' Nothing means no secondary bridges. Save writes Nothing and a zero-length array alike as an
    ''' empty attribute, and Load turns that back into Nothing.
    ''' </summary>
    Private Shared fSecondaryNetworkBridges() As String

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Runs once, before the first use of any shared member. The host starts as an empty string
    ''' rather than Nothing, so an early Save still writes a NetworkBridgeHost attribute with an
    ''' empty value.
    ''' </summary>
    Shared Sub New()

        FsEngineLoopDelay = 0
        SetWeatherRadius = 0
        LockWeatherRadius = 0
        RefreshStationDistance = 0
        VisibilityControl = False
        LimitMaximumVisibility = False
        MaximumVisibilityLimit = 0
        TransferHighAltitudeWindsAndTemperatures = False
        TransferHighAltitudeTurbulence = False
        ResetAi = False
        UseNetworkBridge = False
        NetworkBridgeHost = ""
        NetworkBridgePort = 0
        SecondaryNetworkBridges = Nothing

    End Sub

#End Region

#Region "Public properties"

    Public Shared Property FsEngineLoopDelay() As Integer
        Get
            Return fFsEngineLoopDelay
        End Get
        Set(ByVal value As Integer)
            fFsEngineLoopDelay = value
        End Set
    End Property
    Public Shared Property SetWeatherRadius() As Short
        Get
            Return fSetWeatherRadius
        End Get
        Set(ByVal value As Short)
            fSetWeatherRadius = value
        End Set
    End Property
    Public Shared Property LockWeatherRadius() As Short
        Get
            Return fLockWeatherRadius
        End Get
        Set(ByVal value As Short)
            fLockWeatherRadius = value
        End Set
    End Property
    Public Shared Property RefreshStationDistance() As Short
        Get
            Return fRefreshStationDistance
        End Get
        Set(ByVal value As Short)
            fRefreshStationDistance = value
        End Set
    End Property

    Public Shared Property VisibilityControl() As Boolean
        Get
            Return fVisibilityControl
        End Get
        Set(ByVal value As Boolean)
            fVisibilityControl = value
        End Set
    End Property
    Public Shared Property LimitMaximumVisibility() As Boolean
        Get
            Return fLimitMaximumVisibility
        End Get
        Set(ByVal value As Boolean)
            fLimitMaximumVisibility = value
        End Set
    End Property
    Public Shared Property MaximumVisibilityLimit() As Short
        Get
            Return fMaximumVisibilityLimit
        End Get
        Set(ByVal value As Short)
            fMaximumVisibilityLimit = value
        End Set
    End Property
    Public Shared Property TransferHighAltitudeWindsAndTemperatures() As Boolean
        Get
            Return fTransferHighAltitudeWindsAndTemperatures
        End Get
        Set(ByVal value As Boolean)
            fTransferHighAltitudeWindsAndTemperatures = value
        End Set
    End Property
    Public Shared Property TransferHighAltitudeTurbulence() As Boolean
        Get
            Return fTransferHighAltitudeTurbulence
        End Get
        Set(ByVal value As Boolean)
            fTransferHighAltitudeTurbulence = value
        End Set
    End Property

    Public Shared Property ResetAi() As Boolean
        Get
            Return fResetAi
        End Get
        Set(ByVal value As Boolean)
            fResetAi = value
        End Set
    End Property

    Public Shared Property UseNetworkBridge() As Boolean
        Get
            Return fUseNetworkBridge
        End Get
        Set(ByVal value As Boolean)
            fUseNetworkBridge = value
        End Set
    End Property
    Public Shared Property NetworkBridgeHost() As String
        Get
            Return fNetworkBridgeHost
        End Get
        Set(ByVal value As String)
            fNetworkBridgeHost = value
        End Set
    End Property
    Public Shared Property NetworkBridgePort() As Integer
        Get
            Return fNetworkBridgePort
        End Get
        Set(ByVal value As Integer)
            fNetworkBridgePort = value
        End Set
    End Property
    ''' <summary>
    ''' Arrays are reference types, so the getter hands out the stored array itself. Changing an
    ''' element through the returned array changes the setting without going through the setter.
    ''' </summary>
    Public Shared Property SecondaryNetworkBridges() As String()
        Get
            Return fSecondaryNetworkBridges
        End Get
        Set(ByVal value As String())
            fSecondaryNetworkBridges = value
        End Set
    End Property

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Attributes are read and assigned in order. GetAttribute returns an empty string for a
    ''' missing attribute, and Convert.ToInt32, ToInt16 and ToBoolean throw a FormatException on
    ''' empty text. A missing numeric or Boolean attribute therefore stops Load partway, with
    ''' earlier properties already updated and later ones unchanged.
    ''' </summary>
    Public Shared Sub Load(ByVal pXmlElement As XmlElement)

        FsEngineLoopDelay = Convert.ToInt32(pXmlElement.GetAttribute("FsEngineLoopDelay"))

        SetWeatherRadius = Convert.ToInt16(pXmlElement.GetAttribute("SetWeatherRadius"))
        LockWeatherRadius = Convert.ToInt16(pXmlElement.GetAttribute("LockWeatherRadius"))
        RefreshStationDistance = Convert.ToInt16(pXmlElement.GetAttribute("RefreshStationDistance"))

        ' Boolean text is parsed without regard to case, so "True" written by Save and "true"
        ' written by hand both load as True.
        VisibilityControl = Convert.ToBoolean(pXmlElement.GetAttribute("VisibilityControl"))
        LimitMaximumVisibility = Convert.ToBoolean(pXmlElement.GetAttribute("LimitMaximumVisibility"))
        MaximumVisibilityLimit = Convert.ToInt16(pXmlElement.GetAttribute("MaximumVisibilityLimit"))
        TransferHighAltitudeWindsAndTemperatures = Convert.ToBoolean(pXmlElement.GetAttribute("TransferHighAltitudeWindsAndTemperatures"))
        TransferHighAltitudeTurbulence = Convert.ToBoolean(pXmlElement.GetAttribute("TransferHighAltitudeTurbulence"))

        ResetAi = Convert.ToBoolean(pXmlElement.GetAttribute("ResetAi"))

        UseNetworkBridge = Convert.ToBoolean(pXmlElement.GetAttribute("UseNetworkBridge"))
        ' The host is taken as raw text with no conversion, so this line never throws, and a
        ' missing attribute gives an empty host.
        NetworkBridgeHost = pXmlElement.GetAttribute("NetworkBridgeHost")
        NetworkBridgePort = Convert.ToInt32(pXmlElement.GetAttribute("NetworkBridgePort"))
        ' The Length is used as a Boolean, so any non-zero length counts as text present. When the
        ' attribute is empty the property is reset to Nothing, so no secondary bridges remain from
        ' an earlier Load or assignment.
        If pXmlElement.GetAttribute("SecondaryNetworkBridges").Length Then
            ' Each "#" separates one entry. For example, "hostA#hostB" yields two entries, and
            ' "hostA##hostB" yields three, the middle one empty.
            SecondaryNetworkBridges = pXmlElement.GetAttribute("SecondaryNetworkBridges").Split("#")
        Else
            SecondaryNetworkBridges = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes every property onto the given element, replacing attributes of the same name. Other
    ''' attributes on the element are left as they are. The text written matches what Load expects,
    ''' so a Save followed by a Load restores the values, apart from the secondary bridge list rule
    ''' noted below.
    ''' </summary>
    Public Shared Sub Save(ByVal pXmlElement As XmlElement)

        ' Accumulates the secondary bridge names joined by "#". It stays empty when there are no
        ' bridges.
        Dim strSecondaryNetworkBridges As String = ""

        pXmlElement.SetAttribute("FsEngineLoopDelay", FsEngineLoopDelay.ToString)

        pXmlElement.SetAttribute("SetWeatherRadius", SetWeatherRadius.ToString)
        pXmlElement.SetAttribute("LockWeatherRadius", LockWeatherRadius.ToString)
        pXmlElement.SetAttribute("RefreshStationDistance", RefreshStationDistance.ToString)

        pXmlElement.SetAttribute("VisibilityControl", VisibilityControl.ToString)
        pXmlElement.SetAttribute("LimitMaximumVisibility", LimitMaximumVisibility.ToString)
        pXmlElement.SetAttribute("MaximumVisibilityLimit", MaximumVisibilityLimit.ToString)
        pXmlElement.SetAttribute("TransferHighAltitudeWindsAndTemperatures", TransferHighAltitudeWindsAndTemperatures.ToString)
        pXmlElement.SetAttribute("TransferHighAltitudeTurbulence", TransferHighAltitudeTurbulence.ToString)

        pXmlElement.SetAttribute("ResetAi", ResetAi.ToString)

        pXmlElement.SetAttribute("UseNetworkBridge", UseNetworkBridge.ToString)
        pXmlElement.SetAttribute("NetworkBridgeHost", NetworkBridgeHost)
        pXmlElement.SetAttribute("NetworkBridgePort", NetworkBridgePort.ToString)
        If SecondaryNetworkBridges IsNot Nothing Then
            For Each item As String In SecondaryNetworkBridges
                ' A separator is added only when text is already present, so no "#" comes before
                ' the first item. For example, ["a", "b", "c"] becomes "a#b#c".
                If strSecondaryNetworkBridges.Length Then
                    strSecondaryNetworkBridges &= "#"
                End If
                strSecondaryNetworkBridges &= item
            Next
        End If
        ' The attribute is always written, even when empty, so a later Load on this element resets
        ' SecondaryNetworkBridges to Nothing instead of keeping an older list.
        pXmlElement.SetAttribute("SecondaryNetworkBridges", strSecondaryNetworkBridges)

    End Sub

#End Region

End Class
End Namespace

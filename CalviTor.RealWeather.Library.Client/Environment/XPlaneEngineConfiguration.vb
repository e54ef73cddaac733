Imports System.Xml

Namespace Environment
''' <summary>
''' Settings of the X-Plane family, edited in the X-Plane settings panel. Save writes what Load
''' reads back, under the same attribute names.
''' </summary>
Public Class XPlaneEngineConfiguration
    Public Shared Property Path As String = ""
    Public Shared Property UdpHost As String = ""
    Public Shared Property UdpPort As Integer = 0
    ''' <summary>
    ''' 5 to 60 minutes, the range of the panel's slider.
    ''' </summary>
    Public Shared Property UpdateCycleMinutes As Integer = 5
    ''' <summary>
    ''' 0 to 5.
    ''' </summary>
    Public Shared Property TurbulenceStrength As Integer = 0

    Public Shared Sub Load(pXmlElement As XmlElement)
        Path = pXmlElement.GetAttribute("Path")
        UdpHost = pXmlElement.GetAttribute("UdpHost")
        UdpPort = Convert.ToInt32(pXmlElement.GetAttribute("UdpPort"))
        UpdateCycleMinutes = Convert.ToInt32(pXmlElement.GetAttribute("UpdateCycle"))
        TurbulenceStrength = Convert.ToInt32(pXmlElement.GetAttribute("Turbulence"))
    End Sub

    Public Shared Sub Save(pXmlElement As XmlElement)
        pXmlElement.SetAttribute("Path", Path)
        pXmlElement.SetAttribute("UdpHost", UdpHost)
        pXmlElement.SetAttribute("UdpPort", UdpPort.ToString())
        pXmlElement.SetAttribute("UpdateCycle", UpdateCycleMinutes.ToString())
        pXmlElement.SetAttribute("Turbulence", TurbulenceStrength.ToString())
    End Sub
End Class

End Namespace

' Keeps one process-wide set of engine settings in shared properties and copies them to and from
' the attributes of a single XmlElement. Load and Save use the same attribute names, so an element
' written by Save can be read back by Load.
Imports System.Xml

Namespace Environment
Public Class EngineConfiguration
    Public Shared Property LastSessionFlightSimulator As String = ""
    Public Shared Property DownloadCycleLength As Integer = 0
    Public Shared Property EnableDataExchange As Boolean = False
    Public Shared Property UpdateWeatherOnGround As Boolean = False
    Public Shared Property NetworkBridgeTimeOut As Byte = 0


    ''' <summary>
    ''' Each attribute must be present and parse. GetAttribute returns an empty string for a missing
    ''' attribute, and Convert throws FormatException on it. Properties assigned before the failing
    ''' line keep their new values.
    ''' </summary>
    Public Shared Sub Load(pXmlElement As XmlElement)
        LastSessionFlightSimulator = pXmlElement.GetAttribute("LastSessionFS")
        DownloadCycleLength = Convert.ToInt32(pXmlElement.GetAttribute("DownloadCycle"))
        EnableDataExchange = Convert.ToBoolean(pXmlElement.GetAttribute("EnableDataExchange"))
        UpdateWeatherOnGround = Convert.ToBoolean(pXmlElement.GetAttribute("UpdateOnGroud"))
        ' Convert.ToByte accepts only 0 to 255, so "300" throws OverflowException.
        NetworkBridgeTimeOut = Convert.ToByte(pXmlElement.GetAttribute("NBTimeOut"))
    End Sub


    ''' <summary>
    ''' Existing attributes with these names are overwritten. Boolean.ToString writes "True" or
    ''' "False", which Convert.ToBoolean in Load parses back.
    ''' </summary>
    Public Shared Sub Save(pXmlElement As XmlElement)
        pXmlElement.SetAttribute("LastSessionFS", LastSessionFlightSimulator)
        pXmlElement.SetAttribute("DownloadCycle", DownloadCycleLength.ToString())
        pXmlElement.SetAttribute("EnableDataExchange", EnableDataExchange.ToString())
        pXmlElement.SetAttribute("UpdateOnGroud", UpdateWeatherOnGround.ToString())
        pXmlElement.SetAttribute("NBTimeOut", NetworkBridgeTimeOut.ToString())
    End Sub
End Class

End Namespace

Namespace Data.Weather.Phenomena
 Public Class CloudLayer

#Region " Properties "

  Public Property CloudType As CloudType = CType(0, RealWeather.Library.Common.Data.Weather.Phenomena.CloudType)
  Public Property CloudCoverage As CloudCoverage = CType(0, RealWeather.Library.Common.Data.Weather.Phenomena.CloudCoverage)
  ''' <summary>
  ''' -32768 marks the detailed coverage as not given; DoesDetailedCloudCoverageFit accepts it for
  ''' any coverage, and FromDOM keeps it when the dC attribute is absent.
  ''' </summary>
  Public Property DetailedCloudCoverage As Short = -1 << 15         ' -32.768
  ''' <summary>
  ''' Integer.MinValue means the base height is unknown; constructors without pCloudBase leave it
  ''' so, and HasUnknownBase tests for exactly this value.
  ''' </summary>
  Public Property CloudBase As Integer = Integer.MinValue

  Public ReadOnly Property HasUnknownBase As Boolean
   Get
    Return (CloudBase = Integer.MinValue)
   End Get
  End Property

  Public Property TurbulenceStrength As PhenomenonStrength = PhenomenonStrength.None
  Public Property IcingStrength As PhenomenonStrength = PhenomenonStrength.None

#End Region

#Region " Construction "

  Public Sub New(ByVal pCloudType As CloudType, ByVal pCloudCoverage As CloudCoverage)
   Me.CloudType = pCloudType
   Me.CloudCoverage = pCloudCoverage
  End Sub

  Public Sub New(ByVal pCloudType As CloudType, ByVal pCloudCoverage As CloudCoverage, ByVal pCloudBase As Integer)
   Me.CloudType = pCloudType
   Me.CloudCoverage = pCloudCoverage
   Me.CloudBase = pCloudBase
  End Sub

  Public Sub New(ByVal pCloudType As CloudType, ByVal pCloudCoverage As CloudCoverage, ByVal pCloudBase As Integer, ByVal pTurbulenceStrength As PhenomenonStrength)
   Me.CloudType = pCloudType
   Me.CloudCoverage = pCloudCoverage
   Me.CloudBase = pCloudBase
   Me.TurbulenceStrength = pTurbulenceStrength
  End Sub

  Public Sub New(ByVal pCloudType As CloudType, ByVal pCloudCoverage As CloudCoverage, ByVal pCloudBase As Integer, ByVal pTurbulenceStrength As PhenomenonStrength, ByVal pIcingStrength As PhenomenonStrength)
   Me.CloudType = pCloudType
   Me.CloudCoverage = pCloudCoverage
   Me.CloudBase = pCloudBase
   Me.TurbulenceStrength = pTurbulenceStrength
   Me.IcingStrength = pIcingStrength
  End Sub

  ''' <summary>
  ''' This is the only constructor that sets DetailedCloudCoverage; every other one leaves it at
  ''' -32768.
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, ByVal pCloudCoverage As CloudCoverage, ByVal pDetailedCloudCoverage As Short, ByVal pCloudBase As Integer, ByVal pTurbulenceStrength As PhenomenonStrength, ByVal pIcingStrength As PhenomenonStrength)
   Me.CloudType = pCloudType
   Me.CloudCoverage = pCloudCoverage
   Me.DetailedCloudCoverage = pDetailedCloudCoverage
   Me.CloudBase = pCloudBase
   Me.TurbulenceStrength = pTurbulenceStrength
   Me.IcingStrength = pIcingStrength
  End Sub

#End Region

#Region " Support Methods (S11n) "

  Friend Shared Function FromDOM(ByVal pXmlElement As Xml.XmlElement) As CloudLayer
   Dim tCloudLayer As New CloudLayer(CType(Convert.ToByte(pXmlElement.GetAttribute("ct")), CloudType), _
                                     CType(Convert.ToByte(pXmlElement.GetAttribute("cc")), CloudCoverage), _
                                     Convert.ToInt32(pXmlElement.GetAttribute("cb")), _
                                     CType(Convert.ToByte(pXmlElement.GetAttribute("ts")), PhenomenonStrength), _
                                     CType(Convert.ToByte(pXmlElement.GetAttribute("is")), PhenomenonStrength))
   If pXmlElement.HasAttribute("dC") Then
    tCloudLayer.DetailedCloudCoverage = Convert.ToInt16(pXmlElement.GetAttribute("dC"))
   End If
   Return tCloudLayer
  End Function

  Friend Function ToDOM(ByVal pXmlDocument As Xml.XmlDocument) As Xml.XmlElement
   Dim tXmlElement As Xml.XmlElement = pXmlDocument.CreateElement("cL")

   With tXmlElement
    .SetAttribute("ct", Convert.ToInt32(Me.CloudType).ToString())
    .SetAttribute("cc", Convert.ToInt32(Me.CloudCoverage).ToString())
    ' dC is always written, even when it still holds -32768, so a round trip keeps the unset
    ' marker.
    .SetAttribute("dC", Convert.ToInt16(Me.DetailedCloudCoverage).ToString())
    .SetAttribute("cb", Convert.ToInt32(Me.CloudBase).ToString())
    .SetAttribute("ts", Convert.ToByte(Me.TurbulenceStrength).ToString())
    .SetAttribute("is", Convert.ToByte(Me.IcingStrength).ToString())
   End With

   Return tXmlElement
  End Function

#End Region

#Region " Methods "

  Public Function GetClone() As CloudLayer
   Return New CloudLayer(Me.CloudType, Me.CloudCoverage, Me.DetailedCloudCoverage, Me.CloudBase, Me.TurbulenceStrength, Me.IcingStrength)
  End Function

  ''' <summary>
  ''' Checks a detailed value against the coarse coverage using the bands Few 1 to 2, Scattered 3 to
  ''' 4, Broken 5 to 7 and Overcast 8; for example, 6 fits a Broken layer but not a Scattered one.
  ''' </summary>
  Public Function DoesDetailedCloudCoverageFit(ByVal pDetailedCloudCoverage As Short) As Boolean
   Select Case pDetailedCloudCoverage
    Case -32768 : Return True
    Case Else
     Select Case Me.CloudCoverage
      ' A layer with no coverage accepts any detailed value, and any other CloudCoverage value
      ' rejects all of them.
      Case CloudCoverage.None : Return True
      Case CloudCoverage.Few : Return (pDetailedCloudCoverage >= 1 AndAlso pDetailedCloudCoverage <= 2)
      Case CloudCoverage.Scattered : Return (pDetailedCloudCoverage >= 3 AndAlso pDetailedCloudCoverage <= 4)
      Case CloudCoverage.Broken : Return (pDetailedCloudCoverage >= 5 AndAlso pDetailedCloudCoverage <= 7)
      Case CloudCoverage.Overcast : Return (pDetailedCloudCoverage = 8)
      Case Else : Return False
     End Select
   End Select
  End Function

#End Region

 End Class
End Namespace

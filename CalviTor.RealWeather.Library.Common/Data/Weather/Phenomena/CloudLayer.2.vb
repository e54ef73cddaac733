' Describes one cloud layer: its type, coverage class, an optional detailed coverage count, its
' base height, and turbulence and icing strength. Int16.MinValue and Int32.MinValue mark an
' unknown count or base. Layers are built through overloaded constructors that fill progressively
' more fields. They are read from and written to an XML element named item with numeric
' attributes, and copied by GetClone. DoesDetailedCloudCoverageFit checks a detailed count against
' the coverage class, so a caller can test a value before storing it.
Namespace Data.Weather.Phenomena
Public Class CloudLayer
  '-- attributes
  ''' <summary>
  ''' CLD
  ''' </summary>
  Public Property CloudType As CloudType = CType(0, CloudType)


  ''' <summary>
  ''' CVR
  ''' </summary>
  Public Property CloudCoverage As CloudCoverage = CType(0, CloudCoverage)

  ''' <summary>
  ''' DCVR
  ''' </summary>
  Public Property DetailedCloudCoverage As Short = System.Int16.MinValue

  ''' <summary>
  ''' CBA
  ''' </summary>
  Public Property CloudBase As Integer = System.Int32.MinValue

  ''' <summary>
  ''' CBA
  ''' </summary>
  Public ReadOnly Property HasUnknownBase() As Boolean
    Get
      ' Int32.MinValue is the default CloudBase, so a layer built without a base, or given that
      ' value explicitly, reports an unknown base. Any other number, zero or negative included,
      ' counts as known.
      Select Case CloudBase
        Case System.Int32.MinValue
          'base unknown
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' TURB
  ''' </summary>
  Public Property TurbulenceStrength As PhenomenonStrength = PhenomenonStrength.None

  ''' <summary>
  ''' ICGS
  ''' </summary>
  Public Property IcingStrength As PhenomenonStrength = PhenomenonStrength.None

  ''' <summary>
  ''' ctor
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, _
                 ByVal pCloudCoverage As CloudCoverage)

    ' Only type and coverage are set here; the count and base keep their MinValue markers, and
    ' both strengths stay None.
    Me.CloudType = pCloudType
    Me.CloudCoverage = pCloudCoverage
  End Sub

  ''' <summary>
  ''' ctor
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, _
                 ByVal pCloudCoverage As CloudCoverage, _
                 ByVal pCloudBase As Integer)

    Me.CloudType = pCloudType
    Me.CloudCoverage = pCloudCoverage
    Me.CloudBase = pCloudBase
  End Sub

  ''' <summary>
  ''' ctor
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, _
                 ByVal pCloudCoverage As CloudCoverage, _
                 ByVal pCloudBase As Integer, _
                 ByVal pTurbulenceStrength As PhenomenonStrength)

    Me.CloudType = pCloudType
    Me.CloudCoverage = pCloudCoverage
    Me.CloudBase = pCloudBase
    Me.TurbulenceStrength = pTurbulenceStrength
  End Sub

  ''' <summary>
  ''' ctor
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, _
                 ByVal pCloudCoverage As CloudCoverage, _
                 ByVal pCloudBase As Integer, _
                 ByVal pTurbulenceStrength As PhenomenonStrength, _
                 ByVal pIcingStrength As PhenomenonStrength)

    Me.CloudType = pCloudType
    Me.CloudCoverage = pCloudCoverage
    Me.CloudBase = pCloudBase
    Me.TurbulenceStrength = pTurbulenceStrength
    Me.IcingStrength = pIcingStrength
  End Sub


  ''' <summary>
  ''' GetClone uses this overload because it is the only one that sets DetailedCloudCoverage. The
  ''' count is stored without checking it against the coverage class; DoesDetailedCloudCoverageFit
  ''' does that on request.
  ''' </summary>
  Public Sub New(ByVal pCloudType As CloudType, _
               ByVal pCloudCoverage As CloudCoverage, _
               ByVal pDetailedCloudCoverage As Int16, _
               ByVal pCloudBase As Integer, _
               ByVal pTurbulenceStrength As PhenomenonStrength, _
               ByVal pIcingStrength As PhenomenonStrength)
    Me.CloudType = pCloudType
    Me.CloudCoverage = pCloudCoverage
    Me.DetailedCloudCoverage = pDetailedCloudCoverage
    Me.CloudBase = pCloudBase
    Me.TurbulenceStrength = pTurbulenceStrength
    Me.IcingStrength = pIcingStrength
  End Sub

  Friend Shared Function FromXml(ByVal pElement As System.Xml.XmlElement) As CloudLayer
    ' cldType, cover, base, turbStr and icingStr must hold numbers, or Convert throws. Enum values
    ' pass through Byte, so they must lie in 0 to 255.
    Dim layer As New CloudLayer(CType(System.Convert.ToByte(pElement.GetAttribute("cldType")), CloudType), CType(System.Convert.ToByte(pElement.GetAttribute("cover")), CloudCoverage), System.Convert.ToInt32(pElement.GetAttribute("base")), CType(System.Convert.ToByte(pElement.GetAttribute("turbStr")), PhenomenonStrength), CType(System.Convert.ToByte(pElement.GetAttribute("icingStr")), PhenomenonStrength))

    ' detailedCover is optional; when it is absent, the layer keeps Int16.MinValue, the unknown
    ' marker.
    If pElement.HasAttribute("detailedCover") = True Then _
    layer.DetailedCloudCoverage = System.Convert.ToInt16(pElement.GetAttribute("detailedCover"))

    Return layer

  End Function

  Friend Function ToXml(ByVal pDocument As System.Xml.XmlDocument) As System.Xml.XmlElement
    Dim element = pDocument.CreateElement("item")
    With element
      .SetAttribute("cldType", CInt(Me.CloudType).ToString())
      .SetAttribute("cover", CInt(Me.CloudCoverage).ToString())
      ' detailedCover is always written, with the unknown marker as -32768, which FromXml reads
      ' back to the same value. CreateElement does not attach the element, so the caller must
      ' append it.
      .SetAttribute("detailedCover", System.Convert.ToInt16(Me.DetailedCloudCoverage).ToString())
      .SetAttribute("base", System.Convert.ToInt32(Me.CloudBase).ToString())
      .SetAttribute("turbStr", System.Convert.ToByte(Me.TurbulenceStrength).ToString())
      .SetAttribute("icingStr", System.Convert.ToByte(Me.IcingStrength).ToString())
    End With
    Return element
  End Function

  Public Function GetClone() As CloudLayer
    Dim clonedCloudLayer As CloudLayer

    ' Every field is an enum or a number, so the clone shares no state with this layer.
    clonedCloudLayer = New CloudLayer(Me.CloudType, _
                                      Me.CloudCoverage, _
                                      Me.DetailedCloudCoverage, _
                                      Me.CloudBase, _
                                      Me.TurbulenceStrength, _
                                      Me.IcingStrength)

    Return clonedCloudLayer
  End Function
  ''' <summary>
  ''' A count fits when it is the unknown marker, or when it lies in the band for this layer's
  ''' current CloudCoverage. Clear accepts any count, Few accepts 1 to 2, Scattered 3 to 4, Broken 5
  ''' to 7 and Overcast only 8.
  ''' </summary>
  Public Function DoesDetailedCloudCoverageFit(ByVal pDetailedCloudCoverage As Short) As Boolean
    Select Case pDetailedCloudCoverage
      Case System.Int16.MinValue
        Return True
      Case Else
        Select Case Me.CloudCoverage
          Case CloudCoverage.Clear
            Return True

          Case CloudCoverage.Few
            If (pDetailedCloudCoverage >= 1 AndAlso pDetailedCloudCoverage <= 2) = True Then _
            Return True _
            Else _
            Return False

          Case CloudCoverage.Scattered
            If (pDetailedCloudCoverage >= 3 AndAlso pDetailedCloudCoverage <= 4) = True Then _
            Return True _
            Else _
            Return False

          ' For example, Broken with 6 falls in 5 To 7 and returns True, while Scattered with 5
          ' misses 3 to 4 and returns False.
          Case CloudCoverage.Broken
            Select Case pDetailedCloudCoverage
              Case 5 To 7
                Return True
              Case Else
                Return False
            End Select

          Case CloudCoverage.Overcast
            Select Case pDetailedCloudCoverage
              Case 8
                Return True
              Case Else
                Return False
            End Select

          ' A coverage value outside the five named classes rejects every count except the unknown
          ' marker.
          Case Else
            Return False
        End Select
    End Select

  End Function
End Class
End Namespace

Option Explicit On
Option Strict On

Imports System.Xml

Namespace Data.Weather

    ''' <summary>
    ''' A weather station usable as a location. It is read from and written to a "ws" XML element,
    ''' and its string properties are never Nothing after construction or FromXml.
    ''' </summary>
    Public Class WeatherStation
        Implements ILocation

#Region "Properties"

        Private _code As String

        ''' <summary>
        ''' This code uniquely identifies the weather station.
        ''' </summary>
        ''' <value>Code</value>
        ''' <returns>Code</returns>
        Public Property Code As String Implements ILocation.Code
            Get
                Return _code
            End Get
            Set(value As String)
                _code = value
            End Set
        End Property

        Private _name As String

        ''' <summary>
        ''' This contains the name of the weather station.
        ''' </summary>
        ''' <value>Name</value>
        ''' <returns>Name</returns>
        Public Property Name As String Implements ILocation.Name
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' This caption is presented to the user in list boxes, labels and windows captions.
        ''' </summary>
        ''' <value>Caption</value>
        ''' <returns>Caption</returns>
        Public ReadOnly Property Caption As String Implements ILocation.Caption
            Get
                ' For example, Name "Central" and Code "XYZ1" give "Central (XYZ1)".
                Return Me.Name & " (" & Me.Code & ")"
            End Get
        End Property

        Private _latitude As Single

        ''' <summary>
        ''' The latitude value of this location
        ''' </summary>
        ''' <value>Latitude as Single</value>
        ''' <returns>Latitude as Single</returns>
        Public Property Latitude As Single Implements ILocation.Latitude
            Get
                Return _latitude
            End Get
            Set(value As Single)
                _latitude = value
            End Set
        End Property

        Private _longitude As Single

        ''' <summary>
        ''' The longitude value of this location
        ''' </summary>
        ''' <value>Longitude as Single</value>
        ''' <returns>Longitude as Single</returns>
        Public Property Longitude As Single Implements ILocation.Longitude
            Get
                Return _longitude
            End Get
            Set(value As Single)
                _longitude = value
            End Set
        End Property

        Private _elevation As Short

        ''' <summary>
        ''' The elevation of the location
        ''' </summary>
        ''' <value>Elevation in meters</value>
        ''' <returns>Elevation in meters</returns>
        Public Property Elevation As Short Implements ILocation.Elevation
            Get
                Return _elevation
            End Get
            Set(value As Short)
                _elevation = value
            End Set
        End Property

        ''' <summary>
        ''' The elevation of the location converted in feet.
        ''' </summary>
        ''' <value>Elevation in feet</value>
        ''' <returns>Elevation in feet</returns>
        Public ReadOnly Property ElevationFeet As Short
            Get
                ' Metres times 3.2808399, and CShort rounds to the nearest whole foot: 100 m gives
                ' 328.08, which becomes 328. An elevation above 9987 m exceeds 32767 feet and
                ' makes CShort throw an OverflowException.
                Return CShort(Me.Elevation * Supporters.GeographicalSupporter.FeetByMeters)
            End Get
        End Property

        Private _isCustomStation As Boolean

        ''' <summary>
        ''' This indicates if the weather station object represents one of the standard FS or FSD weather stations or if it was defined by
        ''' the user.
        ''' </summary>
        ''' <value>Is Custom Station</value>
        ''' <returns>Is Custom Station</returns>
        Public Property IsCustomStation As Boolean
            Get
                Return _isCustomStation
            End Get
            Set(value As Boolean)
                _isCustomStation = value
            End Set
        End Property

        Private _isVirtualStation As Boolean

        ''' <summary>
        ''' This indicates if the weather station shall be considered as user defined weather station.
        ''' </summary>
        ''' <value>Is Virtual Station</value>
        ''' <returns>Is Virtual Station</returns>
        Public Property IsVirtualStation As Boolean
            Get
                Return _isVirtualStation
            End Get
            Set(value As Boolean)
                _isVirtualStation = value
            End Set
        End Property

        Private _isMetarStation As Boolean

        ''' <summary>
        ''' This indicates if the weather station is a metar station.
        ''' </summary>
        ''' <value>Is Metar Station</value>
        ''' <returns>Is Metar Station</returns>
        Public Property IsMetarStation As Boolean
            Get
                Return _isMetarStation
            End Get
            Set(value As Boolean)
                _isMetarStation = value
            End Set
        End Property

        Private _metarStationCode As String

        ''' <summary>
        ''' This contains the metar code of a metar station.
        ''' </summary>
        ''' <value>Metar Station Code</value>
        ''' <returns>Metar Station Code</returns>
        Public Property MetarStationCode As String
            Get
                Return _metarStationCode
            End Get
            Set(value As String)
                _metarStationCode = value
            End Set
        End Property

        Private _isSynopticStation As Boolean

        ''' <summary>
        ''' This indicates if the weather station is also a synoptic station for the METAR data.
        ''' </summary>
        ''' <value>Is Synoptic Station</value>
        ''' <returns>Is Synoptic Station</returns>
        Public Property IsSynopticStation As Boolean
            Get
                Return _isSynopticStation
            End Get
            Set(value As Boolean)
                _isSynopticStation = value
            End Set
        End Property

        Private _synopStationCode As String

        ''' <summary>
        ''' This contains the code of a FS metar station code for a synoptic station.
        ''' </summary>
        ''' <value>Synoptic Station Code</value>
        ''' <returns>Synoptic Station Code</returns>
        Public Property SynopStationCode As String
            Get
                Return _synopStationCode
            End Get
            Set(value As String)
                _synopStationCode = value
            End Set
        End Property

        Private _fs9Code As String

        ''' <summary>
        ''' This code is used when the id code of the weather station in the FS9 derivate of MSFSX is different than the code of the
        ''' station.
        ''' </summary>
        ''' <value>FS9Code</value>
        ''' <returns>FS9Code</returns>
        Public Property Fs9Code As String
            Get
                Return _fs9Code
            End Get
            Set(value As String)
                _fs9Code = value
            End Set
        End Property

        Private _espCode As String

        ''' <summary>
        ''' This code is wunder ground is the folder name.
        ''' </summary>
        ''' <value>ESPCode</value>
        ''' <returns>ESPCode</returns>
        Public Property EspCode As String
            Get
                Return _espCode
            End Get
            Set(value As String)
                _espCode = value
            End Set
        End Property

        Private _upperAirWindAndTemperatureReferenceKey As String

        ''' <summary>
        ''' This code identifies the upper air station where the temperature and wind are measured.
        ''' </summary>
        ''' <value>Upper Air Wind and Temperature Reference Key</value>
        ''' <returns>Upper Air Wind and Temperature Reference Key</returns>
        Public Property UpperAirWindAndTemperatureReferenceKey As String
            Get
                Return _upperAirWindAndTemperatureReferenceKey
            End Get
            Set(value As String)
                _upperAirWindAndTemperatureReferenceKey = value
            End Set
        End Property

        Private _upperAirSoundingReferenceKey As String

        ''' <summary>
        ''' This code identifies the weather station for sounding.
        ''' </summary>
        ''' <value>Upper Air Sounding Reference Key</value>
        ''' <returns>Upper Air Sounding Reference Key</returns>
        Public Property UpperAirSoundingReferenceKey As String
            Get
                Return _upperAirSoundingReferenceKey
            End Get
            Set(value As String)
                _upperAirSoundingReferenceKey = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Every string starts as "" so that ToXml and Caption never meet Nothing, and FromXml can
        ''' leave optional codes untouched.
        ''' </summary>
        Sub New()
            Me.Code = ""
            Me.Name = ""
            Me.Latitude = 0.0F
            Me.Longitude = 0.0F
            Me.Elevation = 0
            Me.IsCustomStation = False
            Me.IsVirtualStation = False
            Me.IsMetarStation = False
            Me.MetarStationCode = ""
            Me.IsSynopticStation = False
            Me.SynopStationCode = ""
            Me.Fs9Code = ""
            Me.EspCode = ""
            Me.UpperAirWindAndTemperatureReferenceKey = ""
            Me.UpperAirSoundingReferenceKey = ""
        End Sub

        ''' <summary>
        ''' The attributes code, name, latitude, longitude, elevation, iscustomstation and
        ''' isvirtualstation are required. GetAttribute returns "" for a missing attribute, and
        ''' Convert.ToSingle, ToInt16 and ToBoolean throw a FormatException on "". The metar,
        ''' synoptic, fs9 and esp attributes are optional.
        ''' </summary>
        Friend Shared Function FromXml(pNode As XmlElement) As WeatherStation
            Dim wS = New WeatherStation()

            With wS

                .Code = pNode.GetAttribute("code")
                .Name = pNode.GetAttribute("name")
                ' Coordinates are stored as whole millionths of a degree: "47123456" gives
                ' 47.123456. Single keeps about seven significant digits, so the last digit may
                ' round.
                .Latitude = Convert.ToSingle(pNode.GetAttribute("latitude")) / 1000000.0F
                .Longitude = Convert.ToSingle(pNode.GetAttribute("longitude")) / 1000000.0F
                .Elevation = Convert.ToInt16(pNode.GetAttribute("elevation"))
                .IsCustomStation = Convert.ToBoolean(pNode.GetAttribute("iscustomstation"))
                .IsVirtualStation = Convert.ToBoolean(pNode.GetAttribute("isvirtualstation"))

                If pNode.HasAttribute("ismetarstation") Then
                    .IsMetarStation = Convert.ToBoolean(pNode.GetAttribute("ismetarstation"))

                    ' The metar code is read only when the flag is True, matching ToXml, which
                    ' writes it only then; otherwise the "" from the constructor stays.
                    If .IsMetarStation Then
                        .MetarStationCode = pNode.GetAttribute("metarstationcode")
                    End If
                Else
                    .IsMetarStation = False
                End If

                If pNode.HasAttribute("issynopticstation") Then
                    .IsSynopticStation = Convert.ToBoolean(pNode.GetAttribute("issynopticstation"))

                    If .IsSynopticStation Then
                        .SynopStationCode = pNode.GetAttribute("synopstationcode")
                    End If
                Else
                    .IsSynopticStation = False
                End If

                ' A missing or empty fs9code falls back to Code, so ToXml always writes an
                ' explicit value afterwards. espcode below follows the same rule.
                If (pNode.HasAttribute("fs9code")) AndAlso (pNode.GetAttribute("fs9code").Length > 0) Then
                    wS.Fs9Code = pNode.GetAttribute("fs9code")
                Else
                    wS.Fs9Code = wS.Code
                End If

                If (pNode.HasAttribute("espcode")) AndAlso (pNode.GetAttribute("espcode").Length > 0) Then
                    wS.EspCode = pNode.GetAttribute("espcode")
                Else
                    wS.EspCode = wS.Code
                End If

                ' A missing reference key yields "", because GetAttribute returns an empty string
                ' rather than Nothing.
                .UpperAirWindAndTemperatureReferenceKey = pNode.GetAttribute("upperairwindandtemperaturereferencekey")
                .UpperAirSoundingReferenceKey = pNode.GetAttribute("upperairsoundingreferencekey")
            End With

            Return wS
        End Function

        ''' <summary>
        ''' The inverse of FromXml: coordinates go back to rounded whole millionths, and Booleans
        ''' are written as "True"/"False", which Convert.ToBoolean reads back.
        ''' </summary>
        Public Function ToXml( pDocument As XmlDocument ) As XmlElement Implements ILocation.ToXml
            Dim wsNode = pDocument.CreateElement( "ws" ) 

            With wsNode
                .SetAttribute( "code", Me.Code )
                .SetAttribute( "name", Me.Name )
                .SetAttribute( "latitude", (Me.Latitude * 1000000.0F).ToString( "0" )  ) 
                .SetAttribute( "longitude", (Me.Longitude * 1000000.0F).ToString( "0" ) ) 
                .SetAttribute( "elevation", Me.Elevation.ToString() ) 
                .SetAttribute( "iscustomstation", Me.IsCustomStation.ToString() )
                .SetAttribute( "isvirtualstation", Me.IsVirtualStation.ToString() ) 
                .SetAttribute( "ismetarstation", Me.IsMetarStation.ToString() )
                If Me.IsMetarStation Then
                    .SetAttribute("metarstationcode", Me.MetarStationCode) 
                End If
                .SetAttribute( "issynopticstation", Me.IsSynopticStation.ToString()) 
                If Me.IsSynopticStation Then
                    .SetAttribute("synopstationcode", Me.SynopStationCode) 
                End If
                .SetAttribute( "fs9code", Me.Fs9Code )
                .SetAttribute( "espcode", Me.EspCode )
                .SetAttribute( "upperairwindandtemperaturereferencekey", Me.UpperAirWindAndTemperatureReferenceKey )
                .SetAttribute( "upperairsoundingreferencekey", Me.UpperAirSoundingReferenceKey )
            End With

            Return wsNode
        End Function
 

        ''' <summary>
        ''' This methode returns the next virtual code of a virtual station when compared to the code passed as parameter.
        ''' </summary>
        ''' <param name="pCurrent">Current virtual code</param>
        ''' <returns>Next virtual code</returns>
        Public Shared Function GetNextVirtualCode(ByVal pCurrent As String) As String
            ' Expects a four-character code. The first character is dropped and the result always
            ' starts with "A". The remaining three characters each count 0-9 and then A-Z, and the
            ' last one is incremented first.
            pCurrent = pCurrent.Substring(1)
            pCurrent = pCurrent.Substring(0, 2) & Chr(Asc(pCurrent.Last()) + 1)

            ' In ASCII, ':' follows '9' and '[' follows 'Z', so these cases detect the overflow of
            ' the character just incremented.
            Select Case Asc(pCurrent.Last())
                Case Asc(":")
                    ' A digit 9 moves on to the letter A without a carry: "A129" gives "A12A".
                    Return "A" & pCurrent.Substring(0, 2) & "A"
                Case Asc("[")
                    ' Z wraps to 0 and carries into the middle character: "A12Z" gives "A130".
                    pCurrent = pCurrent.First() & Chr(Asc(pCurrent.Substring(1, 1)) + 1) & "0"

                    Select Case Asc(pCurrent.Substring(1, 1))
                        Case Asc(":")
                            Return "A" & pCurrent.First() & "A0"
                        Case Asc("[")
                            ' The middle character also wrapped, so the carry moves into the first
                            ' character: "A1ZZ" gives "A200".
                            pCurrent = Chr(Asc(pCurrent.First()) + 1) & "00"

                            Select Case Asc(pCurrent.Substring(0, 1))
                                Case Asc(":")
                                    ' "A9ZZ" gives "AA00".
                                    Return "AA00"
                                Case Asc("[")
                                    ' "ZZZ" in the last three positions has no successor.
                                    Throw New Exception("Unable to create new virtual code.")
                            End Select
                    End Select
            End Select

            Return "A" & pCurrent
        End Function


    End Class

End Namespace

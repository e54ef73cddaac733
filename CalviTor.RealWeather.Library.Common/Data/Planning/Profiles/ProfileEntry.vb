Imports System.Xml

Namespace Data.Planning.Profiles

''' <summary>
''' One row of a climb, cruise or descent table. It gives the TAS and vertical speed that apply from
''' FromAltitude up to and including ToAltitude. Only ToAltitude comes from the file; Profile
''' derives FromAltitude from the neighbouring rows.
''' </summary>
Public Class ProfileEntry
    ''' <summary> The lower altitude of the profile entry </summary>
    Private _fromAltitude As Integer
    ''' <summary> The upper altitude of the profile entry </summary>
    Private _toAltitude As Integer
    ''' <summary> The TAS that applies within the altitude range </summary>
    Private _tas As Int16
    ''' <summary> The vertical speed (in feet) that applies within the cruise </summary>
    Private _verticalSpeed As Int16

    Public Sub New()
        Me.FromAltitude = 0
        Me.ToAltitude = 0
        Me.Tas = 0
        Me.VerticalSpeed = 0
    End Sub

    Public Property FromAltitude() As Integer
        Get
            Return _fromAltitude
        End Get
        Set(ByVal Value As Integer)
            _fromAltitude = Value
        End Set
    End Property

    Public Property ToAltitude() As Integer
        Get
            Return _toAltitude
        End Get
        Set(ByVal Value As Integer)
            _toAltitude = Value
        End Set
    End Property

    Public Property Tas() As Int16
        Get
            Return _tas
        End Get
        Set(ByVal Value As Int16)
            _tas = Value
        End Set
    End Property

    Public Property VerticalSpeed() As Int16
        Get
            Return _verticalSpeed
        End Get
        Set(ByVal Value As Int16)
            _verticalSpeed = Value
        End Set
    End Property

    ''' <summary>
    ''' "altitude" must be integer text within Int32 and "tas" within Int16, or Convert throws. "vs"
    ''' is optional and stays 0 when absent. FromAltitude is left at 0 here.
    ''' </summary>
    Friend Shared Function FromXml(ByVal pElement As XmlElement) As ProfileEntry
        Dim profileEntry As New ProfileEntry

        With profileEntry
            .ToAltitude = Convert.ToInt32(pElement.GetAttribute("altitude"))
            .Tas = Convert.ToInt16(pElement.GetAttribute("tas"))
            If pElement.HasAttribute("vs") = True Then
                profileEntry.VerticalSpeed = Convert.ToInt16(pElement.GetAttribute("vs"))
            End If
        End With

        Return (profileEntry)
    End Function

End Class

End Namespace

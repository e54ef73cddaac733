Imports System.Xml

Namespace Data.Planning.Profiles
''' <summary>
''' One altitude band of a performance profile. FromAltitude is filled in by Profile after loading,
''' not read from XML.
''' </summary>
Public Class ProfileEntry

#Region " Properties "
    ''' <summary>
    ''' Starting altitude of profile entry
    ''' </summary>
    Public Property FromAltitude As Integer = 0

    ''' <summary>
    ''' Final altitude of profile entry
    ''' </summary>
    Public Property ToAltitude As Integer = 0

    ''' <summary>
    ''' True airspeed
    ''' </summary>
    Public Property Tas As Short = 0

    ''' <summary>
    ''' Vertical speed (feet per second)
    ''' </summary>
    Public Property VerticalSpeed As Short = 0
#End Region

#Region " Methods / Functions "
    ''' <summary>
    ''' Returns a ProfileEntry object based on an XmlElement object.
    ''' </summary>
    ''' <returns>Returns a new instance of the ProfileEntry class.</returns>
    Friend Shared Function FromXml(ByVal pElement As XmlElement) As ProfileEntry
        ' altitude and tas are required. A missing or non-numeric value makes Convert throw, and a
        ' tas outside the Short range overflows.
        Dim rEntry As ProfileEntry = New ProfileEntry With _
        {
            .ToAltitude = Convert.ToInt32(pElement.GetAttribute("altitude")),
            .Tas = Convert.ToInt16(pElement.GetAttribute("tas"))
        }

        ' vs is optional and stays 0 when absent.
        If pElement.HasAttribute("vs") = True Then rEntry.VerticalSpeed = Convert.ToInt16(pElement.GetAttribute("vs"))

        Return rEntry
    End Function
#End Region

End Class
End Namespace

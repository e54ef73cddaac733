' Builds altitude-banded speed profiles from an XML file whose root holds ascent, descent and
' return sections, each child element becoming one ProfileEntry. The constructor runs Load, which
' fills the three lists and then derives every entry's FromAltitude from the next-lower band in
' the same list. The Find functions then pick, per list, the band covering a given altitude.
Imports System.Xml

Namespace Data.Planning.Profiles
Public Class Profile
#Region " Properties "
    Private ReadOnly Property Ascent As New List(Of ProfileEntry)
    Private ReadOnly Property Descent As New List(Of ProfileEntry)
    Private ReadOnly Property Returns As New List(Of ProfileEntry)
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Creates a new instance of the 'Profile' class.
    ''' </summary>
    ''' <param name="pFilePath">Path of the profile configuration.</param>
    Public Sub New(ByVal pFilePath As String)
        MyBase.New()
        Load(pFilePath)
    End Sub
#End Region

#Region " Methods / Functions "
    ''' <summary>
    ''' Exceptions from reading or parsing the file, or from ProfileEntry.FromXml, propagate out of
    ''' the constructor.
    ''' </summary>
    Private Sub Load(ByVal pFileName As String)
        Dim rDocument As New XmlDocument
        Dim rLower As ProfileEntry = Nothing

        Ascent.Clear()
        Descent.Clear()
        Returns.Clear()

        rDocument.Load(pFileName)

        For Each rElement As XmlNode In rDocument.DocumentElement.ChildNodes
            If rElement.NodeType <> XmlNodeType.Element Then Continue For

            ' Section names match case-insensitively; unknown sections, comments and text nodes
            ' are skipped.
            Select Case CType(rElement, XmlElement).Name.ToLower
                Case "ascent"
                    For Each rSubElement As XmlNode In rElement.ChildNodes
                        If rSubElement.NodeType <> XmlNodeType.Element Then Continue For

                        Ascent.Add(ProfileEntry.FromXml(CType(rSubElement, XmlElement)))
                    Next

                Case "descent"
                    For Each rSubElement As XmlNode In rElement.ChildNodes
                        If rSubElement.NodeType <> XmlNodeType.Element Then Continue For

                        Descent.Add(ProfileEntry.FromXml(CType(rSubElement, XmlElement)))
                    Next

                Case "return"
                    For Each rSubElement As XmlNode In rElement.ChildNodes
                        If rSubElement.NodeType <> XmlNodeType.Element Then Continue For

                        Returns.Add(ProfileEntry.FromXml(CType(rSubElement, XmlElement)))
                    Next

            End Select
        Next

        ' Bands chain upward: ToAltitudes 5000, 10000, 20000 get FromAltitude -99999, 5001, 10001.
        ' Entries sharing a ToAltitude get the same FromAltitude.
        For Each rEntry As ProfileEntry In Ascent
            rLower = FindHigherAltitude(Ascent, rEntry)

            If rLower Is Nothing Then
                rEntry.FromAltitude = -99999
            Else
                rEntry.FromAltitude = rLower.ToAltitude + 1
            End If
        Next

        For Each rEntry As ProfileEntry In Descent
            rLower = FindHigherAltitude(Descent, rEntry)

            If rLower Is Nothing Then
                rEntry.FromAltitude = -99999
            Else
                rEntry.FromAltitude = rLower.ToAltitude + 1
            End If
        Next

        For Each rEntry As ProfileEntry In Returns
            rLower = FindHigherAltitude(Returns, rEntry)

            If rLower Is Nothing Then
                rEntry.FromAltitude = -99999
            Else
                rEntry.FromAltitude = rLower.ToAltitude + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first entry in file order whose ToAltitude is at or above pAltitude, so with
    ''' ascending entries 5000 and 10000, altitude 7000 gives the 10000 band. Above every band it
    ''' returns Nothing.
    ''' </summary>
    Friend Function FindPrimaryEntry(ByVal pAltitude As Integer) As ProfileEntry
        For Each rEntry As ProfileEntry In Ascent
            If pAltitude <= rEntry.ToAltitude Then Return rEntry
        Next

        Return Nothing
    End Function

    Friend Function FindAlternateEntry(ByVal pAltitude As Integer) As ProfileEntry
        For Each rEntry As ProfileEntry In Descent
            If pAltitude <= rEntry.ToAltitude Then Return rEntry
        Next

        Return Nothing
    End Function

    Friend Function FindTertiaryEntry(ByVal pAltitude As Integer) As ProfileEntry
        For Each rEntry As ProfileEntry In Returns
            If pAltitude <= rEntry.ToAltitude Then Return rEntry
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the entry with the greatest ToAltitude strictly below pItem's, or Nothing when pItem
    ''' is lowest. Order in pList does not matter here.
    ''' </summary>
    Private Function FindHigherAltitude(ByVal pList As IEnumerable(Of ProfileEntry), ByVal pItem As ProfileEntry)
        Dim rEntry As ProfileEntry

        Dim rResults As IEnumerable(Of ProfileEntry) = (From qEntry As ProfileEntry In pList Where qEntry.ToAltitude < pItem.ToAltitude Select qEntry).OrderByDescending(Function(x) x.ToAltitude)

        If rResults.Count = 0 Then
            rEntry = Nothing
        Else
            rEntry = rResults.First
        End If

        Return rEntry
    End Function

#End Region

End Class
End Namespace

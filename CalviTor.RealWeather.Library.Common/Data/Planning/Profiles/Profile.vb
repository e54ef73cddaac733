' Reads a performance profile from an XML file into three lists of ProfileEntry, one per flight
' phase, and answers altitude lookups against them. The constructor calls LoadFile. LoadFile
' clears the lists and builds an entry from each child element of the CRUISE, CLIMB or DESCENT
' sections with ProfileEntry.FromXml. It then sets each entry's FromAltitude from the entry just
' below it in the same list, which _SearchClosestHigher finds. The SearchEntryForAltitude
' functions scan a list in file order, so their answers assume the entries are listed by ascending
' altitude.
Imports System.Xml

Namespace Data.Planning.Profiles

Public Class Profile
#Region "Data"
    ''' <summary> The ProfileEntries for the cruise part of the profile. </summary>
    Private _cruiseProfile As New List(Of ProfileEntry)
    ''' <summary> The ProfileEntries for the climb part of the profile. </summary>
    Private _climbProfile As New List(Of ProfileEntry)
    ''' <summary> The ProfileEntries for the descent part of the profile. </summary>
    Private _descentProfile As New List(Of ProfileEntry)
#End Region

#Region "Properties"
    Private ReadOnly Property CruiseProfile() As List(Of ProfileEntry)
        Get
            Return _cruiseProfile
        End Get
    End Property

    Private ReadOnly Property ClimbProfile() As List(Of ProfileEntry)
        Get
            Return _climbProfile
        End Get
    End Property

    Private ReadOnly Property DescentProfile() As List(Of ProfileEntry)
        Get
            Return _descentProfile
        End Get
    End Property
#End Region

    Public Sub New(ByVal pFilePath As String)
        Me.LoadFile(pFilePath)
    End Sub

    Private Sub LoadFile(ByVal pFilePath As String)
        Dim xmlDocument As New XmlDocument
        Dim previousProfileEntry As ProfileEntry = Nothing

        ' Clearing first keeps only this file's entries; XmlDocument.Load throws on a missing or
        ' malformed file.
        Me.CruiseProfile.Clear()
        Me.ClimbProfile.Clear()
        Me.DescentProfile.Clear()

        xmlDocument.Load(pFilePath)

        For Each childNode As XmlNode In xmlDocument.DocumentElement.ChildNodes
            If childNode.NodeType = XmlNodeType.Element Then
                ' Section names match in any letter case; other elements, and non-element nodes
                ' such as comments or whitespace, are skipped at both levels.
                Select Case CType(childNode, XmlElement).Name.ToLower
                    Case "cruise"
                        For Each sChildNode As XmlNode In childNode.ChildNodes
                            If sChildNode.NodeType = XmlNodeType.Element Then
                                Me.CruiseProfile.Add(ProfileEntry.FromXml(CType(sChildNode, XmlElement)))
                            End If
                        Next
                    Case "climb"
                        For Each sChildNode As XmlNode In childNode.ChildNodes
                            If sChildNode.NodeType = XmlNodeType.Element Then
                                Me.ClimbProfile.Add(ProfileEntry.FromXml(CType(sChildNode, XmlElement)))
                            End If
                        Next
                    Case "descent"
                        For Each sChildNode As XmlNode In childNode.ChildNodes
                            If sChildNode.NodeType = XmlNodeType.Element Then
                                Me.DescentProfile.Add(ProfileEntry.FromXml(CType(sChildNode, XmlElement)))
                            End If
                        Next
                End Select
            End If
        Next

        ' Arrange from elements
        For Each lProfileEntry As ProfileEntry In Me.CruiseProfile
            ' FromAltitude is one above the largest ToAltitude below this entry's own, or -99999
            ' for the lowest entry. Example: ToAltitudes 10000, 20000 and 35000 give FromAltitudes
            ' -99999, 10001 and 20001. Two entries sharing a ToAltitude get the same FromAltitude.
            previousProfileEntry = CType(Me._SearchClosestHigher(Me.CruiseProfile, lProfileEntry), ProfileEntry)
            If (previousProfileEntry Is Nothing) Then
                lProfileEntry.FromAltitude = -99999
            Else
                lProfileEntry.FromAltitude = previousProfileEntry.ToAltitude + 1
            End If
        Next

        For Each lProfileEntry As ProfileEntry In Me.ClimbProfile
            previousProfileEntry = CType(Me._SearchClosestHigher(Me.ClimbProfile, lProfileEntry), ProfileEntry)
            If (previousProfileEntry Is Nothing) Then
                lProfileEntry.FromAltitude = -99999
            Else
                lProfileEntry.FromAltitude = previousProfileEntry.ToAltitude + 1
            End If
        Next

        For Each lProfileEntry As ProfileEntry In Me.DescentProfile
            previousProfileEntry = CType(Me._SearchClosestHigher(Me.DescentProfile, lProfileEntry), ProfileEntry)
            If (previousProfileEntry Is Nothing) Then
                lProfileEntry.FromAltitude = -99999
            Else
                lProfileEntry.FromAltitude = previousProfileEntry.ToAltitude + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the first cruise entry, in file order, whose ToAltitude is at or above the altitude.
    ''' FromAltitude is not checked. It returns Nothing when the altitude is above every ToAltitude
    ''' or the list is empty. With ascending entries 10000 and 20000, altitude 15000 gives the 20000
    ''' entry.
    ''' </summary>
    Friend Function SearchEntryForAltitude_CRUISE(ByVal altitude As Integer) As ProfileEntry
        For Each lProfileEntry As ProfileEntry In Me.CruiseProfile
            If (altitude <= lProfileEntry.ToAltitude) Then
                Return (lProfileEntry)
            End If
        Next

        Return (Nothing)
    End Function

    ''' <summary>
    ''' Same rule as the cruise lookup, applied to the climb entries.
    ''' </summary>
    Friend Function SearchEntryForAltitude_CLIMB(ByVal altitude As Integer) As ProfileEntry
        For Each lProfileEntry As ProfileEntry In Me.ClimbProfile
            If (altitude <= lProfileEntry.ToAltitude) Then
                Return (lProfileEntry)
            End If
        Next

        Return (Nothing)
    End Function

    ''' <summary>
    ''' Same rule as the cruise lookup, applied to the descent entries.
    ''' </summary>
    Friend Function SearchEntryForAltitude_DESCENT(ByVal altitude As Integer) As ProfileEntry
        For Each lProfileEntry As ProfileEntry In Me.DescentProfile
            If (altitude <= lProfileEntry.ToAltitude) Then
                Return (lProfileEntry)
            End If
        Next

        Return (Nothing)
    End Function

    ''' <summary>
    ''' Keeps entries whose ToAltitude is strictly below the given entry's and orders them highest
    ''' first, so the first is the nearest lower neighbour; the strict comparison excludes the given
    ''' entry itself.
    ''' </summary>
    Private Function _SearchClosestHigher(ByVal pCollection As IEnumerable(Of ProfileEntry), ByVal pProfileEntry As ProfileEntry) As Object
        Dim previous = (From qEntry In pCollection.Select(Function(qEntry) qEntry) _
                            Where qEntry.ToAltitude < pProfileEntry.ToAltitude _
                            Order By qEntry.ToAltitude Descending)
        ' No entry lies below, which LoadFile treats as the lowest entry of its list.
        If (previous.Count = 0) Then
            Return Nothing
        Else
            Return (previous.First)
        End If
    End Function

End Class

End Namespace

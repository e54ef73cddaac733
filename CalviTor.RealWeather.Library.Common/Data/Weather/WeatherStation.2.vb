' Holds one weather station's identity, position and data-source flags, and converts it to and
' from a Station XML element. ToXml writes the attributes that FromXml reads, with coordinates as
' whole millionths of a degree and flags as True/False text, so an element it writes reads back.
' GetNextVirtualCode is shared and hands out successive Z-prefixed four-character codes.
Imports CalviTor.RealWeather.Library.Common.Utilities

Namespace Data.Weather

	Public Class WeatherStation
        Implements ILocation

        Public Property Code As String = ""
		Public Property Name As String = ""
		Public ReadOnly Property Caption As String
			Get
				' E.g. Name "Pier" and Code "ABCD" give "Pier（ABCD）", with full-width parentheses.
				Return Name & "（" & Code & "）"
			End Get
		End Property

		Public Property Latitude As Single = 0 Implements ILocation.Latitude
		Public Property Longitude As Single = 0 Implements ILocation.Longitude
		Public Property Elevation As Short = 0

		Public ReadOnly Property ElevationFeet As Short
			Get
				' The product is narrowed back to Short with VB rounding.
				Return (Elevation * Supporters.GeographicalSupporter.FeetByMeters)
			End Get
		End Property

		Public Property IsCustomStation As Boolean = False
		Public Property IsVirtualStation As Boolean = False
		Public Property IsMetarStation As Boolean = False

		Public Property MetarStationCode As String = ""

		Public Property IsSynopticStation As Boolean = False

		Public Property SynopStationCode As String = ""

        Public Property Fs9Code As String = ""
        Public Property EspCode As String = ""

        Public Property UpperAirWindAndTemperatureReferenceKey As String = ""
		Public Property UpperAirSoundingReferenceKey As String = ""


		Friend Shared Function FromXml(pNode As Xml.XmlElement) As WeatherStation

			FromXml = New WeatherStation

			With FromXml

				.Code = pNode.GetAttribute("Code")
				.Name = pNode.GetAttribute("Name")
				' Lat and Lon hold millionths of a degree, e.g. "31230000" becomes 31.23. This
				' attribute and the next five are required: a missing one comes back as an empty
				' string, which the Convert calls reject.
				.Latitude = (Convert.ToSingle(pNode.GetAttribute("Lat")) / 1000000.0F)
				.Longitude = (Convert.ToSingle(pNode.GetAttribute("Lon")) / 1000000.0F)
				.Elevation = Convert.ToInt16(pNode.GetAttribute("Elev"))
				.IsCustomStation = Convert.ToBoolean(pNode.GetAttribute("IsCustom"))
				.IsVirtualStation = Convert.ToBoolean(pNode.GetAttribute("IsVirtual"))

				' A missing IsMetar means false, and the lowercase metarstationcode attribute is
				' read only when the flag is true.
				If pNode.HasAttribute("IsMetar") Then
					.IsMetarStation = Convert.ToBoolean(pNode.GetAttribute("IsMetar"))
					If .IsMetarStation Then
						.MetarStationCode = pNode.GetAttribute("metarstationcode")
					End If
				Else
					.IsMetarStation = False
				End If

				If pNode.HasAttribute("IsSynop") Then
					.IsSynopticStation = Convert.ToBoolean(pNode.GetAttribute("IsSynop"))
					If .IsSynopticStation Then
						.SynopStationCode = pNode.GetAttribute("SynopStationCode")
					End If
				Else
					.IsSynopticStation = False
				End If

				'map location code to FS9 code
				If pNode.HasAttribute("Fs9Code") AndAlso pNode.GetAttribute("Fs9Code").Length > 0 Then FromXml.Fs9Code = pNode.GetAttribute("Fs9Code") Else FromXml.Fs9Code = FromXml.Code
				' Like Fs9Code, a missing or empty EspCode falls back to the station Code.
				If pNode.HasAttribute("EspCode") AndAlso pNode.GetAttribute("EspCode").Length > 0 Then FromXml.EspCode = pNode.GetAttribute("EspCode") Else FromXml.EspCode = FromXml.Code

				.UpperAirWindAndTemperatureReferenceKey = pNode.GetAttribute("UpperAirTwdKey")

				.UpperAirSoundingReferenceKey = pNode.GetAttribute("UpperAirSoundingArchiveKey")

			End With

		End Function

		Public Function ToXml(pDocument As Xml.XmlDocument) As Xml.XmlElement

			Dim cElement As Xml.XmlElement = pDocument.CreateElement("Station")

			With cElement
				.SetAttribute("Code", Me.Code)
				.SetAttribute("Name", Me.Name)
				' F0 rounds to whole millionths, the integer form that FromXml divides back.
				.SetAttribute("Lat", (Me.Latitude * 1000000.0F).ToString("F0"))
				.SetAttribute("Lon", (Me.Longitude * 1000000.0F).ToString("F0"))
				.SetAttribute("Elev", Me.Elevation.ToString)
				.SetAttribute("IsCustom", Me.IsCustomStation.ToString)
				.SetAttribute("IsVirtual", Me.IsVirtualStation.ToString)
				.SetAttribute("IsMetar", Me.IsMetarStation.ToString)
				If Me.IsMetarStation Then
					.SetAttribute("metarstationcode", Me.MetarStationCode)
				End If
				.SetAttribute("IsSynop", Me.IsSynopticStation.ToString)
				If Me.IsSynopticStation Then
					.SetAttribute("SynopStationCode", Me.SynopStationCode)
				End If
				.SetAttribute("Fs9Code", Me.Fs9Code)
				.SetAttribute("EspCode", Me.EspCode)
				.SetAttribute("UpperAirTwdKey", Me.UpperAirWindAndTemperatureReferenceKey)
				.SetAttribute("UpperAirSoundingArchiveKey", Me.UpperAirSoundingReferenceKey)
			End With

			Return cElement

		End Function

		''' <summary>
		''' Takes a code like "ZAB9", drops its first character and advances the other three like a
		''' counter, last position first. A digit past 9 becomes A with no carry, and a letter past
		''' Z resets to A and carries left. Char codes 58 and 91 are one past "9" and one past "Z".
		''' </summary>
		Public Shared Function GetNextVirtualCode(pCurrent As String) As String

			Dim cCurrent As String = pCurrent.Substring(1)
			Dim cCode As String = cCurrent

			cCode = cCode.Substring(0, 2) & Chr(Asc(cCode.Last) + 1)

			Select Case Asc(cCode.Last)

				Case 58
					Return "Z" & cCode.Substring(0, 2) & "A"

				' E.g. "ZABZ" gives "ZACA", "ZAZZ" gives "ZBAA" and "Z9ZZ" gives "ZAAA".
				Case 91
					cCode = cCode.First & Chr(Asc(cCode.Substring(1, 1)) + 1) & "A"

					Select Case Asc(cCode.Substring(1, 1))

						Case 58
							Return "Z" & cCode.First & "AA"

						Case 91
							cCode = Chr(Asc(cCode.First) + 1) & "AA"

							Select Case Asc(cCode.Substring(0, 1))

								Case 58
									Return "ZAAA"

								Case 91

									' Reached from "ZZZZ", when no code is left.
									Throw New Exception("有效的实况气象站临时代码已分配完，请联系客服更新代码库！")

							End Select

					End Select

			End Select

			Return "Z" & cCode

		End Function

	End Class


End Namespace

Imports System.Xml
Imports CalviTor.RealWeather.Setup.Ui.Forms


Namespace Global.CalviTor.RealWeather.Setup.Environment
  Public Class CommonConfiguration

#Region "Private fields"
    Private Shared m_Dictionary As New Dictionary(Of String, String)
#End Region

#Region "Internal properties"
    ''' <summary>
    ''' Folder of the setup program: its DataFiles folder holds the dictionaries and its Files
    ''' folder the program files to install.
    ''' </summary>
    Friend Shared ReadOnly Property SetupPath As String
      Get
        Return IO.Path.GetDirectoryName(GetType(CommonConfiguration).Assembly.Location)
      End Get
    End Property
#End Region

#Region "Public class methods"
    ''' <summary>
    ''' Loads the dictionary of the chosen language (MainForm.LanguageKey) from
    ''' DataFiles\Localization_[key].xml: one "text" element per key with the attributes "code"
    ''' and "translation". The texts of the language loaded before are dropped.
    ''' </summary>
    Public Shared Sub LoadDictionary()
      Dim document As New XmlDocument()

      document.Load(IO.Path.Combine(SetupPath, "DataFiles", "Localization_" & MainForm.LanguageKey & ".xml"))
      m_Dictionary.Clear()
      For Each element As XmlElement In document.DocumentElement.GetElementsByTagName("text")
        m_Dictionary(element.GetAttribute("code")) = element.GetAttribute("translation")
      Next
    End Sub

    ''' <summary>
    ''' Replaces each "|key|" with its translation and keeps the text around it, so "<< |Phrase_Back|"
    ''' gives "<< Back". A key missing from the dictionary throws a KeyNotFoundException. Parameters
    ''' fill the "{0}", "{1}", ... of the result.
    ''' </summary>
    Public Shared Function Localize(ByVal pText As String, ByVal pParameters() As String) As String
      Dim parts() As String = pText.Split("|"c)

      ' Every second part stands between two bars and is a key.
      For i As Integer = 1 To parts.Length - 1 Step 2
        parts(i) = m_Dictionary(parts(i))
      Next

      If pParameters Is Nothing Then
        Return String.Concat(parts)
      End If
      Return String.Format(String.Concat(parts), pParameters)
    End Function
#End Region
  End Class
End Namespace

Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Licensing

  ''' <summary>
  ''' The licence of this installation: its file (DataPath\License.xml) holds the serial key and the
  ''' product derivate (edition) id. The service checks them with this machine's id on every weather
  ''' download; nothing here grants anything.
  ''' </summary>
  Public Class License

    Private Shared mSerialKey As String = ""
    Private Shared mProductDerivate As Guid = Guid.Empty

    Private Shared ReadOnly Property LicenseFilePath() As String
      Get
        Return CommonConfiguration.DataPath & "\License.xml"
      End Get
    End Property

    ''' <summary>
    ''' Writes an empty licence file (no serial key, no edition) where none is.
    ''' </summary>
    Public Shared Sub CheckLicenseFile()
      If File.Exists(LicenseFilePath) Then Return
      Directory.CreateDirectory(CommonConfiguration.DataPath)
      Dim lDocument As New XmlDocument
      Dim lElement As XmlElement = lDocument.CreateElement("License")
      lElement.SetAttribute("SerialKey", "")
      lElement.SetAttribute("ProductDerivate", Guid.Empty.ToString)
      lDocument.AppendChild(lElement)
      lDocument.Save(LicenseFilePath)
    End Sub

    Public Shared Sub Load()
      Dim lDocument As New XmlDocument
      lDocument.Load(LicenseFilePath)
      mSerialKey = lDocument.DocumentElement.GetAttribute("SerialKey")
      mProductDerivate = New Guid(lDocument.DocumentElement.GetAttribute("ProductDerivate"))
    End Sub

    Public Shared Function GetProductDerivate() As Guid
      Return mProductDerivate
    End Function

    Public Shared ReadOnly Property SerialKey() As String
      Get
        Return mSerialKey
      End Get
    End Property

    ''' <summary>
    ''' This machine's id: a hash of its name, processor count and operating system, so it stays the
    ''' same from one start to the next.
    ''' </summary>
    Public Shared ReadOnly Property HardwareId() As String
      Get
        Dim lMachine As String = System.Environment.MachineName & "|" & System.Environment.ProcessorCount & "|" & System.Environment.OSVersion.ToString
        Using lSha As SHA1 = SHA1.Create()
          Return BitConverter.ToString(lSha.ComputeHash(Encoding.UTF8.GetBytes(lMachine))).Replace("-", "")
        End Using
      End Get
    End Property

  End Class

End Namespace

' Holds client-wide settings as shared state that starts with defaults from the shared constructor
' and is read from, or written to, attributes of one XML element by Load and Save. It also locates
' the running executable and the simulator's install folder from the registry. Its weather
' callback exports a loaded collection into the engine while holding a lock.
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Client.Engines
Imports System.Xml


Namespace Environment


    Public Class ClientConfiguration
        ''' <summary>
        ''' Gives every setting a default before first use; OnlineUpdateUrls stays Nothing until
        ''' Load or its setter assigns an array.
        ''' </summary>
        Shared Sub New()
            RealismValue = 0
            LastUserDownloadFolder = ""
            LastDownloadedCollectionFilePath = ""
            LastDownloadedUpdateSetupFilePath = ""
            OnlineUpdateUrls = Nothing
            CheckForUpdatesOnStartup = False
        End Sub

#Region "Properties"
        ''' <summary>
        ''' The property exposes only this list reference, so callers cannot replace it but can add
        ''' or remove items; it starts empty.
        ''' </summary>
        Private Shared bw As List(Of String) = New List(Of String)
        Public Shared ReadOnly Property Arguments() As List(Of String)
            Get
                Return bw
            End Get
        End Property


        Private Shared bx As Short
        Public Shared Property RealismValue() As Short
            Get
                Return bx
            End Get
            Set(ByVal value1 As Short)
                bx = value1
            End Set
        End Property

        Private Shared bz As String
        Public Shared Property LastUserDownloadFolder() As String
            Get
                Return bz
            End Get
            Set(ByVal value1 As String)
                bz = value1
            End Set
        End Property

        Private Shared ca As String
        Public Shared Property LastDownloadedCollectionFilePath() As String
            Get
                Return ca
            End Get
            Set(ByVal value1 As String)
                ca = value1
            End Set
        End Property

        Private Shared cb As String
        Public Shared Property LastDownloadedUpdateSetupFilePath() As String
            Get
                Return cb
            End Get
            Set(ByVal value1 As String)
                cb = value1
            End Set
        End Property

        Private Shared cc() As String
        Public Shared Property OnlineUpdateUrls() As String()
            Get
                Return cc
            End Get
            Set(ByVal value1 As String())
                cc = value1
            End Set
        End Property

        Private Shared cd As Boolean
        Public Shared Property CheckForUpdatesOnStartup() As Boolean
            Get
                Return cd
            End Get
            Set(ByVal value1 As Boolean)
                cd = value1
            End Set
        End Property
#End Region

#Region "Callbacks"
        Public Shared Sub WeatherCollectionLoadedCallback(ByVal pCollection As WeatherCollection)
            ' Locks the same object that Export receives, so other code locking on it cannot
            ' interleave with the export; the two engine flags are read at the moment of the call.
            SyncLock FsWeatherEngine.ir
                pCollection.Export(FsWeatherEngine.ir, EngineConfiguration.EnableDataExchange, EspEngineConfiguration.EnableProAtcXSupport)
            End SyncLock
        End Sub
#End Region


#Region "GetPaths"
        Public Shared Function GetExeFileDirectoryPath() As String
            Dim path As String = System.Reflection.Assembly.GetEntryAssembly().Location
            ' Cuts the path at its last backslash, so the result has no trailing separator, e.g.
            ' "C:\Tools\Client.exe" gives "C:\Tools".
            Return path.Substring(0, path.LastIndexOf("\"))
        End Function


        Public Shared Function GetExeFilePath() As String
            Return System.Reflection.Assembly.GetEntryAssembly().Location
        End Function


        Public Shared Function GetFsxPath() As String
            Dim fsxApplicationPath As String = ""

            Try
                ' Walks the registry one key at a time; if a key is missing, OpenSubKey returns
                ' Nothing and the next call throws, which the Catch turns into String.Empty.
                Using softwareKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
                    Using microsoftKey As Microsoft.Win32.RegistryKey = softwareKey.OpenSubKey("Microsoft")
                        Using gamesKey As Microsoft.Win32.RegistryKey = microsoftKey.OpenSubKey("Microsoft Games")
                            Using simulatorKey As Microsoft.Win32.RegistryKey = gamesKey.OpenSubKey("Flight Simulator")
                                Using versionKey As Microsoft.Win32.RegistryKey = simulatorKey.OpenSubKey("10.0")
                                    fsxApplicationPath = CStr(versionKey.GetValue("AppPath"))
                                End Using
                            End Using
                        End Using
                    End Using
                End Using

                ' Ensures a trailing backslash so callers can append a file name directly.
                If Not fsxApplicationPath.EndsWith("\") Then
                    fsxApplicationPath = fsxApplicationPath & "\"
                End If

                Return fsxApplicationPath
            Catch ex As Exception
                ' Any failure, whether a missing key, missing access rights or a missing value,
                ' gives String.Empty rather than an exception.
                Return String.Empty
            End Try
        End Function
#End Region

#Region "Load/Save"
        Public Shared Sub Load(ByVal pXmlElement As XmlElement)
            ' GetAttribute returns an empty string for an absent attribute, which Convert.ToInt16
            ' rejects with a FormatException, so this attribute must hold a number; the same holds
            ' for the Boolean conversion below.
            RealismValue = Convert.ToInt16(pXmlElement.GetAttribute("RealismValue"))
            LastUserDownloadFolder = pXmlElement.GetAttribute("LastUserDownloadFolder")
            LastDownloadedCollectionFilePath = pXmlElement.GetAttribute("LastDownloadedCollectionFilePath")
            LastDownloadedUpdateSetupFilePath = pXmlElement.GetAttribute("LastDownloadedUpdateSetupFilePath")
            ' Splits the stored list on semicolons, e.g. "a;b" gives {"a","b"}, while an empty
            ' attribute gives a one-element array holding an empty string.
            OnlineUpdateUrls = pXmlElement.GetAttribute("OnlineUpdateUrls").Split(";"c)
            CheckForUpdatesOnStartup = Convert.ToBoolean(pXmlElement.GetAttribute("CheckForUpdatesOnStartup"))
        End Sub


        ''' <summary>
        ''' Requires OnlineUpdateUrls to be non-Nothing, since the loop below enumerates it; after
        ''' the shared constructor alone it is still Nothing.
        ''' </summary>
        Public Shared Sub Save(ByVal pXmlElement As XmlElement)
            Dim emptyValue As String = ""
            Dim urlsString As String = ""

            pXmlElement.SetAttribute("RealismValue", RealismValue.ToString)

            For Each url As String In OnlineUpdateUrls
                ' A separator is added only once text exists, so {"a","b"} becomes "a;b", the form
                ' Load splits back apart.
                If urlsString.Length <> 0 Then
                    urlsString &= ";"
                End If
                urlsString &= url
            Next

            pXmlElement.SetAttribute("LastUserDownloadFolder", LastUserDownloadFolder)
            pXmlElement.SetAttribute("LastDownloadedCollectionFilePath", LastDownloadedCollectionFilePath)
            pXmlElement.SetAttribute("LastDownloadedUpdateSetupFilePath", LastDownloadedUpdateSetupFilePath)
            ' Written as an empty attribute; Load never reads it.
            pXmlElement.SetAttribute("Reserved", emptyValue)
            pXmlElement.SetAttribute("OnlineUpdateUrls", urlsString)
            pXmlElement.SetAttribute("CheckForUpdatesOnStartup", CheckForUpdatesOnStartup.ToString)
        End Sub
#End Region
    End Class
End Namespace

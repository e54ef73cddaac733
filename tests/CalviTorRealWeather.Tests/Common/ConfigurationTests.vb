Imports System.Xml
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Common

    ''' <summary>
    ''' Localisation and logging; every test here sets the shared WorkingPath, so they run one at a time.
    ''' </summary>
    <Collection("CommonConfiguration")>
    Public Class ConfigurationTests

        Private ReadOnly _Folder As String = NewFolder()

        Public Sub New()
            CommonConfiguration.WorkingPath = _Folder
            CommonConfiguration.ClearDictionary()
        End Sub

        <Fact>
        Public Sub LocalizesWithParameters()
            File.WriteAllText(Path.Combine(_Folder, "DataFiles", "Localization.xml"),
                "<texts><text code='Hi' translation='Hello %0%'/><text code='Way' translation='Weg'/></texts>")

            Assert.Equal("Hello Sam!", CommonConfiguration.Localize("%Hi%!", "Sam"))
            Assert.Equal("Hello Sam", CommonConfiguration.Localize("%Hi%", {"Sam"}))
            Assert.Equal("Weg 2 of 3", CommonConfiguration.Localize("%Way% {0} of {1}", "2", "3"))
            Assert.Equal("Weg {0}", CommonConfiguration.Localize("%Way% {0}", Nothing))
            Assert.Throws(Of KeyNotFoundException)(Function() CommonConfiguration.Localize("%Nope%"))
        End Sub

        <Fact>
        Public Sub LogsOneEventPerLine()
            CommonConfiguration.RegisterThread("test")
            CommonConfiguration.LogError("failed", New InvalidOperationException("outer", New Exception("inner")), "Cat")
            CommonConfiguration.LogWarning("warned")
            CommonConfiguration.LogInformation("told")
            CommonConfiguration.LogDebug("traced")

            Dim lEvents = File.ReadAllLines(Path.Combine(_Folder, "Logs", "EventLog.xml")).Select(
                Function(q) XElement.Parse(q)).ToList()
            Assert.Equal({"error", "warning", "information", "debug"}, lEvents.Select(Function(q) q.@eventtype))
            Assert.Equal("test", lEvents(0).@thread)
            Assert.Equal("Cat", lEvents(0).@category)
            Assert.Equal("Exception - inner", lEvents(0).Attribute("exceptiontype_1").Value)

            ' Without the Logs folder the event is lost, and the caller goes on.
            CommonConfiguration.WorkingPath = Path.Combine(_Folder, "missing")
            CommonConfiguration.LogInformation("lost")
        End Sub

    End Class

End Namespace

' Shared, process-wide settings and services: the working, data and log paths, a translation table
' that Localize loads on first use, and a thread-naming registry that the log methods read to
' stamp each event. Each of the four log methods builds one XML event element and appends it as a
' single line to EventLog.xml under LogPath while holding LogLock, so lines from concurrent
' threads do not interleave. WorkingPath must be set before the first Localize or log call,
' because DataPath and LogPath are rebuilt from it on every read. Threads that never call
' RegisterThread are logged as "unknown".
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Xml

Namespace Environment

    Public Class CommonConfiguration

#Region "Variables"

        ''' <summary>
        ''' Translation table keyed by code; Nothing means not loaded yet, and
        ''' LocalizationDictionary fills it on first use.
        ''' </summary>
        Private Shared _dictionary As Dictionary(Of String, String) = Nothing
        Private Shared ReadOnly _dictionaryLock As New Object
        ''' <summary>
        ''' Taken as a write lock by every log method, so appends to EventLog.xml happen one at a
        ''' time; it is exposed through LogLock.
        ''' </summary>
        Private Shared _logLock As New Threading.ReaderWriterLockSlim
        ''' <summary>
        ''' Maps ManagedThreadId to the name passed to RegisterThread; read and written only while
        ''' _threadsLock is held.
        ''' </summary>
        Private Shared ReadOnly _threads As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        Private Shared ReadOnly _threadsLock As Threading.ReaderWriterLockSlim = New Threading.ReaderWriterLockSlim()

#End Region

#Region "Properties"

#Region "Public Properties"

        ''' <summary>
        ''' Version of CalviTor RealWeather
        ''' </summary>
        Public Shared Property Version As String = ""

        ''' <summary>
        ''' Working path of the software.
        ''' </summary>
        ''' <value>Working path</value>
        ''' <returns>Working path</returns>
        Public Shared Property WorkingPath As String = ""

        ''' <summary>
        ''' Data path of the software.
        ''' </summary>
        ''' <value>path of the data files.</value>
        ''' <returns>path of the data files.</returns>
        Public Shared ReadOnly Property DataPath As String
            Get
                ' WorkingPath and the result have no trailing backslash: "D:\App" gives
                ' "D:\App\DataFiles", and callers append "\" and the file name.
                Return WorkingPath & "\DataFiles"
            End Get
        End Property

        ''' <summary>
        ''' Path of the log files
        ''' </summary>
        ''' <value>Path of the log files</value>
        ''' <returns>Path of the log files</returns>
        Public Shared ReadOnly Property LogPath As String
            Get
                ' Same rule as DataPath: no trailing backslash, so the log methods append
                ' "\EventLog.xml".
                Return WorkingPath & "\Logs"
            End Get
        End Property

#End Region

#Region "Private Shared Properties"

        ''' <summary>
        ''' Globalization Dictionary
        ''' </summary>
        ''' <value>Globalization Dictionary</value>
        ''' <returns>Globalization Dictionary</returns>
        Private Shared ReadOnly Property LocalizationDictionary As Dictionary(Of String, String)
            Get

                ' The lock ensures that concurrent first readers load the file only once.
                ' _dictionary is assigned before loading because LoadLocalizationDictionary adds
                ' entries straight into the field; if loading throws, that empty or partly filled
                ' table stays and is returned on later reads until ClearDictionary resets it.
                SyncLock _dictionaryLock
                    If _dictionary Is Nothing Then
                        _dictionary = New Dictionary(Of String, String)
                        LoadLocalizationDictionary(DataPath & "\Localization.xml")
                    End If

                    Return _dictionary
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Log File write lock
        ''' </summary>
        ''' <value>Log File write lock</value>
        ''' <returns>Log File write lock</returns>
        Public Shared ReadOnly Property LogLock As Threading.ReaderWriterLockSlim
            Get
                Return _logLock
            End Get
        End Property

        ''' <summary>
        ''' This sets or gets if the program is in runtime mode. This property is used to disable some functionalities when in debug.
        ''' </summary>
        ''' <value>Property to set or get</value>
        ''' <returns>Is in Runtime if true</returns>
        Public Shared Property IsRuntime As Boolean = False

#End Region

#Region "Private Properties"

        Private Shared ReadOnly Property Threads As Dictionary(Of Integer, String)
            Get
                Return _threads
            End Get
        End Property

        Private Shared ReadOnly Property ThreadsLock As Threading.ReaderWriterLockSlim
            Get
                Return _threadsLock
            End Get
        End Property

#End Region

#End Region

#Region "Public Shared Methods"

        ''' <summary>
        ''' Drops the table so the next Localize reloads Localization.xml, which lets changes to the
        ''' file or to WorkingPath take effect.
        ''' </summary>
        Public Shared Sub ClearDictionary()
            _dictionary = Nothing

            Exit Sub
        End Sub

#End Region

#Region "Private Shared Methods"

        Private Shared Sub LoadLocalizationDictionary(ByVal pLocalizationFilename As String)

            Dim document As XmlDocument = Nothing

            document = New XmlDocument()
            ' With no resolver, external DTDs and entities referenced by the file are not fetched.
            document.XmlResolver = Nothing
            document.Load(pLocalizationFilename)

            Dim element As XmlElement = Nothing

            ' Enumerating DocumentElement visits only its direct children; comments, whitespace
            ' and elements other than "text" (matched case-insensitively) are skipped, so text
            ' elements nested deeper are never read.
            For Each node As XmlNode In document.DocumentElement

                Select Case node.NodeType
                    Case XmlNodeType.Element
                        element = CType(node, XmlElement)

                        Select Case element.Name.ToLower()
                            Case "text"
                                ' A missing attribute yields an empty string; a code that appears
                                ' twice makes Add throw ArgumentException, which ends the load and
                                ' keeps the entries added so far.
                                _dictionary.Add(element.GetAttribute("code"), element.GetAttribute("translation"))

                        End Select

                End Select

            Next

            Exit Sub
        End Sub

#End Region

        ''' <summary>
        ''' Each "%key%" is replaced by its translation, and an unknown key throws a
        ''' KeyNotFoundException. Text after an unmatched '%' is dropped. Parameters replace "{0}",
        ''' "{1}"... and "%0%"... placeholders; "%0%" must come from translations, because a literal
        ''' "%0%" in pText would be looked up as key "0". For example, "%Hi%" translated as "Hello %0%"
        ''' with parameters {"Sam"} gives "Hello Sam".
        ''' </summary>
        Public Shared Function Localize(pText As String, ParamArray pParameters() As String) As String
            ' The cast is required: passing the String() unchanged would bind back to this
            ' ParamArray overload and recurse without end.
            Return Localize(pText, CType(pParameters, IEnumerable(Of String)))
        End Function

        Public Shared Function Localize(pText As String, Optional ByVal pParameters As IEnumerable(Of String) = Nothing) As String

            Dim sb As New StringBuilder
            Dim indexText As New StringBuilder
            Dim startLocalisation As Boolean = False

            ' Scanner with two states: outside a key, characters are copied; after a '%',
            ' characters build the key until the closing '%'. Example: "A%x%B" copies "A", appends
            ' the translation of "x", then copies "B".
            For Each c As Char In pText
                If startLocalisation Then
                    If c = "%"c Then
                        startLocalisation = False
                        sb.Append(LocalizationDictionary.Item(indexText.ToString()))
                    Else
                        indexText.Append(c)
                    End If
                Else
                    If c = "%"c Then
                        startLocalisation = True
                        ' Reset so that each key starts empty instead of continuing the previous
                        ' one.
                        indexText.Clear()
                    Else
                        sb.Append(c)
                    End If
                End If
            Next

            Dim result As String = sb.ToString()

            ' Parameters are applied after translation, so placeholders that come from translated
            ' text are filled too. With {"5", "km"}, "{0} %1%" becomes "5 km". A parameter that
            ' itself contains a later placeholder, such as "{1}", is replaced again on the next
            ' pass.
            If Not (pParameters Is Nothing) Then

                For i As Integer = 0 To pParameters.Count - 1
                    result = result.Replace("%" & i.ToString() & "%", pParameters(i)).Replace("{" & i.ToString() & "}", pParameters(i))
                Next

            End If

            Return result
        End Function

#Region "Logging"

        ''' <summary>
        ''' Writes an error event with the message and, for each exception in the InnerException
        ''' chain from the outermost inward, the attributes exceptiontype_N and
        ''' exceptionstacktrace_N; an exception with one inner exception gives _0 and _1.
        ''' </summary>
        Public Shared Sub LogError(pMessage As String, Optional ByVal pException As Exception = Nothing, Optional ByVal pCategory As String = "Common")

            Dim eventLogDocument = New XmlDocument()
            Dim eventLogElement As XmlElement = Nothing
            Dim eventLogFullPath As String = LogPath & "\EventLog.xml"
            Dim eventCounter As Integer = 0
            Dim inner As Exception = pException

            Try
                LogLock.EnterWriteLock()
                ' The element is never added to eventLogDocument, which only serves to create it.
                ' OuterXml yields one self-contained line, so EventLog.xml is a sequence of event
                ' lines rather than a single-rooted XML document.
                eventLogElement = eventLogDocument.CreateElement("event")

                With eventLogElement
                    ' In a custom format, '/' and ':' stand for the current culture's date and
                    ' time separators, so the written text differs between cultures.
                    .SetAttribute("datetime", Now.ToString("yyyy/MM/dd HH:mm:ss:ffff"))
                    .SetAttribute("thread", ThreadName)
                    .SetAttribute("eventtype", "error")
                    .SetAttribute("category", pCategory)
                    .SetAttribute("message", pMessage)

                    Do Until inner Is Nothing

                        ' Memory figures are divided by 1048576 and written as Double text with "
                        ' Mb". GC.GetTotalMemory(True) forces a collection before measuring, and
                        ' its value carries no unit. If several exceptions in the chain are
                        ' OutOfMemoryException, the later ones overwrite these attributes.
                        If TypeOf inner Is OutOfMemoryException Then
                            .SetAttribute("totalphysicalmemory", (My.Computer.Info.TotalPhysicalMemory / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("availablephysicalmemory", (My.Computer.Info.AvailablePhysicalMemory / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("totalvirtualmemory", (My.Computer.Info.TotalVirtualMemory / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("availablevirtualmemory", (My.Computer.Info.AvailableVirtualMemory / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("processworkingset", (Process.GetCurrentProcess().WorkingSet64 / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("processpagedmemorysize", (Process.GetCurrentProcess().PagedMemorySize64 / (1024 * 1024)).ToString() & " Mb")
                            .SetAttribute("gctotawithoutcollect", (GC.GetTotalMemory(True) / (1024 * 1024)).ToString())
                        End If

                        .SetAttribute("exceptiontype_" & eventCounter.ToString(), inner.GetType().Name & " - " & inner.Message)
                        .SetAttribute("exceptionstacktrace_" & eventCounter.ToString(), inner.StackTrace)
                        inner = inner.InnerException
                        eventCounter += 1
                    Loop
                End With

                ' AppendAllText creates EventLog.xml if it is missing, but not the Logs folder.
                IO.File.AppendAllText(eventLogFullPath, eventLogElement.OuterXml & vbCrLf)


            Catch ex As Exception
            Finally
                ' Any failure above, including a missing folder, is swallowed by the empty Catch,
                ' so logging never throws to the caller; Finally releases the lock in every case.
                LogLock.ExitWriteLock()
            End Try

            Exit Sub
        End Sub

        ''' <summary>
        ''' Same layout as LogError with eventtype "warning", but no memory figures are recorded for
        ''' out-of-memory exceptions.
        ''' </summary>
        Public Shared Sub LogWarning(pMessage As String, Optional ByVal pException As Exception = Nothing, Optional pCategory As String = "Common")

            Dim eventLogDocument = New XmlDocument()
            Dim eventLogElement As XmlElement = Nothing
            Dim eventLogFullPath As String = LogPath & "\EventLog.xml"
            Dim eventCounter As Integer = 0
            Dim inner As Exception = pException

            Try
                LogLock.EnterWriteLock()
                eventLogElement = eventLogDocument.CreateElement("event")

                With eventLogElement
                    .SetAttribute("datetime", Now.ToString("yyyy/MM/dd HH:mm:ss:ffff"))
                    .SetAttribute("thread", ThreadName)
                    .SetAttribute("eventtype", "warning")
                    .SetAttribute("category", pCategory)
                    .SetAttribute("message", pMessage)

                    Do Until inner Is Nothing
                        .SetAttribute("exceptiontype_" & eventCounter.ToString(), inner.GetType().Name & " - " & inner.Message)
                        .SetAttribute("exceptionstacktrace_" & eventCounter.ToString(), inner.StackTrace)
                        inner = inner.InnerException
                        eventCounter += 1
                    Loop
                End With

                IO.File.AppendAllText(eventLogFullPath, eventLogElement.OuterXml & vbCrLf)


            Catch ex As Exception

            Finally
                LogLock.ExitWriteLock()
            End Try


            Exit Sub
        End Sub

        ''' <summary>
        ''' Like LogWarning without an exception chain; eventtype is "information".
        ''' </summary>
        Public Shared Sub LogInformation(pMessage As String, Optional pCategory As String = "Common")

            Dim eventLogDocument = New XmlDocument
            Dim eventLogElement As XmlElement = Nothing
            Dim eventLogFullPath As String = LogPath & "\EventLog.xml"

            Try
                LogLock.EnterWriteLock()
                eventLogElement = eventLogDocument.CreateElement("event")

                With eventLogElement
                    .SetAttribute("datetime", Now.ToString("yyyy/MM/dd HH:mm:ss:ffff"))
                    .SetAttribute("thread", ThreadName)
                    .SetAttribute("eventtype", "information")
                    .SetAttribute("category", pCategory)
                    .SetAttribute("message", pMessage)
                End With

                IO.File.AppendAllText(eventLogFullPath, eventLogElement.OuterXml & vbCrLf)


            Catch ex As Exception

            Finally
                LogLock.ExitWriteLock()
            End Try

        End Sub

        ''' <summary>
        ''' Same as LogInformation with eventtype "debug"; nothing here checks IsRuntime, so callers
        ''' decide whether to log.
        ''' </summary>
        Public Shared Sub LogDebug(pMessage As String, Optional pCategory As String = "Common")

            Dim eventLogDocument = New XmlDocument()
            Dim eventLogElement As XmlElement = Nothing
            Dim eventLogFullPath As String = LogPath & "\EventLog.xml"

            Try
                LogLock.EnterWriteLock()
                eventLogElement = eventLogDocument.CreateElement("event")

                With eventLogElement
                    .SetAttribute("datetime", Now.ToString("yyyy/MM/dd HH:mm:ss:ffff"))
                    .SetAttribute("thread", ThreadName)
                    .SetAttribute("eventtype", "debug")
                    .SetAttribute("category", pCategory)
                    .SetAttribute("message", pMessage)
                End With

                IO.File.AppendAllText(eventLogFullPath, eventLogElement.OuterXml & vbCrLf)


            Catch ex As Exception

            Finally
                LogLock.ExitWriteLock()
            End Try

            Exit Sub
        End Sub

        ''' <summary>
        ''' Names the calling thread for log entries; calling again from the same thread replaces
        ''' the earlier name.
        ''' </summary>
        Public Shared Sub RegisterThread(pName As String)

            Dim tid As Integer = Threading.Thread.CurrentThread.ManagedThreadId

            ThreadsLock.EnterWriteLock()

            If Threads.ContainsKey(tid) Then
                Threads(tid) = pName
            Else
                Threads.Add(tid, pName)
            End If

            ThreadsLock.ExitWriteLock()

            Exit Sub
        End Sub

        ''' <summary>
        ''' Returns the calling thread's registered name, or "unknown" if RegisterThread was never
        ''' called on that thread. The log methods call this while holding LogLock, so those locks
        ''' are always taken in the order LogLock, then ThreadsLock.
        ''' </summary>
        Private Shared Function ThreadName() As String

            Dim tid As Integer = Threading.Thread.CurrentThread.ManagedThreadId
            Dim result As String = "unknown"

            ThreadsLock.EnterWriteLock()

            If Threads.ContainsKey(tid) Then
                result = Threads(tid)
            End If

            ThreadsLock.ExitWriteLock()

            Return result
        End Function

#End Region

    End Class

End Namespace

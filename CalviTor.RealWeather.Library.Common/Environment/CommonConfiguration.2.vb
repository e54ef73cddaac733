' Process-wide settings: a lazily loaded term dictionary used by Localize, and XML-line logging
' tagged with per-thread names. WorkingPath must be set first, with a trailing separator, because
' DataPath and LogPath append folder names to it, and both the dictionary load and every log call
' read from them. The four log methods share LogLock, so their appends from different threads do
' not interleave. Each entry's ThreadName is the name that thread gave RegisterThread, looked up
' under ThreadLock.
Imports System.Text

Namespace Environment

    Public Class CommonConfiguration

        Private Shared __Dictionary As Dictionary(Of String, String) = Nothing
        Private Shared ReadOnly __DictionaryLock As New Object

        ''' <summary>
        ''' The dictionary is created before LoadLanguageDictionary runs because that method adds
        ''' straight into the field, and the lock makes the first load happen once. If the load
        ''' throws, the field keeps the partly filled dictionary and later reads do not retry.
        ''' </summary>
        Private Shared ReadOnly Property _Dictionary As Dictionary(Of String, String)
            Get

                SyncLock __DictionaryLock

                    If __Dictionary Is Nothing Then

                        __Dictionary = New Dictionary(Of String, String)
                        LoadLanguageDictionary(DataPath & "langcodes.xml")

                    End If

                    Return __Dictionary

                End SyncLock

            End Get
        End Property

        ''' <summary>
        ''' Held as a write lock by all four log methods; being public, other code can take it too.
        ''' </summary>
        Public Shared ReadOnly Property LogLock As New Threading.ReaderWriterLockSlim

        Private Shared ReadOnly Property _ThreadNames As New Dictionary(Of Integer, String)
        Private Shared ReadOnly Property ThreadLock As New Threading.ReaderWriterLockSlim

        ''' <summary>
        ''' Drops the cached terms so the next key lookup in Localize reloads langcodes.xml from
        ''' DataPath.
        ''' </summary>
        Public Shared Sub ClearDictionary()

            __Dictionary = Nothing

        End Sub

        ''' <summary>
        ''' Only element children of the root named term, in any letter case, are read, taking their
        ''' key and value attributes; comments and other node types are skipped. A repeated key
        ''' makes Dictionary.Add throw, which ends the load.
        ''' </summary>
        Private Shared Sub LoadLanguageDictionary(pPath As String)

            Dim cDocument As Xml.XmlDocument = Nothing
            Dim cElement As Xml.XmlElement = Nothing

            cDocument = New Xml.XmlDocument

            cDocument.Load(pPath)

            For Each cNode As Xml.XmlNode In cDocument.DocumentElement

                Select Case cNode.NodeType

                    Case Xml.XmlNodeType.Element

                        cElement = cNode

                        Select Case cElement.Name.ToLower

                            Case "term"

                                __Dictionary.Add(cElement.GetAttribute("key"), cElement.GetAttribute("value"))

                        End Select

                End Select

            Next

        End Sub


        Public Shared Property Version As String = ""
        Public Shared Property WorkingPath As String = ""

        Public Shared ReadOnly Property DataPath As String
            Get
                Return WorkingPath & "DATA\"
            End Get
        End Property

        Public Shared ReadOnly Property LogPath As String
            Get
                Return WorkingPath & "LOG\"
            End Get
        End Property

        Public Shared Property IsRuntime As Boolean = False

        ''' <summary>
        ''' A "]" opens a term key and the next "]" closes it, replacing the key with its dictionary
        ''' value; all other characters are copied. E.g. "Wind: ]speed]" with term speed mapped to
        ''' "km/h" gives "Wind: km/h". A key missing from the dictionary throws
        ''' KeyNotFoundException, and text after an unclosed "]" is dropped. The dictionary is
        ''' loaded only when a key closes. Placeholders are then filled by position, "&lt;0&lt;"
        ''' with the first parameter, "&lt;1&lt;" with the second.
        ''' </summary>
        Public Shared Function Localize(pText As String, Optional pParameters As IEnumerable(Of String) = Nothing) As String

            Dim cBuilder As New Stringbuilder
            Dim cTermKeyBuilder As New Stringbuilder
            Dim cIsCapturingTermKey As Boolean = False
            Dim cText As String = ""

            For Each [cChar] As Char In pText

                If cIsCapturingTermKey Then

                    Select Case [cChar]

                        Case "]"

                            cIsCapturingTermKey = False

                            cBuilder.Append(_Dictionary(cTermKeyBuilder.ToString))

                        Case Else

                            cTermKeyBuilder.Append([cChar])

                    End Select

                Else

                    Select Case [cChar]

                        Case "]"

                            cIsCapturingTermKey = True

                            cTermKeyBuilder.Clear()

                        Case Else

                            cBuilder.Append([cChar])

                    End Select

                End If

            Next

            cText = cBuilder.ToString

            If pParameters IsNot Nothing Then

                For cIndex As Integer = 0 To pParameters.Count - 1

                    ' Replacement runs after term lookup, so placeholders inside a term's value
                    ' are filled too.
                    cText = cText.Replace("<" & cIndex.ToString & "<", pParameters(cIndex))

                Next

            End If

            Return cText

        End Function

        ''' <summary>
        ''' Appends one Error element as a single line to Log.xml, so the file holds one element per
        ''' line rather than a single-rooted XML document. Exceptions raised inside the Try,
        ''' including a missing LOG folder, are caught and discarded.
        ''' </summary>
        Public Shared Sub LogError(pMessage As String, Optional pException As Exception = Nothing, Optional pCategory As String = "Common")

            Dim cDocument As New Xml.XmlDocument
            Dim cEntry As Xml.XmlElement = Nothing
            Dim cFilePath As String = LogPath & "Log.xml"
            Dim cDepth As Integer = 0
            Dim cException As Exception = pException

            Try

                With LogLock

                    .EnterWriteLock()

                    cEntry = cDocument.CreateElement("Error")

                    With cEntry

                        .SetAttribute("Timestamp", Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                        .SetAttribute("ThreadName", GetThreadName())
                        .SetAttribute("Level", "错误")
                        .SetAttribute("Category", pCategory)
                        .SetAttribute("Message", pMessage)

                        ' Walks the InnerException chain, numbering attributes by depth: the
                        ' passed exception writes EXCEPTION_0 and StackTrace_0, its inner
                        ' exception EXCEPTION_1 and StackTrace_1, and so on.
                        Do Until cException Is Nothing

                            ' Out-of-memory errors add a memory snapshot in megabytes, e.g.
                            ' 8589934592 bytes of physical memory is written as 8192MB.
                            ' GetTotalMemory(True) forces a collection before measuring.
                            If TypeOf cException Is OutOfMemoryException Then

                                .SetAttribute("TotalPhysicalMemory", (My.Computer.Info.TotalPhysicalMemory / 1024 ^ 2).ToString & "MB")
                                .SetAttribute("AvailablePhysicalMemory", (My.Computer.Info.AvailablePhysicalMemory / 1024.0 ^ 2).ToString & "MB")

                                .SetAttribute("TotalVirtualMemory", (My.Computer.Info.TotalVirtualMemory / 1024.0 ^ 2).ToString & "MB")
                                .SetAttribute("AvailableVirtualMemory", (My.Computer.Info.AvailableVirtualMemory / 1024 ^ 2).ToString & "MB")

                                .SetAttribute("ProcessWorkingSet", (Process.GetCurrentProcess.WorkingSet64 / 1024 ^ 2).ToString & "MB")
                                .SetAttribute("ProcessPagedMemorySize", (Process.GetCurrentProcess.PagedMemorySize64 / 1024 ^ 2).ToString & "MB")
                                .SetAttribute("ManagedMemorySize", (System.GC.GetTotalMemory(True) / 1024 ^ 2).ToString)

                            End If

                            .SetAttribute("EXCEPTION_" + cDepth.ToString, cException.GetType.Name & ", " & cException.Message)
                            .SetAttribute("StackTrace_" + cDepth.ToString, cException.StackTrace)

                            cException = cException.InnerException

                            cDepth += 1

                        Loop

                    End With

                    ' The document only creates the element, which is never attached to it; just
                    ' its OuterXml text is written.
                    IO.File.AppendAllText(cFilePath, cEntry.OuterXml & vbCrLf)

                End With

            Catch ex As Exception

            Finally

                ' Runs on every path, so the lock is released even when building or writing the
                ' entry fails.
                LogLock.ExitWriteLock()

            End Try

        End Sub

        ''' <summary>
        ''' Same format as LogError but written as a Warning element, without the memory snapshot.
        ''' </summary>
        Public Shared Sub LogWarning(pMessage As String, Optional pException As Exception = Nothing, Optional pCategory As String = "Common")

            Dim cDocument As New Xml.XmlDocument
            Dim cEntry As Xml.XmlElement = Nothing
            Dim cFilePath As String = LogPath & "Log.xml"
            Dim cDepth As Integer = 0
            Dim cException As Exception = pException

            Try

                With LogLock

                    .EnterWriteLock()

                    cEntry = cDocument.CreateElement("Warning")

                    With cEntry

                        .SetAttribute("Timestamp", Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                        .SetAttribute("ThreadName", GetThreadName())
                        .SetAttribute("Level", "警告")
                        .SetAttribute("Category", pCategory)
                        .SetAttribute("Message", pMessage)

                        Do Until cException Is Nothing

                            .SetAttribute("EXCEPTION_" + cDepth.ToString, cException.GetType.Name & ", " & cException.Message)
                            .SetAttribute("StackTrace_" + cDepth.ToString, cException.StackTrace)

                            cException = cException.InnerException

                            cDepth += 1

                        Loop

                    End With

                    IO.File.AppendAllText(cFilePath, cEntry.OuterXml & vbCrLf)

                End With

            Catch ex As Exception

            Finally

                LogLock.ExitWriteLock()

            End Try

        End Sub

        ''' <summary>
        ''' Info entries carry no exception details.
        ''' </summary>
        Public Shared Sub LogInformation(pMessage As String, Optional pCategory As String = "Common")

            Dim cDocument As New Xml.XmlDocument
            Dim cEntry As Xml.XmlElement = Nothing
            Dim cFilePath As String = LogPath & "Log.xml"

            Try

                With LogLock

                    .EnterWriteLock()

                    cEntry = cDocument.CreateElement("Info")

                    With cEntry

                        .SetAttribute("Timestamp", Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                        .SetAttribute("ThreadName", GetThreadName())
                        .SetAttribute("Level", "信息")
                        .SetAttribute("Category", pCategory)
                        .SetAttribute("Message", pMessage)

                    End With


                    IO.File.AppendAllText(cFilePath, cEntry.OuterXml & vbCrLf)

                End With

            Catch ex As Exception

            Finally

                LogLock.ExitWriteLock()

            End Try

        End Sub

        ''' <summary>
        ''' Writes to Debug.xml instead of Log.xml, still under LogLock.
        ''' </summary>
        Public Shared Sub LogDebug(pMessage As String, Optional pCategory As String = "Common")

            Dim cDocument As New Xml.XmlDocument
            Dim cEntry As Xml.XmlElement = Nothing
            Dim cFilePath As String = LogPath & "Debug.xml"

            Try

                With LogLock

                    .EnterWriteLock()

                    cEntry = cDocument.CreateElement("Trace")

                    With cEntry

                        .SetAttribute("Timestamp", Now.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                        .SetAttribute("ThreadName", GetThreadName())
                        .SetAttribute("Level", "调试")
                        .SetAttribute("Category", pCategory)
                        .SetAttribute("Message", pMessage)

                    End With


                    IO.File.AppendAllText(cFilePath, cEntry.OuterXml & vbCrLf)

                End With

            Catch ex As Exception

            Finally

                LogLock.ExitWriteLock()

            End Try

        End Sub

        ''' <summary>
        ''' Maps the calling thread's managed ID to pName, replacing an earlier name for the same
        ''' ID. It must be called on the thread being named, since the ID comes from the current
        ''' thread.
        ''' </summary>
        Public Shared Sub RegisterThread(pName As String)

            Dim cKey As Integer = Threading.Thread.CurrentThread.ManagedThreadId

            With ThreadLock

                .EnterWriteLock()

                If _ThreadNames.ContainsKey(cKey) Then

                    _ThreadNames(cKey) = pName

                Else

                    _ThreadNames.Add(cKey, pName)

                End If

            End With

            ThreadLock.ExitWriteLock()

        End Sub

        ''' <summary>
        ''' Returns "未知" for a thread that never called RegisterThread. Only the log methods call
        ''' it, while holding LogLock, so the lock order is always LogLock then ThreadLock.
        ''' </summary>
        Private Shared Function GetThreadName() As String

            Dim cKey As Integer = Threading.Thread.CurrentThread.ManagedThreadId
            Dim cName As String = "未知"

            With ThreadLock

                .EnterWriteLock()


                If _ThreadNames.ContainsKey(cKey) Then

                    cName = _ThreadNames(cKey)

                End If

            End With

            ThreadLock.ExitWriteLock()

            Return cName

        End Function

    End Class


End Namespace

Imports System.Threading
Imports CalviTor.RealWeather.Library.Common.Data.Weather

Namespace Engines

    ''' <summary>
    ''' Base of every weather engine. Start runs PerformOperation on thread 0; the engine may add
    ''' further threads (wind, visibility), which all end when thread 0 ends or Stop is called.
    ''' What happens is reported to the IOperationCallbackRecipient handed to Start, from the
    ''' engine's threads, so a window as recipient must marshal the calls to its own thread.
    ''' </summary>
    Public MustInherit Class FsWeatherEngine

#Region "Nested Types"

        ''' <summary>
        ''' Thread ids of an engine; derived engines add their own.
        ''' </summary>
        Public Class ThreadType

            ''' <summary>
            ''' The thread that runs PerformOperation.
            ''' </summary>
            Public Const OperationThread As Byte = 0

        End Class

        ''' <summary>
        ''' A situation sent to the simulator, with its number of cloud layers and the date of the
        ''' collection it came from.
        ''' </summary>
        Public Class SetSituationInfo

            Public Property Situation As WeatherSituation
            Public Property CloudLayerCount As Byte
            Public Property UtcDate As Date

            Public Sub New(pSituation As WeatherSituation, pCloudLayerCount As Byte, pUtcDate As Date)
                Me.Situation = pSituation
                Me.CloudLayerCount = pCloudLayerCount
                Me.UtcDate = pUtcDate
            End Sub

        End Class

#End Region

#Region "Fields"

        ''' <summary>
        ''' Lock shared by all engines and the export of a loaded collection.
        ''' </summary>
        Public Shared ReadOnly ir As New Object

        Private ReadOnly mThreads As New Dictionary(Of Byte, Thread)
        Private mIsStopRequested As Boolean = False
        Private mRecipient As IOperationCallbackRecipient = Nothing
        Private mWeatherCollection As WeatherCollection = Nothing
        Private mIsInitialLoadingCompleted As Boolean = False
        Private mHadSimulatorConnectionError As Boolean = False
        Private mIsSimulatorClosed As Boolean = False
        Private mIsSimulatorNotResponding As Boolean = False
        Private mExceptionMessage As String = ""

        ' What the recipient was last told, so that only changes are reported.
        Private mReportedNearestSituation As WeatherSituation = Nothing
        Private mReportedNearestSituationDistance As Single = -1
        Private mReportedSituations As New Dictionary(Of String, WeatherSituation)

#End Region

#Region "Properties"

        Public MustOverride ReadOnly Property EngineName As String
        Public MustOverride ReadOnly Property EngineMode As String
        Public MustOverride ReadOnly Property SimulatorName As String

        ''' <summary>
        ''' Gets whether the engine keeps NearestSituation up to date.
        ''' </summary>
        Public Overridable ReadOnly Property ProvidesNearestSituation As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The key of the simulator the engine connects to (e.g. "Fs9", "P3DV5.4").
        ''' </summary>
        Public Property SimulatorKey As String = ""

        Public Property OperationMode As EngineOperationMode = EngineOperationMode.FileMode

        ''' <summary>
        ''' With command-line arguments (autostart), connecting is retried until this time.
        ''' </summary>
        Public Property AutostartTimeOut As Date = Date.MinValue

        ''' <summary>
        ''' When the next collection is due in dynamic download mode; set by the engine when it runs.
        ''' </summary>
        Public Property NextDownloadDate As Date = Date.MaxValue

        ''' <summary>
        ''' The collection whose situations the engine sets; a new one is reported to the recipient.
        ''' </summary>
        Public Property WeatherCollection As WeatherCollection
            Get
                Return Me.mWeatherCollection
            End Get
            Set(value As WeatherCollection)
                Me.mWeatherCollection = value
                If Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyWeatherCollectionChanged(value)
            End Set
        End Property

        ''' <summary>
        ''' The situations set in the simulator, by station code. Also the lock for changing them.
        ''' </summary>
        Public ReadOnly Property SituationsSet As New Dictionary(Of String, SetSituationInfo)

        Public Property NearestSituation As WeatherSituation = Nothing

        ''' <summary>
        ''' The distance of NearestSituation from the aircraft, in NM.
        ''' </summary>
        Public Property NearestSituationDistance As Single = 0

        ''' <summary>
        ''' Set to False when the engine begins a complete set of situations and to True when it is
        ''' done; each is reported.
        ''' </summary>
        Public Property IsInitialLoadingCompleted As Boolean
            Get
                Return Me.mIsInitialLoadingCompleted
            End Get
            Set(value As Boolean)
                Me.mIsInitialLoadingCompleted = value
                If value Then
                    Me.ReportChanges()
                    If Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyInitialWeatherSetCompleted()
                ElseIf Me.mRecipient IsNot Nothing Then
                    Me.mRecipient.NotifyInitialWeatherSetStarted()
                End If
            End Set
        End Property

        Public Property HadSimulatorConnectionError As Boolean
            Get
                Return Me.mHadSimulatorConnectionError
            End Get
            Set(value As Boolean)
                Me.mHadSimulatorConnectionError = value
                If value AndAlso Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyConnectionFailed()
            End Set
        End Property

        ''' <summary>
        ''' Set when the simulator quits: the engine is asked to stop and the recipient is told.
        ''' </summary>
        Public Property IsSimulatorClosed As Boolean
            Get
                Return Me.mIsSimulatorClosed
            End Get
            Set(value As Boolean)
                Me.mIsSimulatorClosed = value
                If value Then
                    Me.mIsStopRequested = True
                    If Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyFlightSimulatorClosed()
                End If
            End Set
        End Property

        Public Property IsSimulatorNotResponding As Boolean
            Get
                Return Me.mIsSimulatorNotResponding
            End Get
            Set(value As Boolean)
                Me.mIsSimulatorNotResponding = value
                If value AndAlso Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyFlightSimulatorNotResponding()
            End Set
        End Property

        ''' <summary>
        ''' The message of the error that ended the engine.
        ''' </summary>
        Public Property ExceptionMessage As String
            Get
                Return Me.mExceptionMessage
            End Get
            Set(value As String)
                Me.mExceptionMessage = value
                If Me.mRecipient IsNot Nothing Then Me.mRecipient.NotifyException(value)
            End Set
        End Property

#End Region

#Region "Start and Stop"

        ''' <summary>
        ''' Starts the engine on its own thread; an engine is started once. WeatherCollection,
        ''' OperationMode and, for autostart, AutostartTimeOut are set before.
        ''' </summary>
        Public Sub Start(pRecipient As IOperationCallbackRecipient)
            Dim lThread As New Thread(AddressOf Me.PerformOperation)

            Me.mRecipient = pRecipient
            ' Thread 0 may own the window that receives the simulator's messages.
            lThread.SetApartmentState(ApartmentState.STA)
            Me.AddThread(ThreadType.OperationThread, lThread, False)
            Me.StartThread(ThreadType.OperationThread)
        End Sub

        ''' <summary>
        ''' Asks every thread of the engine to stop and returns when all have ended.
        ''' </summary>
        Public Sub [Stop]()
            Dim lThreads As List(Of Thread)

            Me.mIsStopRequested = True
            SyncLock Me.mThreads
                lThreads = Me.mThreads.Values.ToList
            End SyncLock
            For Each lThread As Thread In lThreads
                ' Messages keep flowing meanwhile, so a recipient may Invoke onto this thread.
                Do While lThread.IsAlive
                    Windows.Forms.Application.DoEvents()
                    lThread.Join(100)
                Loop
            Next
        End Sub

#End Region

#Region "Threads"

        ''' <summary>
        ''' Represents the actual process of an engine; it runs on thread 0 until
        ''' IsThreadRequestedToStop(0) and ends with NotifyStoppedThread(0).
        ''' </summary>
        Protected MustOverride Sub PerformOperation()

        Protected Sub AddThread(pId As Byte, pThread As Thread, pIsBackground As Boolean)
            pThread.IsBackground = pIsBackground
            SyncLock Me.mThreads
                Me.mThreads(pId) = pThread
            End SyncLock
        End Sub

        ''' <summary>
        ''' Starts an added thread; pParameter goes to a thread procedure that takes one.
        ''' </summary>
        Protected Sub StartThread(pId As Byte, Optional pParameter As Object = Nothing)
            If pParameter Is Nothing Then
                Me.mThreads(pId).Start()
            Else
                Me.mThreads(pId).Start(pParameter)
            End If
        End Sub

        ''' <summary>
        ''' Asked by each thread once a cycle. Thread 0 asks once a pass of its loop, when the
        ''' changes of the pass are reported.
        ''' </summary>
        Protected Function IsThreadRequestedToStop(pId As Byte) As Boolean
            If pId = ThreadType.OperationThread Then Me.ReportChanges()
            Return Me.mIsStopRequested
        End Function

        ''' <summary>
        ''' Called by a thread as it ends; when thread 0 ends, the other threads are asked to stop.
        ''' </summary>
        Protected Sub NotifyStoppedThread(pId As Byte)
            If pId = ThreadType.OperationThread Then Me.mIsStopRequested = True
        End Sub

#End Region

#Region "Weather"

        ''' <summary>
        ''' Gets whether every situation set in the simulator comes from the current collection, so
        ''' that nothing newer needs to be set.
        ''' </summary>
        Protected Function AreSetSituationsCurrent() As Boolean
            SyncLock Me.SituationsSet
                Return Me.SituationsSet.Values.All(Function(qInfo) qInfo.UtcDate >= Me.WeatherCollection.CollectionDate)
            End SyncLock
        End Function

        ''' <summary>
        ''' Has the engine set all situations around the aircraft again on its next pass.
        ''' </summary>
        Public Sub RefreshWeather()
            Me.mIsInitialLoadingCompleted = False
        End Sub

        ''' <summary>
        ''' Tells the recipient about a changed set of situations and a changed nearest situation.
        ''' </summary>
        Private Sub ReportChanges()
            Dim lSituations As Dictionary(Of String, SetSituationInfo)
            Dim lNearestSituation As WeatherSituation = Me.NearestSituation
            Dim lInfo As SetSituationInfo = Nothing

            If Me.mRecipient Is Nothing Then Exit Sub

            SyncLock Me.SituationsSet
                lSituations = New Dictionary(Of String, SetSituationInfo)(Me.SituationsSet)
            End SyncLock
            If lSituations.Count <> Me.mReportedSituations.Count OrElse lSituations.Any(Function(qEntry) Not Me.mReportedSituations.ContainsKey(qEntry.Key) OrElse Me.mReportedSituations(qEntry.Key) IsNot qEntry.Value.Situation) Then
                Me.mReportedSituations = lSituations.ToDictionary(Function(qEntry) qEntry.Key, Function(qEntry) qEntry.Value.Situation)
                Me.mRecipient.NotifyWeatherSetSituationsChanged(lSituations)
            End If

            If lNearestSituation IsNot Nothing AndAlso (lNearestSituation IsNot Me.mReportedNearestSituation OrElse Me.NearestSituationDistance <> Me.mReportedNearestSituationDistance) Then
                Me.mReportedNearestSituation = lNearestSituation
                Me.mReportedNearestSituationDistance = Me.NearestSituationDistance
                If lSituations.TryGetValue(lNearestSituation.Station.Code, lInfo) Then
                    Me.mRecipient.NotifyNearestWeatherSituationChanged(lNearestSituation, Me.NearestSituationDistance, lInfo.UtcDate)
                Else
                    Me.mRecipient.NotifyNearestWeatherSituationChanged(lNearestSituation, Me.NearestSituationDistance, Me.WeatherCollection.CollectionDate)
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace

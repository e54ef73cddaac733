' Shows the product version while the splash is loading, then runs the whole client startup from
' the Shown handler before handing control to MainForm. That handler registers the thread and the
' weather callback, sets the working directory, loads configuration and rotates a large log file.
' It then resolves a clash with another running copy and loads the license. Next it accepts
' command-line arguments, fetches update URLs and sets up localization. Last, it creates and shows
' MainForm and passes this splash to it.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports CalviTor.RealWeather.Library.Common.Data.Weather
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Library.Common.Supporters
Imports CalviTor.RealWeather.Library.Client.Licensing
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Client.Supporters

Namespace Forms
Public Class SplashForm

#Region "Properties"

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="SplashForm" /> class.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Handles the Load event of the SplashForm control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub SplashForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim v As Version = My.Application.Info.Version
        ' The build is padded to three digits, so version 2.5.7 becomes "2.5.007".
        CommonConfiguration.Version = v.Major & "." & v.Minor & "." & v.Build.ToString("000")
        VersionLabel.Text = "Version " & CommonConfiguration.Version
        UiSupporter.ScaleForm(Me)
    End Sub

    ''' <summary>
    ''' Handles the Shown event of the SplashForm control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub SplashForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim mainWindow As MainForm = Nothing
        Dim message As String = [String].Empty

        Me.Cursor = Cursors.WaitCursor

        ' Processing pending messages lets the splash paint before the blocking work below, and
        ' the pause keeps it visible for about a second.
        Application.DoEvents()
        Thread.Sleep(1000)

        CommonConfiguration.RegisterThread("ISS")
        WeatherCollection.RegisterCallback(AddressOf ClientConfiguration.WeatherCollectionLoadedCallback)

        ' Set the working path. Windows gives the folder as "file:\C:\...", Mono as "file:/...".
        CommonConfiguration.WorkingPath =
            Path.GetDirectoryName(
                Assembly.GetExecutingAssembly().CodeBase).Replace(
                "file:\", [String].Empty).Replace("file:", [String].Empty)
        ' Making the executable's folder the process current directory lets relative paths resolve
        ' there for the rest of startup.
        Directory.SetCurrentDirectory(CommonConfiguration.WorkingPath)

        ' Load the default resource strings
        MainForm.InitializeConfiguration()

        CommonConfiguration.IsRuntime = True
        ' A log over 20 MiB (20,971,520 bytes) is renamed to AEW_ plus the year (four digits),
        ' two-digit month and day, an underscore, and the two-digit hour and minute, so a fresh
        ' log can start.
        If File.Exists(CommonConfiguration.LogPath & "\AEW.log") AndAlso _
           New FileInfo(CommonConfiguration.LogPath & "\AEW.log").Length > (1024 * 1024) * 20 Then
            File.Move(CommonConfiguration.LogPath & "\AEW.log",
                CommonConfiguration.LogPath & "\AEW_" & Now.Year.ToString("00") & _
                Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & _
                Now.Hour.ToString("00") & Now.Minute.ToString("00") & ".log")
        End If

        ' The check waits five seconds once before deciding, so a copy that is just exiting is not
        ' reported. Answering Yes kills the other copies, and answering No ends this process at
        ' once.
        If CheckForRunningInstance(True) Then
            Me.Cursor = Cursors.Default
            If MessageBox.Show(CommonConfiguration.Localize("DoYouWishKillOtherProcess", Nothing),
                               CommonConfiguration.Localize("Attention", Nothing),
                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = _
                DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                KillOtherProcess()
            Else
                End
            End If
        End If

        License.CheckLicenseFile()
        License.Load()

        If My.Application.CommandLineArgs IsNot Nothing AndAlso My.Application.CommandLineArgs.Count > 0 Then
            ' Arguments are taken only when there are exactly five. Any other count shows an error
            ' and adds none of them.
            If My.Application.CommandLineArgs.Count <> 5 Then
                MessageBox.Show(CommonConfiguration.Localize("CommandLinesArgsNotValid", Nothing), CommonConfiguration.Localize("ErrorWhileParameterProcessing", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                For Each arg As String In My.Application.CommandLineArgs
                    ClientConfiguration.Arguments.Add(arg)
                Next
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The product property is split on semicolons into the URL list. A failure is only
            ' logged, and startup goes on without changing that list.
            ClientConfiguration.OnlineUpdateUrls = WebApiSupporter.GetProductProperty("OnlineUpdateUrls", "").Split(New Char() {";"c})
        Catch ex As Exception
            CommonConfiguration.LogWarning("OnlineUpdateUrls could not be retrieved.", ex)
        End Try
        MainForm.InitializeLocalization()

        mainWindow = New MainForm()
        ' The startup update check is skipped whenever command-line arguments were stored.
        If ClientConfiguration.Arguments.Count = 0 AndAlso ClientConfiguration.CheckForUpdatesOnStartup Then
            mainWindow.CheckForUpdates(True)
        End If

        mainWindow.Show()
        mainWindow.AttachSplashScreen(Me)
    End Sub

    ''' <summary>
    ''' Checks for running application instance.
    ''' </summary>
    ''' <param name="waitForExit">if set to <c>true</c> [wait for exit].</param>
    ''' <returns></returns>
    Private Function CheckForRunningInstance(waitForExit As Boolean) As Boolean
        ' Looks for any other process with the same name. With waitForExit it sleeps five seconds
        ' at the first match and rechecks once without waiting, returning True only if one is
        ' still there. It returns False when no other copy is found.
        Dim currentProcess As Process = Process.GetCurrentProcess()
        For Each proc As Process In Process.GetProcessesByName(currentProcess.ProcessName)
            If proc.Id <> currentProcess.Id Then
                If waitForExit Then
                    Thread.Sleep(5000)
                    Return CheckForRunningInstance(False)
                Else
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Kills the other process.
    ''' </summary>
    Private Sub KillOtherProcess()
        ' Kills every process sharing this process name except the current one.
        Dim currentProcess As Process = Process.GetCurrentProcess()
        For Each proc As Process In Process.GetProcessesByName(currentProcess.ProcessName)
            If proc.Id <> currentProcess.Id Then
                proc.Kill()
            End If
        Next
    End Sub

#End Region
End Class
End Namespace

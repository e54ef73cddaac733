Imports System.Reflection
Imports System.Windows.Forms
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Client.Licensing
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Tests.Common

Namespace Client

    ''' <summary>
    ''' The client program as its start leaves it: the data files shipped with it in a
    ''' scratch working folder, its configuration and licence loaded, and the main window shown (its Shown event takes the arguments).
    ''' </summary>
    Friend NotInheritable Class ClientHost
        Implements IDisposable

        Public ReadOnly Window As MainForm

        ''' <summary>
        ''' pSetUp runs once the configuration is loaded, before the window shows.
        ''' </summary>
        Public Sub New(Optional pArguments As String() = Nothing, Optional pSetUp As Action = Nothing)
            Dim lVersion As Version = GetType(MainForm).Assembly.GetName.Version
            CommonConfiguration.Version = lVersion.Major & "." & lVersion.Minor & "." & lVersion.Build.ToString("000")
            CommonConfiguration.WorkingPath = NewFolder()
            For Each lFile As String In {"Configuration.xml", "Localization.xml"}
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DataFiles", lFile), Path.Combine(CommonConfiguration.DataPath, lFile))
            Next
            ' As at a first start: an empty list in the file keeps the value other tests left.
            Fs9EngineConfiguration.SecondaryNetworkBridges = Nothing
            EspEngineConfiguration.SecondaryNetworkBridges = Nothing
            MainForm.InitializeConfiguration()
            CommonConfiguration.IsRuntime = True
            License.CheckLicenseFile()
            License.Load()
            ClientConfiguration.Arguments.Clear()
            If pArguments IsNot Nothing Then ClientConfiguration.Arguments.AddRange(pArguments)
            If pSetUp IsNot Nothing Then pSetUp()
            Window = New MainForm()
            Window.Show()
            Application.DoEvents()
        End Sub

        Public Shared ReadOnly Property ConfigurationFile As String
            Get
                Return Path.Combine(CommonConfiguration.DataPath, "Configuration.xml")
            End Get
        End Property

        ''' <summary>
        ''' The panel the window shows.
        ''' </summary>
        Public ReadOnly Property ShownPanel As Control
            Get
                Return Window.ContentPnl.Controls.Cast(Of Control).Single(Function(qPanel) qPanel.Visible)
            End Get
        End Property

        ''' <summary>
        ''' The title of the situation panel, which names the station shown.
        ''' </summary>
        Public ReadOnly Property SituationTitle As String
            Get
                Return Window.SituationPnl.Controls.Find("lblTitle", True).Single.Text
            End Get
        End Property

        Public Shared Sub Click(pLink As LinkLabel)
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pLink, {New LinkLabelLinkClickedEventArgs(pLink.Links(0))})
        End Sub

        ''' <summary>
        ''' Lets the window handle its messages (the engine's reports) until the condition holds.
        ''' </summary>
        Public Shared Function WaitUntil(pCondition As Func(Of Boolean)) As Boolean
            Dim lEnd As Date = Now.AddSeconds(60)
            Do Until pCondition()
                If Now > lEnd Then Return False
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Return True
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Window.Close()
            Window.Dispose()
            CommonConfiguration.IsRuntime = False
            ClientConfiguration.Arguments.Clear()
        End Sub

    End Class

    ''' <summary>
    ''' Answers the message boxes (and closes the dialogs of the given type) that show meanwhile, and
    ''' keeps their texts.
    ''' </summary>
    Friend NotInheritable Class Dialogs
        Implements IDisposable

        Private WithEvents mTimer As New Timer With {.Interval = 100}
        Private ReadOnly mAnswer As DialogResult
        Private ReadOnly mDialogType As String
        Public ReadOnly Texts As New List(Of String)

        Public Sub New(Optional pAnswer As DialogResult = DialogResult.OK, Optional pDialogType As String = "MessageBoxForm")
            mAnswer = pAnswer
            mDialogType = pDialogType
            mTimer.Start()
        End Sub

        Private Sub Answer() Handles mTimer.Tick
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(qForm) qForm.GetType.Name = mDialogType AndAlso qForm.Visible).ToList
                Dim lText As FieldInfo = lForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Texts.Add(If(lText Is Nothing, lForm.Text, CStr(lText.GetValue(lForm))))
                lForm.DialogResult = mAnswer
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Dispose()
        End Sub

    End Class

End Namespace

Imports CalviTor.RealWeather.Setup.Environment

Namespace Forms
  ''' <summary>
  ''' Wizard that switches between step panels. The shared properties hold the choices made in one
  ''' step for the later ones.
  ''' </summary>
  Public Class MainForm

#Region "  Fields "

    Private Shared m_InstallationPath As String = ""

#End Region

#Region "  Properties "

    Friend Shared Property LanguageKey As String = ""

    Friend Shared Property ChangeLogKey As String = ""

    Friend Shared Property IsUpdateInstallation As Boolean = False

    Friend Shared Property InstallationPath As String
      Get
        Return m_InstallationPath
      End Get
      Set(value As String)
        m_InstallationPath = value
        ' Removes one trailing backslash only, so "C:\Sim\" is stored as "C:\Sim". A value of
        ' Nothing throws here.
        If m_InstallationPath.EndsWith("\") Then
          m_InstallationPath = m_InstallationPath.Substring(0, m_InstallationPath.Length - 1)
        End If
      End Set
    End Property

    Friend Shared Property InstallForFsxP3d As Boolean = False

    Friend Shared Property InstallForFs9 As Boolean = False

#End Region

#Region "  Methods "

    Private Sub DisplayContentPanel(pPanel As Control)
      ' Hides every step panel so only pPanel is shown; a new panel must be added to this list.
      LanguagePnl.Visible = False
      ChooseLocationPnl.Visible = False
      ChangeLogPnl.Visible = False
      InstallPnl.Visible = False
      FinishedPnl.Visible = False
      LicensePnl.Visible = False
      SimulatorPnl.Visible = False
      LicenseWarningPnl.Visible = False

      ' Position and size the panel.
      pPanel.Left = 15
      pPanel.Top = 15
      ' The panel fills the client area less 15 pixels on each side; with the designer size of 624
      ' x 442 that is 594 x 412.
      pPanel.Width = ClientRectangle.Width - 30
      pPanel.Height = ClientRectangle.Height - 30
      pPanel.Visible = True
    End Sub

    Public Sub SetStatusWorking()
      Me.Cursor = Cursors.WaitCursor
      InstallPnl.Cursor = Cursors.WaitCursor
    End Sub

    Public Sub SetStatusReady()
      Me.Cursor = Cursors.Default
      InstallPnl.Cursor = Cursors.Default
    End Sub

    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
      ' Show the version number in the title.
      Dim lAppVersion As Version = My.Application.Info.Version
      ' The build is padded to three digits, so 2.1 build 7 reads " (Version 2.1 Build #007)".
      Me.Text &= " (Version " & lAppVersion.Major & "." & lAppVersion.Minor & " Build #" & lAppVersion.Build.ToString("000") & ")"

      ' An updater passes the language key first and the installation path second; both arguments
      ' are required once any is given.
      If My.Application.CommandLineArgs.Count = 0 Then
        IsUpdateInstallation = False
        DisplayContentPanel(LanguagePnl)
      Else
        IsUpdateInstallation = True
        LanguageKey = My.Application.CommandLineArgs.Item(0)
        Select Case LanguageKey
          ' Only German has its own change log; "fr" and any other key use the English one.
          Case "de"
            ChangeLogKey = "de"
          Case Else
            ChangeLogKey = "en"
        End Select

        ' Load the dictionaries for feedback messages.
        CommonConfiguration.LoadDictionary()

        ' Set the installation path submitted be the parent process.
        InstallationPath = My.Application.CommandLineArgs.Item(1)

        ' Go to the license panel.
        LicensePnl.Initialize()
        DisplayContentPanel(LicensePnl)
      End If
    End Sub

    Private Sub LanguagePnl_NextClicked() Handles LanguagePnl.NextClicked
      ' Go to the choose location panel.
      ChooseLocationPnl.Initialize()
      DisplayContentPanel(ChooseLocationPnl)
    End Sub

    Private Sub ChooseLocationPnl_BackClicked() Handles ChooseLocationPnl.BackClicked
      ' Go to the language panel.
      DisplayContentPanel(LanguagePnl)
    End Sub

    Private Sub ChooseLocationPnl_NextClicked() Handles ChooseLocationPnl.NextClicked
      ' Go to the license panel.
      LicensePnl.Initialize()
      DisplayContentPanel(LicensePnl)
    End Sub

    Private Sub LicensePnl_BackClicked() Handles LicensePnl.BackClicked
      ' Go back to the choose location panel.
      DisplayContentPanel(ChooseLocationPnl)
    End Sub

    Private Sub LicensePnl_NextClicked() Handles LicensePnl.NextClicked
      ' Go to the change log panel.
      ChangeLogPnl.Initialize()
      DisplayContentPanel(ChangeLogPnl)
    End Sub

    Private Sub ChangeLogPnl_BackClicked() Handles ChangeLogPnl.BackClicked
      ' Go to the license panel.
      DisplayContentPanel(LicensePnl)
    End Sub

    Private Sub ChangeLogPnl_NextClicked() Handles ChangeLogPnl.NextClicked
      ' Go to the install panel.
      InstallPnl.Initialize()
      ' The install panel is shown before copying starts; the finished panel follows only when
      ' Install returns True, otherwise the wizard stays here.
      DisplayContentPanel(InstallPnl)

      ' Install the files.
      If InstallPnl.Install = True Then
        ' Go to the Finished panel
        FinishedPnl.Initialize()
        DisplayContentPanel(FinishedPnl)
      End If
    End Sub

    Private Sub LicenseWarningPnl_BackClicked() Handles LicenseWarningPnl.BackClicked
      ' Go to the ChangeLogPanel.
      DisplayContentPanel(ChangeLogPnl)
    End Sub

    Private Sub LicenseWarningPnl_NextClicked() Handles LicenseWarningPnl.NextClicked
      ' Go to the SimulatorPanel.
      SimulatorPnl.Initialize()
      DisplayContentPanel(SimulatorPnl)
    End Sub

    Private Sub SimulatorPnl_BackClicked() Handles SimulatorPnl.BackClicked
      ' Go to the change log panel.
      DisplayContentPanel(ChangeLogPnl)
    End Sub

    Private Sub SimulatorPnl_InstallClicked() Handles SimulatorPnl.InstallClicked
      ' Go to the install panel.
      InstallPnl.Initialize()
      DisplayContentPanel(InstallPnl)

      ' Install CalviTor Real Weather files.
      If InstallPnl.Install() = True Then
        ' Go to the Finished panel.
        FinishedPnl.Initialize()
        DisplayContentPanel(FinishedPnl)
      End If
    End Sub

#End Region

  End Class

End Namespace

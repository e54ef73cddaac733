' Setup wizard page for choosing an installation folder: Initialize fills localized captions and a
' default path, Browse replaces the path from a folder dialog, and Next publishes it to
' MainForm.InstallationPath before raising NextClicked.
Imports CalviTor.RealWeather.Setup.Ui.Forms

Namespace Controls.Panels
Public Class ChooseLocationPanel

#Region "Builtin"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Events"

    Public Event BackClicked()
    Public Event NextClicked()

#End Region

#Region "Event Methods"

    ''' <summary>
    ''' Call before showing the panel; the default path is set only when the field is empty, so
    ''' repeated calls keep a folder already chosen.
    ''' </summary>
    Friend Sub Initialize()
        TitleLbl.Text = Environment.CommonConfiguration.Localize("|ChooseLocationPanel_Title|", Nothing)
        DescriptionLbl.Text = Environment.CommonConfiguration.Localize("|ChooseLocationPanel_Description|", Nothing)
        BrowseHlk.Text = Environment.CommonConfiguration.Localize("|ChooseLocationPanel_Link_Browse|...", Nothing)
        BackHlk.Text = Environment.CommonConfiguration.Localize("<< |Phrase_Back|", Nothing)
        NextHlk.Text = Environment.CommonConfiguration.Localize("|Phrase_Next| >>", Nothing)

        If PathFld.Text.Length = 0 Then
            PathFld.Text = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) & "\JALRONIA_XPlane"
        End If
    End Sub

    Private Sub ChooseLocationanel_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With ContentPnl
            ' Centres ContentPnl, e.g. client width 800 and panel width 300 give Left 400 - 150 =
            ' 250.
            .Left = Me.ClientRectangle.Width / 2 - .Width / 2
            .Top = Me.ClientRectangle.Height / 2 - .Height / 2
        End With
    End Sub

    Private Sub BackHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles BackHlk.LinkClicked
        RaiseEvent BackClicked()
    End Sub

    Private Sub BrowseHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles BrowseHlk.LinkClicked
        BrowseFolderDlg.RootFolder = System.Environment.SpecialFolder.MyComputer

        ' Any result other than OK leaves the current path unchanged.
        If BrowseFolderDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            PathFld.Text = BrowseFolderDlg.SelectedPath
        End If
    End Sub

    Private Sub NextHlk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles NextHlk.LinkClicked
        ' Stored before raising the event so NextClicked handlers read the new path; the text is
        ' not checked here.
        MainForm.InstallationPath = PathFld.Text
        RaiseEvent NextClicked()
    End Sub

#End Region

End Class
End Namespace

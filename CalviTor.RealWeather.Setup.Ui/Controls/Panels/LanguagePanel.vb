' Lets the user pick English, German or French for setup. Next stores the chosen language and
' changelog keys in shared MainForm fields, reloads the dictionary, then raises NextClicked so the
' host can move on; Resize keeps the content panel centred.
Namespace Controls.Panels

Partial Public Class LanguagePanel

#Region "Declarations"

#End Region

#Region "Events"

    Public Event NextClicked()

#End Region

#Region "Properties"

#End Region

#Region "Init"

    Public Sub New()

        InitializeComponent()

    End Sub

    Friend Sub Initialize()

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub LanguagePanel_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

        With Me.ContentPnl
            ' Centres ContentPnl: a 600-wide client with a 400-wide panel gives Left = 300 - 200 =
            ' 100.
            .Left = CInt((Me.ClientRectangle.Width / 2) - (.Width / 2))
            .Top = CInt((Me.ClientRectangle.Height / 2) - (.Height / 2))
        End With

    End Sub

    ''' <summary>
    ''' End stops the whole process at once, skipping form closing events.
    ''' </summary>
    Private Sub QuitHlk_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles QuitHlk.LinkClicked

        End

    End Sub

    Private Sub NextHlk_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles NextHlk.LinkClicked

        ' Checks run in order, so the last checked option wins; with none checked both keys keep
        ' their earlier values.
        If (Me.EnglishFld.Checked = True) Then
            Ui.Forms.MainForm.LanguageKey = "en"
            Ui.Forms.MainForm.ChangeLogKey = "en"
        End If

        If (Me.GermanFld.Checked = True) Then
            Ui.Forms.MainForm.LanguageKey = "de"
            Ui.Forms.MainForm.ChangeLogKey = "de"
        End If

        ' French keeps the English changelog.
        If (Me.FrenchFld.Checked = True) Then
            Ui.Forms.MainForm.LanguageKey = "fr"
            Ui.Forms.MainForm.ChangeLogKey = "en"
        End If

        ' Runs after the keys are set and before NextClicked.
        Environment.CommonConfiguration.LoadDictionary()

        RaiseEvent NextClicked()

    End Sub

#End Region

End Class

End Namespace

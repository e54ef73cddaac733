Namespace Controls.Panels
    Public Class Purchase1Panel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Parameterless delegates back the three outcome events, so handlers get no arguments and
        ''' must read LoggedIn and UserData from the panel itself.
        ''' </summary>
        Friend Delegate Sub SuccessHandler()
        Friend Delegate Sub CancelHandler()
        Friend Delegate Sub FailedHandler()

        Friend Event Succeeded As SuccessHandler
        Friend Event Cancelled As CancelHandler
        Friend Event Failed As FailedHandler

        ''' <summary>
        ''' Both start as False and Nothing in the constructor; Initialize does not reset them, so
        ''' values from an earlier submit persist until the next one.
        ''' </summary>
        Friend Property LoggedIn As Boolean
        Friend Property UserData As String()

        Public Sub New()
            Me.LoggedIn = False
            Me.UserData = Nothing
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Selects the account option and blanks both credential boxes; setting Checked raises
        ''' CheckedChanged only if the radio was not already checked, which re-enables the boxes.
        ''' </summary>
        Public Sub Initialize()
            Me.AccountRadio.Checked = True
            Me.UserNameTextBox.Text = ""
            Me.PasswordTextBox.Text = ""
        End Sub

        Private Sub Purchase1Panel_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
            With Me.FormPanel
                ' Centers FormPanel in the control. At the designer size of 753×531 with a 712×410
                ' panel, Left = CInt(376.5 - 356) = 20 and Top = CInt(265.5 - 205) = 60, because
                ' CInt rounds .5 to the even number.
                .Left = CInt(Me.ClientRectangle.Width / 2 - .Width / 2)
                .Top = CInt(Me.ClientRectangle.Height / 2 - .Height / 2)
            End With
        End Sub

        Private Sub HelpLink_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HelpLink.LinkClicked
            ' The help link ends the panel through the Cancelled event rather than opening help
            ' itself.
            RaiseEvent Cancelled()
        End Sub

        Private Sub LearnMoreLink_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LearnMoreLink.LinkClicked
            ' Opens the resource URL through the shell's default handler for it.
            Process.Start(My.Resources.UrlApiLogout)
        End Sub

        Private Sub SubmitLink_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SubmitLink.LinkClicked
            ' Only WebApiException is caught; any other exception leaves the handler after Finally
            ' has restored the ready status.
            Try
                Ui.Forms.MainForm.SetStatusWorking()

                Select Case Me.AccountRadio.Checked
                    Case True
                        ' A failed login shows a message and exits without raising any event.
                        ' Finally still resets the status.
                        If Library.Client.Supporters.WebApiSupporter.ValidateLogin(Me.UserNameTextBox.Text, Library.Client.Supporters.PackingSupporter.Pack(New String() {Me.PasswordTextBox.Text})) = False Then
                            MessageBox.Show(Library.Common.Environment.CommonConfiguration.Localize(My.Resources.MessageAccountInvalidBody, Nothing), Library.Common.Environment.CommonConfiguration.Localize(My.Resources.MessageAccountInvalidSubject, Nothing), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' After Succeeded, the caller reads LoggedIn and UserData to see which
                        ' path was taken.
                        Me.LoggedIn = True
                        ' The password is packed again for this call; LoggedIn is already True
                        ' here, so a WebApiException from GetUserData raises Failed with LoggedIn
                        ' left True.
                        Me.UserData = Library.Client.Supporters.WebApiSupporter.GetUserData(Me.UserNameTextBox.Text, Library.Client.Supporters.PackingSupporter.Pack(New String() {Me.PasswordTextBox.Text}))
                        RaiseEvent Succeeded()
                    ' The non-account choice succeeds without contacting the web API, and UserData
                    ' keeps whatever value it held before.
                    Case False
                        Me.LoggedIn = False
                        RaiseEvent Succeeded()
                End Select
            Catch ex As Library.Client.Supporters.WebApiSupporter.WebApiException
                Library.Client.Supporters.WebApiSupporter.DisplayExceptionMessage()
                RaiseEvent Failed()
            Finally
                ' Also runs on the early Exit Sub after a rejected login, so the status never
                ' stays working.
                Ui.Forms.MainForm.SetStatusReady()
            End Try
        End Sub

        Private Sub AccountRadio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles AccountRadio.CheckedChanged
            ' The credential boxes are usable only while the account option is selected.
            Me.UserNameTextBox.Enabled = Me.AccountRadio.Checked
            Me.PasswordTextBox.Enabled = Me.AccountRadio.Checked
        End Sub
    End Class
End Namespace

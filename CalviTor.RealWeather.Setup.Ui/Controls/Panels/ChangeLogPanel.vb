Namespace Controls.Panels
  Public Class ChangeLogPanel

#Region "Public delegates"
    ''' <summary>
    '''   Represents the method that will handle the <code>BackClicked</code> event of a <code>ChangeLogPanel</code>.
    ''' </summary>
    Public Delegate Sub BackClickedEventHandler()

    ''' <summary>
    '''   Represents the method that will handle the <code>NextClicked</code> event of a <code>ChangeLogPanel</code>.
    ''' </summary>
    Public Delegate Sub NextClickedEventHandler()
#End Region

#Region "Public events"
    ''' <summary>
    '''   Raised when the user clicks the back link.
    ''' </summary>
    Public Event BackClicked As BackClickedEventHandler

    ''' <summary>
    '''   Raised when the user clicks the link to start the installation.
    ''' </summary>
    Public Event NextClicked As NextClickedEventHandler
#End Region

#Region "Internal methods"
    ''' <summary>
    ''' Replaces the designer's English texts with localized ones and loads the change log. Until
    ''' this runs, the designer texts are shown.
    ''' </summary>
    Friend Sub Initialize()
      TitleLbl.Text = Environment.CommonConfiguration.Localize("|ChangeLogPanel_Title|", Nothing)
      DescriptionLbl.Text = Environment.CommonConfiguration.Localize("|ChangeLogPanel_Description|", Nothing)
      ' The literal text around the key, such as "<< " or "!", is passed to Localize along with
      ' the key.
      BackHlk.Text = Environment.CommonConfiguration.Localize("<< |Phrase_Back|", Nothing)
      InstallHlk.Text = Environment.CommonConfiguration.Localize("|Phrase_StartInstallation|!", Nothing)

      ' The change log comes from a byte resource named "File_ChangeLog_" plus the key and is
      ' decoded as UTF-8. If the resource is missing, the cast gives Nothing and GetString throws.
      ChangeLogFld.Text = System.Text.Encoding.UTF8.GetString(CType(My.Resources.ResourceManager.GetObject("File_ChangeLog_" & Forms.MainForm.ChangeLogKey), Byte()))
    End Sub
#End Region

#Region "Private class methods"
    ''' <summary>
    ''' Centers ContentPnl on every resize. At 600x400 with the 508x314 content, Left = 300 - 254 =
    ''' 46 and Top = 200 - 157 = 43.
    ''' </summary>
    Private Sub LanguagePanel_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
      ContentPnl.Left = CInt(Me.ClientRectangle.Width / 2 - ContentPnl.Width / 2)
      ContentPnl.Top = CInt(Me.ClientRectangle.Height / 2 - ContentPnl.Height / 2)
    End Sub
#End Region

#Region "Private events"
    Private Sub BackHlk_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles BackHlk.LinkClicked
      RaiseEvent BackClicked()
    End Sub

    ''' <summary>
    ''' Raised by InstallHlk, although the handler is named NextHlk.
    ''' </summary>
    Private Sub NextHlk_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles InstallHlk.LinkClicked
      RaiseEvent NextClicked()
    End Sub
#End Region
  End Class
End Namespace

Imports CalviTor.RealWeather.Library.Client.Supporters
Imports CalviTor.RealWeather.Library.Common.Environment
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Items


Namespace Controls.Panels

    Partial Public Class Purchase2Panel : Inherits UserControl

#Region "DECLARATIONS"

    ''' <summary>
    ''' The events carry no arguments, so handlers read CreatedOrderId and CreatedOrderName instead.
    ''' </summary>
    Friend Delegate Sub OrderPlacedHandler()
    Friend Delegate Sub CancelRequestedHandler()
    Friend Delegate Sub OrderFailedHandler()

    Friend Event CancelRequested As CancelRequestedHandler
    Friend Event OrderPlaced As OrderPlacedHandler
    Friend Event OrderFailed As OrderFailedHandler

    ''' <summary>
    ''' HasSavedOrder and SavedOrderFields must be set before Initialize is called, because only
    ''' Initialize reads them into the boxes.
    ''' </summary>
    Friend Property HasSavedOrder As Boolean = False
    Friend Property SavedOrderFields As String() = Nothing
    ''' <summary>
    ''' This is set by the submit handler. If AddOrderPosition fails, the id of the order already
    ''' created stays here while OrderFailed is raised.
    ''' </summary>
    Friend Property CreatedOrderId As Guid = Guid.Empty
    Friend Property CreatedOrderName As String = ""

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="T:CalviTor.RealWeather.Client.WindowsUi.Ui.Controls.Panels.Purchase2Panel" /> class.
    ''' </summary>
    Public Sub New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    ''' <returns>
    ''' true, if initializing was successfull
    ''' </returns>
    Public Function Initialize() As Boolean

      Try
        'get all available countries

        'first of all, clear the combobox
        CountryCombo.Items.Clear()

        'iterate through all available countries
        For Each oCountry As KeyValuePair(Of Guid, String) In WebApiSupporter.GetCountries()
          'add item to combobox
          CountryCombo.Items.Add(New ListItem(oCountry.Value, oCountry.Key))

          'check if already item is selected
          If CountryCombo.SelectedItem Is Nothing Then
            ' Only the first added country gets selected, which makes it the default. If
            ' GetCountries returns nothing, no item is selected and submitting fails validation.
            CountryCombo.SelectedIndex = 0
          End If
        Next
      Catch ex As WebApiSupporter.WebApiException
        ' Returning False here skips refilling from the saved order.
        WebApiSupporter.DisplayExceptionMessage()
        Return False
      End Try

      'load address infos from an existing order
      If (Me.HasSavedOrder) Then

        ' When HasSavedOrder is set, SavedOrderFields needs at least 10 entries. Indexes 2 to 7
        ' fill these boxes, 0 is read as the trailing order id on submit, and 9 is the country id.
        Me.NameBox.Text = Me.SavedOrderFields(2)
        Me.EmailBox.Text = Me.SavedOrderFields(3)
        Me.PhoneBox.Text = Me.SavedOrderFields(4)
        Me.CompanyBox.Text = Me.SavedOrderFields(5)
        Me.ZipBox.Text = Me.SavedOrderFields(6)
        Me.CityBox.Text = Me.SavedOrderFields(7)

        For indexCountry As Integer = 0 To Me.CountryCombo.Items.Count - 1
          ' Index 9 must hold a GUID string, since New Guid throws on any other format and this
          ' code catches only WebApiException. If no item matches, the first country selected
          ' above stays selected.
          If (CType(CType(Me.CountryCombo.Items.Item(indexCountry), ListItem).Tag, Guid) = New Guid(Me.SavedOrderFields(9))) Then
            Me.CountryCombo.SelectedIndex = indexCountry

            Exit For

          End If

        Next

      End If

      Return True

    End Function

    ''' <summary>
    ''' Handles the Resize event of the Purchase2Panel control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub Purchase2Panel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

      ' This keeps FormPanel centred. For example, a width of 753 and a panel width of 569 give
      ' Left = 376.5 - 284.5 = 92.
      With FormPanel
        'configure the left
        .Left = CInt((Me.ClientRectangle.Width / 2) - (.Width / 2))
        'configure the top
        .Top = CInt((Me.ClientRectangle.Height / 2) - (.Height / 2))
      End With

    End Sub

    ''' <summary>
    ''' Handles the LinkClicked event of the CancelLink control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.LinkLabelLinkClickedEventArgs"/> instance containing the event data.</param>
    Private Sub CancelLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles CancelLink.LinkClicked

      'forward event
      RaiseEvent CancelRequested()

    End Sub

    ''' <summary>
    ''' Handles the LinkClicked event of the SubmitLink control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.LinkLabelLinkClickedEventArgs"/> instance containing the event data.</param>
    Private Sub SubmitLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles SubmitLink.LinkClicked

      'define temporary variable for existing trailing order id
      Dim oOrderTrailingId As Guid = Guid.Empty

      ' The checks below exit before SetStatusWorking, so the status is left unchanged. The name
      ' needs at least 3 characters, and the note is the only optional field. Whitespace counts as
      ' input.
      Try

        'as orders can be created from startup panel without subscribing a signup license,
        'there are cases where an user has informations about his license,
        'but not the address infos to be used by the RealWeather license server

        'so check if all required data was entered within this panel
        If (Me.NameBox.Text.Length < 3 OrElse
            Me.EmailBox.Text.Length = 0 OrElse
            Me.PhoneBox.Text.Length = 0 OrElse
            Me.CountryCombo.SelectedItem Is Nothing OrElse
            CType(CType(Me.CountryCombo.SelectedItem, ListItem).Tag, Guid) = Guid.Empty OrElse
            Me.CompanyBox.Text.Length = 0 OrElse
            Me.CityBox.Text.Length = 0 OrElse
            Me.ZipBox.Text.Length = 0) Then
          'no
          MessageBox.Show(CommonConfiguration.Localize("langPurchase2MsgInvalidLicenseData", Nothing),
                          CommonConfiguration.Localize("langWindowTitleError", Nothing),
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Exclamation)

          'quit sub
          Exit Sub
        End If

        'set status to working
        MainForm.SetStatusWorking()

        'is order created from an existing order, use the existing failed order
        If (HasSavedOrder) Then

          ' SavedOrderFields(0) must be a GUID string. Without a saved order, Guid.Empty is passed
          ' as the trailing id.
          oOrderTrailingId = New Guid(SavedOrderFields(0))

        End If

        'remember order name entered by user
        CreatedOrderName = NameBox.Text

        'create new order in webservice
        CreatedOrderId = WebApiSupporter.CreateOrder(oOrderTrailingId,
                                                   NameBox.Text,
                                                   EmailBox.Text,
                                                   Me.PhoneBox.Text,
                                                   Me.CompanyBox.Text,
                                                   Me.ZipBox.Text,
                                                   Me.CityBox.Text,
                                                   Me.NoteBox.Text,
                                                   CType(CType(Me.CountryCombo.SelectedItem, ListItem).Tag, Guid),
                                                   False,
                                                   False,
                                                   New Guid(CommonConfiguration.Localize("%Purchase2Panel.Usage.Undefined%", Nothing)))

        'add license to order
        WebApiSupporter.AddOrderPosition(CreatedOrderId,
                                           WebApiSupporter.GetProductDerivate("d52e8400-e29b-11d4-a716-446655440000"),
                                           1)

        'set status back to ready
        MainForm.SetStatusReady()

        'fire next
        RaiseEvent OrderPlaced()

      Catch ex As WebApiSupporter.WebApiException
        'set status back to ready
        MainForm.SetStatusReady()

        'display error message
        WebApiSupporter.DisplayExceptionMessage()

        'fire  failed
        RaiseEvent OrderFailed()

      End Try

    End Sub

#End Region

  End Class

End Namespace

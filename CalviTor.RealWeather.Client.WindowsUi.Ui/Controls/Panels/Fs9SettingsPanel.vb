' Loads the Fs9 engine settings into this panel's controls, keeps the dependent controls
' consistent while the user edits, and writes every value back on save. Localize fills the
' controls, calls EnableControls, then opens the AI section. Each section link repaints all links,
' hides every section panel, and then sizes and shows its own panel. Every check box and track bar
' change reruns EnableControls. Both the primary host fields and the secondary bridge editor test
' a connection through Fire, and both the previous and next links end by raising CloseRequested.
Imports System.Threading
Imports CalviTor.RealWeather.Client.WindowsUi.Ui.Forms
Imports CalviTor.RealWeather.Library.Client
Imports CalviTor.RealWeather.Library.Client.Connectors
Imports CalviTor.RealWeather.Library.Client.Environment
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Controls.Panels
Public Class Fs9SettingsPanel
#Region "Declarations"

#Region "ScalingFactor"
    ''' <summary>
    ''' DPI ratios fixed once in the constructor and multiplied into every hard-coded pixel value in
    ''' AssignSize and LinkHighlight, so the layout grows with the screen's DPI.
    ''' </summary>
    Private ReadOnly Property ScalingFactorWidth As Decimal

    Private ReadOnly Property ScalingFactorHeight As Decimal
#End Region

#End Region

#Region "Constructors"

    Sub New()
        ' 96 DPI is the 100% baseline, so 120 DPI gives a factor of 1.25. The factors are set
        ' before InitializeComponent so they are ready before any page is laid out. The screen's
        ' DPI is read: the panel's own handle made here, before it has a parent, is never shown
        ' under Mono.
        _scalingFactorWidth = Graphics.FromHwnd(IntPtr.Zero).DpiX / 96
        _scalingFactorHeight = Graphics.FromHwnd(IntPtr.Zero).DpiY / 96
        '-- This call is required by the designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Methods"
#Region "Friend"
    Friend Sub Localize()
        ' The track bars hold a tenth of the stored value, so a radius of 50 becomes position 5.
        ' EnableControls and the save multiply by 10 again, so a stored value that is not a
        ' multiple of 10 comes back rounded.
        TrackBarLockRadius.Value = Fs9EngineConfiguration.LockWeatherRadius / 10
        CheckVisibilityControl.Checked = Fs9EngineConfiguration.VisibilityControl
        CheckLimitVisibility.Checked = Fs9EngineConfiguration.LimitMaximumVisibility
        TrackBarVisibilityLimit.Value = Fs9EngineConfiguration.MaximumVisibilityLimit / 10
        CheckTransferWinds.Checked = Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures
        CheckTransferTurbulence.Checked = Fs9EngineConfiguration.TransferHighAltitudeTurbulence
        CheckResetAi.Checked = Fs9EngineConfiguration.ResetAi
        CheckUseNetworkBridge.Checked = Fs9EngineConfiguration.UseNetworkBridge
        TextHost.Text = Fs9EngineConfiguration.NetworkBridgeHost
        TextPort.Text = Fs9EngineConfiguration.NetworkBridgePort
        EditorSecondaryBridges.SetNetworkBridges(Fs9EngineConfiguration.SecondaryNetworkBridges)
        ' Runs after every value is set, so the enabled states match the loaded values, whatever
        ' the CheckedChanged handlers did during the assignments above.
        EnableControls()
        ' The handler never reads its event args, so Nothing is passed to open the AI section as
        ' the first page.
        LinkAi_LinkClicked(Me, Nothing)
    End Sub
#End Region

#Region "Private"

    Private Sub EnableControls()
        ' Nothing changes unless CommonConfiguration.IsRuntime is true, so the labels and enabled
        ' states otherwise stay as designed.
        If CommonConfiguration.IsRuntime Then
            LabelLockRadius.Text = CommonConfiguration.Localize("Adjust AI lock weather radius to {0}nm.", {(TrackBarLockRadius.Value * 10).ToString})
            ' Turbulence transfer depends on winds transfer. Unchecking winds clears and locks
            ' turbulence, and clearing it raises CheckedChanged, which re-enters this method. The
            ' re-entry finds winds still unchecked and changes nothing more.
            If CheckTransferWinds.Checked = False Then
                CheckTransferTurbulence.Checked = False
                CheckTransferTurbulence.Enabled = False
            Else
                CheckTransferTurbulence.Enabled = True
            End If

            If CheckVisibilityControl.Checked = False Then
                CheckLimitVisibility.Checked = False
                CheckLimitVisibility.Enabled = False
            Else
                CheckLimitVisibility.Enabled = True
            End If

            ' This line reads the check box after the block above, so a limit cleared there also
            ' disables the track bar in this same pass.
            TrackBarVisibilityLimit.Enabled = CheckLimitVisibility.Checked
            ' Track bar position 8 shows as 80nm, the same times-10 that the save applies.
            CheckLimitVisibility.Text = CommonConfiguration.Localize("Limit maximum visibility to {0}nm.", {(TrackBarVisibilityLimit.Value * 10).ToString})

            ' The whole bridge settings area and its fields follow the one check box, so hiding
            ' and disabling always agree.
            PanelNetworkBridgeSettings.Visible = CheckUseNetworkBridge.Checked

            TextHost.Enabled = CheckUseNetworkBridge.Checked
            TextPort.Enabled = CheckUseNetworkBridge.Checked
            LinkTestConnection.Enabled = CheckUseNetworkBridge.Checked
        End If
    End Sub

    Private Sub ClearPanelData()
        ' Hides every section panel so that only the one AssignSize shows next is visible.
        Dim arrPanels As Panel() = {PanelSpecial, PanelAi, PanelVisibility}
        For Each itemPanel As Panel In arrPanels
            itemPanel.Visible = False
        Next
        PanelEngine.Visible = False
        PanelNetworkBridge.Visible = False
    End Sub

    ''' <summary>
    ''' Places a section panel in the fixed area right of the links. At 120 DPI the factor is 1.25,
    ''' so the width 590 becomes 737.5, which rounds to 738, and the top 2.5 rounds to 2 under
    ''' Visual Basic's round-half-to-even conversion. Left becomes 340 and the height becomes 500.
    ''' </summary>
    Private Sub AssignSize(ByVal itemPanel As Panel)
        itemPanel.Width = 590 * ScalingFactorWidth
        itemPanel.Height = 400 * ScalingFactorHeight
        itemPanel.Top = 2 * ScalingFactorHeight
        itemPanel.Left = 272 * ScalingFactorWidth
        itemPanel.Visible = True
    End Sub

    Private Sub LinkReload()
        ' Resets all five section links to dim gray, so the earlier selection loses its highlight
        ' before the new one is painted.
        For Each itemLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink In {LinkAi, LinkVisibility, LinkEngine, LinkSpecial, LinkNetworkBridge}
            LinkPaint(itemLink)
        Next
    End Sub

    Private Sub LinkPaint(ByVal itemLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink)
        With itemLink
            ' All three colors are set, so the link looks the same whether active, visited or
            ' idle.
            .ActiveLinkColor = Color.DimGray
            .VisitedLinkColor = Color.DimGray
            .LinkColor = Color.DimGray
        End With
    End Sub

    Private Sub LinkHighlight(ByVal itemLink As Library.Common.Ui.Controls.Texts.LocalizedHyperlink)
        With itemLink
            .ActiveLinkColor = Color.Black
            .VisitedLinkColor = Color.Black
            .LinkColor = Color.Black
            ' Moves the selection marker 11 scaled pixels left of the chosen link and 5 scaled
            ' pixels below its top, so it sits beside that link.
            With PictureBoxSelection
                .Left = itemLink.Left - 11 * ScalingFactorWidth
                .Top = itemLink.Top + 5 * ScalingFactorHeight
            End With
        End With
    End Sub

    ''' <summary>
    ''' Probes a bridge by opening an FsuipcConnector to the given host and port, queuing two reads,
    ''' processing them and fetching the results, then closing. Success means every step finished
    ''' without an exception. Any exception is shown to the user rather than passed to the caller.
    ''' </summary>
    Private Sub Fire(ByVal host As String, ByVal port As String)
        Dim sessionKey As Guid = Guid.Empty
        Dim frame As Guid = Guid.Empty
        Try
            ' The status is set to working here, and both the success path and the error path set
            ' it back to ready before showing their message.
            MainForm.SetStatusWorking()
            Dim simConnector As New FsuipcConnector(True, host, port, Nothing, EngineConfiguration.NetworkBridgeTimeOut)
            simConnector.Open("FlightSim9", FsuipcEngineConfiguration.ProcessTimeOut, False)
            sessionKey = simConnector.ReadDouble(&H6010)
            frame = simConnector.ReadDouble(&H6018)
            simConnector.Process()
            simConnector.GetDouble(sessionKey)
            simConnector.GetDouble(frame)
            simConnector.Close()
            MainForm.SetStatusReady()
            MessageBox.Show(CommonConfiguration.Localize("The daemon is operational", Nothing), CommonConfiguration.Localize("Internet", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MainForm.SetStatusReady()
            MessageBox.Show(CommonConfiguration.Localize("An error has occured: {0}", {ex.Message}), CommonConfiguration.Localize("Error", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs whether the probe succeeded or failed, so the bridge client's cache is cleared
            ' after every test.
            NetworkBridgeClient.ClearCache()
        End Try
    End Sub

#End Region

#Region "Controls"


    ''' <summary>
    ''' Keeps PanelSettings centered in the client area. With a client width of 1000 and a panel
    ''' width of 862, Left becomes 500 - 431 = 69.
    ''' </summary>
    Private Sub Fs9SettingsPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        With PanelSettings
            .Left = Me.ClientRectangle.Width / 2 - .Width / 2
            .Top = Me.ClientRectangle.Height / 2 - .Height / 2
        End With
    End Sub

    ''' <summary>
    ''' Every section link follows the same order: LinkReload before LinkHighlight, so the old
    ''' highlight is cleared, and ClearPanelData before AssignSize, so only the new panel stays
    ''' visible.
    ''' </summary>
    Private Sub LinkAi_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkAi.LinkClicked
        LinkReload()
        LinkHighlight(LinkAi)
        ClearPanelData()
        AssignSize(PanelAi)
    End Sub

    Private Sub LinkVisibility_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkVisibility.LinkClicked
        LinkReload()
        LinkHighlight(LinkVisibility)
        ClearPanelData()
        AssignSize(PanelVisibility)
    End Sub

    Private Sub LinkNetworkBridge_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkNetworkBridge.LinkClicked
        LinkReload()
        LinkHighlight(LinkNetworkBridge)
        ClearPanelData()
        AssignSize(PanelNetworkBridge)
    End Sub

    Private Sub LinkEngine_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkEngine.LinkClicked
        LinkReload()
        LinkHighlight(LinkEngine)
        ClearPanelData()
        AssignSize(PanelEngine)
    End Sub

    Private Sub LinkSpecial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSpecial.LinkClicked
        LinkReload()
        LinkHighlight(LinkSpecial)
        ClearPanelData()
        AssignSize(PanelSpecial)
    End Sub

    Private Sub LinkPrevious_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkPrevious.LinkClicked
        ' Closes without writing anything, so edits made on this panel are dropped.
        RaiseEvent CloseRequested()
    End Sub

    ''' <summary>
    ''' Nothing is saved while the port text is not a whole number. Otherwise every field is written before
    ''' the single save below.
    ''' </summary>
    Private Sub ButtonSaveValues_Click(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkNext.LinkClicked
        ' The check applies even when the bridge is off, so an invalid port text blocks saving
        ' every other setting too.
        If Integer.TryParse(TextPort.Text, Nothing) = False Then
            MessageBox.Show(CommonConfiguration.Localize("Please enter a valid port number", Nothing), CommonConfiguration.Localize("Please check the number provided...", Nothing), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MainForm.SetStatusWorking()
            ' Position 5 is stored as a radius of 50, the inverse of the division in Localize.
            Dim transferVisualRadius As Int16 = TrackBarLockRadius.Value * 10
            Fs9EngineConfiguration.LockWeatherRadius = transferVisualRadius
            Fs9EngineConfiguration.VisibilityControl = CheckVisibilityControl.Checked
            Fs9EngineConfiguration.LimitMaximumVisibility = CheckLimitVisibility.Checked
            Fs9EngineConfiguration.MaximumVisibilityLimit = TrackBarVisibilityLimit.Value * 10
            Fs9EngineConfiguration.TransferHighAltitudeWindsAndTemperatures = CheckTransferWinds.Checked
            Fs9EngineConfiguration.TransferHighAltitudeTurbulence = CheckTransferTurbulence.Checked
            Fs9EngineConfiguration.ResetAi = CheckResetAi.Checked
            Fs9EngineConfiguration.UseNetworkBridge = CheckUseNetworkBridge.Checked
            Fs9EngineConfiguration.NetworkBridgeHost = TextHost.Text
            Fs9EngineConfiguration.NetworkBridgePort = Convert.ToInt32(TextPort.Text)
            Fs9EngineConfiguration.SecondaryNetworkBridges = EditorSecondaryBridges.GetNetworkBridges

            ' The configuration is saved only after every field has been written, and then the
            ' host is asked to close the panel.
            MainForm.SaveApplicationConfiguration()
            MainForm.SetStatusReady()
            RaiseEvent CloseRequested()
        End If
    End Sub

    Private Sub LinkTestConnection_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkTestConnection.LinkClicked
        ' Tests the text currently in the fields, which may not be saved yet.
        Fire(TextHost.Text, TextPort.Text)
    End Sub

    ''' <summary>
    ''' Each check box and track bar handler only reruns EnableControls, so any change recomputes
    ''' every label and enabled state from all the controls.
    ''' </summary>
    Private Sub CheckVisibilityControl_CheckedChanged(sender As Object, e As EventArgs) Handles CheckVisibilityControl.CheckedChanged
        EnableControls()
    End Sub

    Private Sub CheckTransferTurbulence_CheckedChanged(sender As Object, e As EventArgs) Handles CheckTransferTurbulence.CheckedChanged
        EnableControls()
    End Sub

    Private Sub CheckLimitVisibility_CheckedChanged(sender As Object, e As EventArgs) Handles CheckLimitVisibility.CheckedChanged
        EnableControls()
    End Sub

    Private Sub CheckTransferWinds_CheckedChanged(sender As Object, e As EventArgs) Handles CheckTransferWinds.CheckedChanged
        EnableControls()
    End Sub

    Private Sub CheckUseNetworkBridge_CheckedChanged(sender As Object, e As EventArgs) Handles CheckUseNetworkBridge.CheckedChanged
        EnableControls()
    End Sub

    ''' <summary>
    ''' Chooses between two help images by whether Localize returns the key "Test" unchanged.
    ''' </summary>
    Private Sub OpenHelp_Click(sender As Object, e As EventArgs)
        If CommonConfiguration.Localize("Test", Nothing) = "Test" Then
            Process.Start("http://images.example/help-en.jpg")
        Else
            Process.Start("http://images.example/help.gif")
        End If
    End Sub

    Private Sub TrackBarVisibilityLimit_ValueChanged(sender As Object, e As EventArgs) Handles TrackBarVisibilityLimit.ValueChanged
        EnableControls()
    End Sub

    Private Sub TrackBarLockRadius_ValueChanged(sender As Object, e As EventArgs) Handles TrackBarLockRadius.ValueChanged
        EnableControls()
    End Sub

    ''' <summary>
    ''' Test requests from the secondary bridge editor go through the same Fire probe as the primary
    ''' fields.
    ''' </summary>
    Private Sub EditorSecondaryBridges_TestConnectionClicked(host As String, port As String) Handles EditorSecondaryBridges.TestConnectionClicked
        Fire(host, port)
    End Sub
#End Region
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by both the previous and the next links. The listener decides what closing the panel
    ''' does.
    ''' </summary>
    Friend Delegate Sub CloseRequestedEventHandler()

    Friend Event CloseRequested As CloseRequestedEventHandler
#End Region

End Class
End Namespace

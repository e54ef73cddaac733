Namespace Controls.Editors
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetworkBridgeListEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NetworkBridgeListEditor))
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.EntryList = New System.Windows.Forms.ListBox()
        Me.ListToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AddButton = New System.Windows.Forms.ToolStripButton()
        Me.EditPanel = New System.Windows.Forms.Panel()
        Me.PortTextBox = New System.Windows.Forms.TextBox()
        Me.PortLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.TestLink = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink()
        Me.HostTextBox = New System.Windows.Forms.TextBox()
        Me.HostLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.HeaderLabel = New CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel()
        Me.ActionStrip = New System.Windows.Forms.ToolStrip()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.CancelButton = New System.Windows.Forms.ToolStripButton()
        Me.RemoveButton = New System.Windows.Forms.ToolStripButton()
        Me.ListPanel.SuspendLayout()
        Me.ListToolStrip.SuspendLayout()
        Me.EditPanel.SuspendLayout()
        Me.ActionStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListPanel
        '
        Me.ListPanel.BackColor = System.Drawing.Color.Silver
        Me.ListPanel.Controls.Add(Me.EntryList)
        Me.ListPanel.Location = New System.Drawing.Point(0, 0)
        Me.ListPanel.Name = "pnlNetworkBridges"
        Me.ListPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.ListPanel.Size = New System.Drawing.Size(266, 104)
        Me.ListPanel.TabIndex = 0
        '
        'EntryList
        '
        Me.EntryList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EntryList.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.EntryList.ForeColor = System.Drawing.Color.DimGray
        Me.EntryList.FormattingEnabled = True
        Me.EntryList.ItemHeight = 17
        Me.EntryList.Location = New System.Drawing.Point(1, 1)
        Me.EntryList.Name = "lstVwNetworkBridge"
        Me.EntryList.Size = New System.Drawing.Size(264, 102)
        Me.EntryList.TabIndex = 59
        '
        'ListToolStrip
        '
        Me.ListToolStrip.AutoSize = False
        Me.ListToolStrip.BackColor = System.Drawing.Color.Transparent
        Me.ListToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ListToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddButton})
        Me.ListToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ListToolStrip.Location = New System.Drawing.Point(268, -1)
        Me.ListToolStrip.Name = "tsNetworkBridge"
        Me.ListToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ListToolStrip.Size = New System.Drawing.Size(28, 119)
        Me.ListToolStrip.TabIndex = 1
        Me.ListToolStrip.Text = "ToolStrip1"
        '
        'AddButton
        '
        Me.AddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddButton.Image = CType(resources.GetObject("tsBtnAddNetworkBridge.Image"), System.Drawing.Image)
        Me.AddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddButton.Name = "tsBtnAddNetworkBridge"
        Me.AddButton.Size = New System.Drawing.Size(23, 20)
        '
        'EditPanel
        '
        Me.EditPanel.Controls.Add(Me.PortTextBox)
        Me.EditPanel.Controls.Add(Me.PortLabel)
        Me.EditPanel.Controls.Add(Me.TestLink)
        Me.EditPanel.Controls.Add(Me.HostTextBox)
        Me.EditPanel.Controls.Add(Me.HostLabel)
        Me.EditPanel.Controls.Add(Me.HeaderLabel)
        Me.EditPanel.Controls.Add(Me.ActionStrip)
        Me.EditPanel.Location = New System.Drawing.Point(299, 0)
        Me.EditPanel.Name = "pnlNetworkBridgeData"
        Me.EditPanel.Size = New System.Drawing.Size(213, 104)
        Me.EditPanel.TabIndex = 2
        Me.EditPanel.Visible = False
        '
        'PortTextBox
        '
        Me.PortTextBox.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.PortTextBox.ForeColor = System.Drawing.Color.DimGray
        Me.PortTextBox.Location = New System.Drawing.Point(138, 44)
        Me.PortTextBox.Name = "txtPort"
        Me.PortTextBox.Size = New System.Drawing.Size(74, 23)
        Me.PortTextBox.TabIndex = 59
        Me.PortTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PortLabel
        '
        Me.PortLabel.AutoSize = True
        Me.PortLabel.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.PortLabel.ForeColor = System.Drawing.Color.DimGray
        Me.PortLabel.Location = New System.Drawing.Point(-1, 47)
        Me.PortLabel.Name = "lblPort"
        Me.PortLabel.Size = New System.Drawing.Size(77, 15)
        Me.PortLabel.TabIndex = 60
        Me.PortLabel.Text = "Port Number:"
        '
        'TestLink
        '
        Me.TestLink.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TestLink.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TestLink.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.TestLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.TestLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TestLink.Location = New System.Drawing.Point(82, 68)
        Me.TestLink.Name = "LocalizedHyperlink1"
        Me.TestLink.Size = New System.Drawing.Size(133, 16)
        Me.TestLink.TabIndex = 56
        Me.TestLink.TabStop = True
        Me.TestLink.Text = "Test Connection"
        Me.TestLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TestLink.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        '
        'HostTextBox
        '
        Me.HostTextBox.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.HostTextBox.ForeColor = System.Drawing.Color.DimGray
        Me.HostTextBox.Location = New System.Drawing.Point(67, 18)
        Me.HostTextBox.Name = "txtHost"
        Me.HostTextBox.Size = New System.Drawing.Size(145, 23)
        Me.HostTextBox.TabIndex = 57
        Me.HostTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HostLabel
        '
        Me.HostLabel.AutoSize = True
        Me.HostLabel.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.HostLabel.ForeColor = System.Drawing.Color.DimGray
        Me.HostLabel.Location = New System.Drawing.Point(-1, 22)
        Me.HostLabel.Name = "LocalizedLabel1"
        Me.HostLabel.Size = New System.Drawing.Size(79, 15)
        Me.HostLabel.TabIndex = 58
        Me.HostLabel.Text = "IP or Host:"
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(-1, -2)
        Me.HeaderLabel.Name = "lblNetworkBridges"
        Me.HeaderLabel.Size = New System.Drawing.Size(178, 17)
        Me.HeaderLabel.TabIndex = 5
        Me.HeaderLabel.Text = "Add/Edit Network Bridge:"
        '
        'ActionStrip
        '
        Me.ActionStrip.AutoSize = False
        Me.ActionStrip.BackColor = System.Drawing.Color.Transparent
        Me.ActionStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ActionStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveButton, Me.CancelButton, Me.RemoveButton})
        Me.ActionStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ActionStrip.Location = New System.Drawing.Point(142, 84)
        Me.ActionStrip.Name = "tsNetworkBridgeData"
        Me.ActionStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ActionStrip.Size = New System.Drawing.Size(76, 50)
        Me.ActionStrip.TabIndex = 4
        Me.ActionStrip.Text = "ToolStrip1"
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveButton.Image = Global.CalviTor.RealWeather.Client.WindowsUi.Ui.My.Resources.Resources.Bitmap23
        Me.SaveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveButton.Name = "tsBtnAccept"
        Me.SaveButton.Size = New System.Drawing.Size(23, 20)
        '
        'CancelButton
        '
        Me.CancelButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CancelButton.Image = Global.CalviTor.RealWeather.Client.WindowsUi.Ui.My.Resources.Resources.Bitmap07
        Me.CancelButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CancelButton.Name = "tsBtnReset"
        Me.CancelButton.Size = New System.Drawing.Size(23, 20)
        '
        'RemoveButton
        '
        Me.RemoveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveButton.Image = Global.CalviTor.RealWeather.Client.WindowsUi.Ui.My.Resources.Resources.Bitmap08
        Me.RemoveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveButton.Name = "tsBtnTestConnection"
        Me.RemoveButton.Size = New System.Drawing.Size(23, 20)
        '
        'NetworkBridgeListEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.EditPanel)
        Me.Controls.Add(Me.ListToolStrip)
        Me.Controls.Add(Me.ListPanel)
        Me.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ForeColor = System.Drawing.Color.DimGray
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "NetworkBridgeListEditor"
        Me.Size = New System.Drawing.Size(512, 124)
        Me.ListPanel.ResumeLayout(False)
        Me.ListToolStrip.ResumeLayout(False)
        Me.ListToolStrip.PerformLayout()
        Me.EditPanel.ResumeLayout(False)
        Me.EditPanel.PerformLayout()
        Me.ActionStrip.ResumeLayout(False)
        Me.ActionStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents EntryList As System.Windows.Forms.ListBox
    Friend WithEvents ListToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents ActionStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CancelButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PortLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents TestLink As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedHyperlink
    Friend WithEvents HostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HostLabel As CalviTor.RealWeather.Library.Common.Ui.Controls.Texts.LocalizedLabel
    Friend WithEvents RemoveButton As System.Windows.Forms.ToolStripButton
End Class
End Namespace

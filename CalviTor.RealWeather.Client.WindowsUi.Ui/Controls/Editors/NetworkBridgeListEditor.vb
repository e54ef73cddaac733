' A Windows Forms control that edits a list of host:port strings, switching between a list view
' with a toolbar and an edit panel. Callers load entries with SetNetworkBridges and read them back
' with GetNetworkBridges. Handlers set the add and edit flags and then call OnStateChange, which
' decides what is visible from those flags and the entry count. ShowNetworkBridgesOnListBox
' refills the list box whenever the stored entries change. Testing a connection is left to whoever
' handles TestConnectionClicked.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Controls.Editors
Public Class NetworkBridgeListEditor

#Region "Ui Events"
    ''' <summary>
    ''' Carries the trimmed text box contents rather than a saved entry, so the port arrives as
    ''' unchecked text.
    ''' </summary>
    Public Event TestConnectionClicked(ByVal pHost As String, ByVal pPort As String)
#End Region

#Region "Private Fields"
    Private ReadOnly Property InnerNetworkBridgeList() As List(Of String)
        Get
            Return m_NetworkBridgeList
        End Get
    End Property
    ''' <summary>
    ''' Stores the entries as "host:port" strings; list box indices match these positions only
    ''' because the list box is refilled after every change.
    ''' </summary>
    Private m_NetworkBridgeList As New List(Of String)

    Private Property IsAddMode() As Boolean
        Get
            Return m_IsAddMode
        End Get

        Set(ByVal value As Boolean)
            m_IsAddMode = value
        End Set
    End Property
    Private m_IsAddMode As Boolean

    Private Property IsEditMode() As Boolean
        Get
            Return m_IsEditMode
        End Get

        Set(ByVal value As Boolean)
            m_IsEditMode = value
        End Set
    End Property
    Private m_IsEditMode As Boolean
#End Region

#Region "Public Constructors"
    Public Sub New()
        IsAddMode = False
        IsEditMode = False

        InitializeComponent()
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Clears both modes, so an edit in progress is dropped; passing Nothing leaves the list empty.
    ''' </summary>
    Public Sub SetNetworkBridges(ByVal pValues() As String)
        IsEditMode = False
        IsAddMode = False

        InnerNetworkBridgeList.Clear()
        If Not pValues Is Nothing Then
            InnerNetworkBridgeList.AddRange(pValues)
        End If

        OnStateChange()
        ShowNetworkBridgesOnListBox()
    End Sub
    ''' <summary>
    ''' Returns a new array, so changing it does not change the editor's entries.
    ''' </summary>
    Public Function GetNetworkBridges() As String()
        Return InnerNetworkBridgeList.ToArray()
    End Function
#End Region

#Region "Ui Handlers"
    Private Sub NetworkBridgeListEditor_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        OnStateChange()
    End Sub

    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        IsAddMode = True

        HostTextBox.Text = ""
        PortTextBox.Text = ""

        RemoveButton.Visible = False

        OnStateChange()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Dim lHost As String = HostTextBox.Text.Trim()
        Dim lPort As String = PortTextBox.Text.Trim()

        ' Saving is skipped only when both fields are blank; a host alone is stored as "host:" and
        ' a port alone as ":port".
        If lHost.Length <> 0 OrElse lPort.Length <> 0 Then
            If IsAddMode Then
                InnerNetworkBridgeList.Add(lHost & ":" & lPort)

                IsAddMode = False
            End If

            If IsEditMode Then
                ' Overwrites the entry at the list box selection, which lines up with the stored
                ' list as explained at the field.
                InnerNetworkBridgeList(EntryList.SelectedIndices(0)) = lHost & ":" & lPort

                IsEditMode = False
            End If

            OnStateChange()
            ShowNetworkBridgesOnListBox()
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        IsEditMode = False
        IsAddMode = False

        ' With no selected item, the selection handler returns early, so this does not re-enter
        ' edit mode.
        EntryList.SelectedItem = Nothing

        OnStateChange()
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        InnerNetworkBridgeList.RemoveAt(EntryList.SelectedIndices(0))

        IsEditMode = False
        IsAddMode = False

        OnStateChange()

        ShowNetworkBridgesOnListBox()
    End Sub

    Private Sub EntryList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EntryList.SelectedIndexChanged
        If EntryList.SelectedItem IsNot Nothing Then
            IsEditMode = True

            ' For "srv:81" the split gives "srv" and "81"; for "srv", appending a colon gives
            ' "srv:", so part 1 is empty rather than missing.
            HostTextBox.Text = EntryList.SelectedItem.ToString.Split(":"c)(0)
            ' Part 0 is the host, part 1 the port; an entry without a colon has no port.
            PortTextBox.Text = (EntryList.SelectedItem.ToString & ":").Split(":"c)(1)

            RemoveButton.Visible = True

            OnStateChange()
        End If
    End Sub

    Private Sub TestLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles TestLink.LinkClicked
        RaiseEvent TestConnectionClicked(HostTextBox.Text.Trim(), PortTextBox.Text.Trim())
    End Sub
#End Region

#Region "Private Methods"
    Private Sub OnStateChange()
        ' When neither flag is set, the header keeps its last text because the edit panel is
        ' hidden anyway.
        If IsAddMode = True Then
            HeaderLabel.Text = CommonConfiguration.Localize("400", Nothing)
        End If

        If IsEditMode = True Then
            HeaderLabel.Text = CommonConfiguration.Localize("401", Nothing)
        End If

        ' The toolbar shows only when neither mode is set, and the edit panel is always its
        ' opposite.
        ListToolStrip.Visible = Not (IsAddMode Or IsEditMode)
        EditPanel.Visible = Not ListToolStrip.Visible

        ' Adding is hidden when there are exactly six entries.
        If InnerNetworkBridgeList.Count = 6 Then
            AddButton.Visible = False
        Else
            AddButton.Visible = True
        End If
    End Sub
    Private Sub ShowNetworkBridgesOnListBox()
        ' Refilling the items clears the current selection.
        EntryList.Items.Clear()
        EntryList.Items.AddRange(InnerNetworkBridgeList.ToArray)
    End Sub
#End Region

End Class
End Namespace

' Pairs a key and an arbitrary tag with a localized caption; ToString returns the caption, so the
' caption is the text shown when the item is displayed as a string.
Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Items
Public Class ListItem
    Dim mCaption As String = ""
    Public Property Caption As String
        Get
            Return mCaption
        End Get
        Set(value As String)
            ' Localization happens on assignment, so the getter returns text that is already
            ' translated, and it is not localized a second time.
            mCaption = CommonConfiguration.Localize(value, Nothing)
        End Set
    End Property

    Public Property Key As String = ""
    Public Property Tag As Object = Nothing

    Public Sub New(ByVal pKey As String, ByVal pCaption As String, ByVal pTag As Object)
        Me.Key = pKey
        Me.Caption = pCaption
        Me.Tag = pTag
    End Sub

    Public Sub New(ByVal pKey As String, ByVal pCaption As String)
        Me.New(pKey, pCaption, Nothing)
    End Sub

    Public Sub New(ByVal pCaption As String, ByVal pTag As Object)
        ' This overload leaves Key as an empty string.
        Me.New("", pCaption, pTag)
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Caption
    End Function
End Class
End Namespace

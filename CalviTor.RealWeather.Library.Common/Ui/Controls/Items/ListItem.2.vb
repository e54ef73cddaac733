Imports CalviTor.RealWeather.Library.Common.Environment

Namespace Ui.Controls.Items
''' <summary>
''' Beschreibt ein einzelnes Listen-Element.
''' </summary>
''' <remarks></remarks>
Public Class ListItem


#Region "Construction and Destruction"


    ''' <summary>
    ''' Initialisiert ein neues Objekt vom Typ <see cref="ListItem"/>.
    ''' </summary>
    ''' <param name="pKey">
    ''' Schlüssel des Listen-Elements.
    ''' </param>
    ''' <param name="pCaption">
    ''' Anzeigetext des Listen-Elements.
    ''' </param>
    ''' <param name="pTag">
    ''' Nutzerspezifische Daten.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal pKey As String, ByVal pCaption As String, ByVal pTag As Object)

        ' Caption goes through its setter, so the caption is localized while the item is being
        ' constructed.
        Me.Key = pKey
        Me.Caption = pCaption
        Me.Tag = pTag

    End Sub

    ''' <summary>
    ''' Initialisiert ein neues Objekt vom Typ <see cref="ListItem"/>.
    ''' </summary>
    ''' <param name="pKey">
    ''' Schlüssel des Listen-Elements.
    ''' </param>
    ''' <param name="pCaption">
    ''' Anzeigetext des Listen-Elements.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal pKey As String, ByVal pCaption As String)

        ' Tag stays Nothing for items built with this overload.
        Me.New(pKey, pCaption, Nothing)

    End Sub

    ''' <summary>
    ''' Initialisiert ein neues Objekt vom Typ <see cref="ListItem"/>.
    ''' </summary>
    ''' <param name="pCaption">
    ''' Anzeigetext des Listen-Elements.
    ''' </param>
    ''' <param name="pTag">
    ''' Nutzerspezifische Daten.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal pCaption As String, ByVal pTag As Object)

        ' Items built this way all share the empty key, so Key cannot tell them apart.
        Me.New("", pCaption, pTag)

    End Sub

#End Region

#Region "Public Methods"

    Private _Caption As String = ""
    ''' <summary>
    ''' Gibt den Anzeigetext des Listenelements zurück
    ''' oder legt diesen fest.
    ''' </summary>
    Public Property Caption As String
        Get
            Return Me._Caption
        End Get
        Set(value As String)
            ' Unlike the localized checkbox and radio button, this always translates, even at
            ' design time. Caption returns the translated text, not the value passed in.
            Me._Caption = CommonConfiguration.Localize(value, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Gibt den Schlüssel des Listenelements zurück oder
    ''' legt diesen fest.
    ''' </summary>
    Public Property Key As String = ""

    ''' <summary>
    ''' Gibt die nutzerspezifischen Daten des Listenelements zurück oder legt diese fest.
    ''' </summary>
    Public Property Tag As Object = Nothing

    ''' <summary>
    ''' Stellt die Instanz als <see cref="String"/> dar.
    ''' </summary>
    Public Overrides Function ToString() As String

        ' List controls show an item through ToString, so they display the localized caption.
        Return Me.Caption

    End Function

#End Region

End Class
End Namespace

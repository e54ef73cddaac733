Imports System.Windows.Forms
Imports CalviTor.RealWeather.Library.Common.Ui.Controls.Supporters

Namespace Ui.Controls.Bars
''' <summary>
''' Eigene Implementierung einer Balkenanzeige für den
''' Programmfortschritt.
''' </summary>
''' <remarks></remarks>
Public Class ProgressBar
    Inherits BaseControl

#Region "Construction and Destruction"


    ''' <summary>
    ''' Initialisiert ein neues Objekt vom Typ <see cref="ProgressBar"/>.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Standardwerte initialisieren.
        Me._MaximumValue = 0
        ' Fields are set directly rather than through the properties, so no Refresh runs before
        ' InitializeComponent. A zero maximum keeps the bar empty until one is assigned.
        Me._Value = 0

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Properties"

    Private _MaximumValue As Integer
    ''' <summary>
    ''' Ruft den Maximumwert ab oder legt diesen fest.
    ''' </summary>
    Public Property MaximumValue As Integer
        Get
            Return Me._MaximumValue
        End Get
        Set(value As Integer)
            Me._MaximumValue = value
            ' Refresh repaints at once, so setting MaximumValue and then Value draws twice.
            Me.Refresh()
        End Set
    End Property

    Private _Value As Integer
    ''' <summary>
    ''' Ruft den aktuellen Fortschritt ab oder legt diesen
    ''' fest.
    ''' </summary>
    Public Property Value As Integer
        Get
            Return Me._Value
        End Get
        Set(value As Integer)
            Me._Value = value
            Me.Refresh()
        End Set
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Stellt das Steuerelement dar.
    ''' </summary>
    ''' <param name="pGraphics"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Render(ByVal pGraphics As System.Drawing.Graphics)

        Dim qBrush As New SolidBrush(Color.FromArgb(0, 102, 204))

        Dim qValue As Integer = 0

        'Position für den Balken.
        Dim mStart As Single = 0
        Dim mEnd As Single = mStart

        'Endposition des Balkens definieren.
        If Me.MaximumValue = 0 Then
            ' A zero maximum would make the divisor 0, and the resulting Infinity or NaN cannot
            ' convert to Integer.
            qValue = 0
        Else
            ' The quotient is rounded to a whole percentage. For example, Value 37 and
            ' MaximumValue 200 give 37 / 2 = 18.5, which rounds to 18. Values outside
            ' 0..MaximumValue are not clamped.
            qValue = Me.Value / (Me.MaximumValue / 100)
        End If

        ' With a client width of 359, 18 percent gives 3.59 * 18 = 64.62 pixels of fill.
        mEnd = (Me.ClientRectangle.Width / 100) * qValue

        'Balken zeichnen.
        pGraphics.FillRectangle(qBrush, 0, 0, mEnd, Me.ClientRectangle.Height)
        qBrush.Dispose()

        'Den Rahmen um den Balken zeichnen.
        pGraphics.DrawRectangle(Pens.Silver, 0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)

    End Sub

#End Region

End Class
End Namespace

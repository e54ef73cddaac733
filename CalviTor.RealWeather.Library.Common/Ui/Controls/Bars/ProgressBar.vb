' Draws a horizontal fill bar whose length is Value as a share of MaximumValue, then a silver
' border. Setting either property stores it and calls Refresh, so the base control repaints
' through Render.
Imports System.Drawing.Drawing2D

Namespace Ui.Controls.Bars
Public Class ProgressBar
    Inherits  CalviTor.RealWeather.Library.Common.Ui.Controls.Supporters.BaseControl

#Region " Properties "
    Dim mMaximum As Integer = 0
    ''' <summary>
    ''' Gets or sets the maximum of the progressbar
    ''' </summary>
    Public Property MaximumValue() As Integer
        Get
            Return Me.mMaximum
        End Get
        Set(ByVal value As Integer)
            Me.mMaximum = value
            Me.Refresh()
        End Set
    End Property

    Dim mValue As Integer = 0
    ''' <summary>
    ''' Gets or sets the current value of the progressbar
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return Me.mValue
        End Get
        Set(ByVal value As Integer)
            Me.mValue = value
            Me.Refresh()
        End Set
    End Property
#End Region


    Protected Overrides Sub Render(pGraphics As Graphics)
        Dim mBrush As New SolidBrush(Color.FromArgb(0, 102, 204))

        Dim mWidthPercent As Integer = 0
        Dim mWidth As Single = 0
        ' A zero maximum draws an empty bar instead of dividing by zero.
        If Me.MaximumValue = 0 Then
            mWidthPercent = 0
        Else
            ' CInt rounds the percent, e.g. Value 25 and maximum 200 give 12.5 and then 12;
            ' nothing clamps it, so values above the maximum give more than 100.
            mWidthPercent = CInt(Me.Value / (Me.MaximumValue / 100))
        End If

        mWidth = CSng((Me.ClientRectangle.Width / 100) * mWidthPercent)

        pGraphics.FillRectangle(mBrush, 0.0F, 0.0F, mWidth, CSng(Me.ClientRectangle.Height))
        mBrush.Dispose()


        ' Subtracting 1 keeps the right and bottom border lines inside the client area.
        pGraphics.DrawRectangle(Pens.Silver, 0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)

    End Sub


End Class
End Namespace

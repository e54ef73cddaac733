' Draws a flat progress bar: a blue fill whose width is Value as a percentage of MaximumValue,
' framed by a silver border. Each property setter calls Refresh so Render redraws at once.
Imports System.Drawing.Drawing2D


Namespace Controls.Bars
  Public Class ProgressBar : Inherits Supporters.BaseControl

#Region "Private fields"
    Private m_MaximumValue As Integer = 0
    Private m_Value As Integer = 0
#End Region

#Region "Public properties"
    Public Property MaximumValue() As Integer
      Get
        Return m_MaximumValue
      End Get
      Set(ByVal value As Integer)
        m_MaximumValue = value
        Me.Refresh()
      End Set
    End Property

    Public Property Value() As Integer
      Get
        Return m_Value
      End Get
      Set(ByVal value As Integer)
        m_Value = value
        Me.Refresh()
      End Set
    End Property
#End Region

#Region "Protected class methods"
    Protected Overrides Sub Render(ByVal pGraphics As System.Drawing.Graphics)
      Dim barBrush As New SolidBrush(Color.FromArgb(0, 102, 204))
      Dim percent As Integer = 0
      Dim progressDistance As Single = 0F

      ' A zero maximum leaves the bar empty instead of dividing by zero.
      If (MaximumValue = 0) Then
        percent = 0
      Else
        ' Example: Value 30 and MaximumValue 120 give 30 / 1.2 = 25 percent, so on a
        ' 200-pixel-wide control the fill is 50 pixels.
        percent = CInt(Me.Value / (MaximumValue / 100.0))
      End If

      progressDistance = CSng(Me.ClientRectangle.Width / 100.0 * percent)
      pGraphics.FillRectangle(barBrush, 0, 0, progressDistance, Me.ClientRectangle.Height)
      barBrush.Dispose()
      pGraphics.DrawRectangle(Pens.Silver, 0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)
    End Sub
#End Region
  End Class
End Namespace

Imports System.Windows.Forms
Imports System.Drawing

Namespace Supporters
''' <summary>
''' Supporting class for UI-related operations.
''' </summary>
Public Class UiSupporter
    ''' <summary>
    ''' Scale a form according to screen size and resolution and change the position on the screen accordingly.
    ''' </summary>
    ''' <param name="pForm">Form to be scaled.</param>
    Public Shared Sub ScaleForm(pForm As Form)
        Dim factor_x = 0D, factor_y = 0D
        Dim shift_x = 0D, shift_y = 0D

        Dim g = pForm.CreateGraphics()

        ' 96 DPI is the 100% baseline, so 144 DPI gives a factor of 1.5. Calling this twice on one
        ' form compounds the scaling.
        factor_x = g.DpiX / 96.0!
        factor_y = g.DpiY / 96.0!
        g.Dispose()

        If factor_x = 1 AndAlso factor_y = 1 Then Exit Sub

        shift_x = pForm.Width
        shift_y = pForm.Height

        pForm.Width = pForm.Width * factor_x
        pForm.Height = pForm.Height * factor_y

        shift_x = pForm.Width - shift_x
        shift_y = pForm.Height - shift_y

        ' Moving left and up by half of the growth keeps the form centred. For example, a width
        ' going from 400 to 600 moves Left by 100.
        pForm.Left -= (shift_x) / 2
        pForm.Top -= (shift_y) / 2


        For Each c As Control In pForm.Controls
            __ScaleControl(c, factor_x, factor_y)
        Next
    End Sub

    ''' <summary>
    ''' Scale a WinForms control according to its position and size.
    ''' </summary>
    ''' <param name="pControl">Control to be scaled.</param>
    ''' <param name="pFactorX">Scaling factor along the X axis.</param>
    ''' <param name="pFactorY">Scaling factor along the Y axis.</param>
    Private Shared Sub __ScaleControl(pControl As Control, pFactorX As Decimal, pFactorY As Decimal)
        ' Fill-docked controls are never resized here. Top/Bottom docking scales only the vertical
        ' axis, and Left/Right docking only the horizontal one, because the other axis follows the
        ' container.
        If pControl.Dock = DockStyle.None OrElse pControl.Dock = DockStyle.Top OrElse pControl.Dock = DockStyle.Bottom Then
            ' Vertical values are rounded up and horizontal values rounded down.
            pControl.Top = Math.Ceiling(pControl.Top * pFactorY)
            pControl.Height = Math.Ceiling(pControl.Height * pFactorY)
        End If

        If pControl.Dock = DockStyle.None OrElse pControl.Dock = DockStyle.Left OrElse pControl.Dock = DockStyle.Right Then
            pControl.Left = Math.Floor(pControl.Left * pFactorX)
            pControl.Width = Math.Floor(pControl.Width * pFactorX)
        End If

        For Each c As Control In pControl.Controls
            __ScaleControl(c, pFactorX, pFactorY)
        Next
    End Sub
End Class
End Namespace

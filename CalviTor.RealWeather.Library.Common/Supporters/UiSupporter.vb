' Scales a Windows Forms form and all of its nested controls when the screen DPI differs from 96.
' ScaleForm works out the X and Y factors, resizes the form around its centre and then calls
' ScaleItem for each control. ScaleItem calls itself for every child control.
Namespace Supporters


    Public Class UiSupporter

#Region "Shapes"

        Public Shared Sub ScaleForm(ByVal pForm As System.Windows.Forms.Form)
            Dim fltScaleX As Decimal = New Decimal(0)
            Dim fltScaleY As Decimal = New Decimal(0)
            Dim formWidth As Decimal = New Decimal(0)
            Dim formHeight As Decimal = New Decimal(0)
            Dim g As System.Drawing.Graphics = pForm.CreateGraphics()
            fltScaleX = New Decimal(g.DpiX / 96)
            fltScaleY = New Decimal(g.DpiY / 96)
            g.Dispose()
            ' At 96 DPI both factors are 1, so nothing is changed.
            If fltScaleX = Decimal.One AndAlso fltScaleY = Decimal.One Then Exit Sub
            formWidth = New Decimal(pForm.Width)
            formHeight = New Decimal(pForm.Height)
            pForm.Width = Convert.ToInt32(New Decimal(pForm.Width) * fltScaleX)
            pForm.Height = Convert.ToInt32(New Decimal(pForm.Height) * fltScaleY)
            ' The growth in size is worked out and half of it is taken off Left and Top, so the
            ' form stays centred. For example, at 144 DPI the factor is 1.5, a width of 400
            ' becomes 600, and Left moves back by 100.
            formWidth = New Decimal(pForm.Width) - formWidth
            formHeight = New Decimal(pForm.Height) - formHeight
            pForm.Left = Convert.ToInt32((New Decimal(pForm.Left) - (formWidth / New Decimal(2))))
            pForm.Top = Convert.ToInt32((New Decimal(pForm.Top) - (formHeight / New Decimal(2))))
            For Each objControl As System.Windows.Forms.Control In pForm.Controls
                ScaleItem(objControl, fltScaleX, fltScaleY)
            Next
        End Sub
        Private Shared Sub ScaleItem(ByVal pControl As System.Windows.Forms.Control, ByVal pScaleX As Decimal, ByVal pScaleY As Decimal)
            ' Controls docked to Fill are not resized here, but their children are still scaled.
            ' Vertical values are rounded up, so a Top of 13 at 1.5 becomes 20.
            If pControl.Dock = DockStyle.None OrElse pControl.Dock = DockStyle.Top OrElse pControl.Dock = DockStyle.Bottom Then
                pControl.Top = Convert.ToInt32(Math.Ceiling(New Decimal(pControl.Top) * pScaleY))
                pControl.Height = Convert.ToInt32(Math.Ceiling(New Decimal(pControl.Height) * pScaleY))
            End If
            ' Horizontal values are rounded down, so a Left of 13 at 1.5 becomes 19.
            If pControl.Dock = DockStyle.None OrElse pControl.Dock = DockStyle.Left OrElse pControl.Dock = DockStyle.Right Then
                pControl.Left = Convert.ToInt32(Math.Floor(New Decimal(pControl.Left) * pScaleX))
                pControl.Width = Convert.ToInt32(Math.Floor(New Decimal(pControl.Width) * pScaleX))
            End If
            For Each objControl As System.Windows.Forms.Control In pControl.Controls
                ScaleItem(objControl, pScaleX, pScaleY)
            Next
        End Sub

#End Region

    End Class

End Namespace

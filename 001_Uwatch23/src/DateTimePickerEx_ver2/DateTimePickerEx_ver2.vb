' Repaints a DateTimePicker in its BackColor wherever the system window color would show. After
' each WM_PAINT and on each 100 ms timer tick, Redraw captures the control through
' GetControlImage, which recolors SystemColors.Window pixels to BackColor, and then paints that
' image back over the control.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DateTimePickerEx_ver2
Public Class DateTimePickerEx_ver2
    Inherits DateTimePicker

    Private ReadOnly WM_PAINT As Integer = &HF

    Private WithEvents Timer1 As New Timer()
    Public Sub New()
        MyBase.New()
        Timer1.Interval = 100
        ' Runs from construction until Dispose, so the control is repainted every 100 ms.
        Timer1.Start()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                ' Stopped before base disposal so that no later Tick calls Redraw on a disposed
                ' control.
                Timer1.Stop()
                Timer1.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)

        If m.Msg = WM_PAINT Then
            Redraw()
        End If
    End Sub

    Public Function GetControlImage() As Bitmap
        Dim bmp As New Bitmap(Me.Width, Me.Height)

        Me.DrawToBitmap(bmp, New Rectangle(0, 0, Me.Width, Me.Height))

        Using g As Graphics = Graphics.FromImage(bmp)

            Dim cmaps As System.Drawing.Imaging.ColorMap() = {New System.Drawing.Imaging.ColorMap()}
            ' Only pixels exactly equal to SystemColors.Window are remapped, and every other color
            ' is drawn unchanged.
            cmaps(0).OldColor = SystemColors.Window
            cmaps(0).NewColor = Me.BackColor

            Dim attr As New System.Drawing.Imaging.ImageAttributes()
            attr.SetRemapTable(cmaps)


            g.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, attr)
            attr.Dispose()
        End Using

        Return bmp
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Redraw()
    End Sub

    Private Sub Redraw()
        Dim border As Size = SystemInformation.Border3DSize

        Using g As Graphics = Me.CreateGraphics()
            Using bmp As Bitmap = Me.GetControlImage()
                ' DrawToBitmap captures the 3D border too, while CreateGraphics draws in client
                ' coordinates, so the negative offset lines the captured interior up with the
                ' client area.
                g.DrawImage(bmp, -border.Width, -border.Height)
            End Using
        End Using
    End Sub

End Class
End Namespace

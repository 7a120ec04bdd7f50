''' <summary>
''' Paints tool strip label and button backgrounds as a plain fill of each item's own back colour
''' over its content rectangle, in place of the professional renderer's default look.
''' </summary>
Public Class MyToolStripRenderer
    Inherits ToolStripProfessionalRenderer
    Protected Overrides Sub OnRenderLabelBackground(ByVal e As ToolStripItemRenderEventArgs)
        Using background As New SolidBrush(e.Item.BackColor)
            e.Graphics.FillRectangle(background, e.Item.ContentRectangle)
        End Using
    End Sub
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)

        Select Case e.Item.Name
            ' Only these five named buttons get a translucent fill and a royal-blue outline; a
            ' transparent back colour leaves them unpainted.
            Case "ToolStripButton1", "ToolStripButton2", "ToolStripButton3", "ToolStripButton4", "ToolStripButton5"
                If e.Item.BackColor <> Color.Transparent Then
                    ' Alpha 128 of 255 paints the back colour at roughly half opacity.
                    Using background As New SolidBrush(Color.FromArgb(128, e.Item.BackColor))
                        e.Graphics.FillRectangle(background, e.Item.ContentRectangle)
                    End Using
                    e.Graphics.DrawRectangle(Pens.RoyalBlue, e.Item.ContentRectangle)
                End If
            Case Else
                Using background As New SolidBrush(e.Item.BackColor)
                    e.Graphics.FillRectangle(background, e.Item.ContentRectangle)
                End Using
        End Select

    End Sub


End Class

' Stand-in for the map control library: a plain map renderer with no map data. It paints a
' background and a latitude/longitude grid, the custom objects, the centre and user markers; a
' drag pans and the wheel zooms. Positions are in milliseconds of arc (X = longitude, Y = latitude),
' the scale is 1:MapScale at the DPI given to SetDPI, and MapAngle turns north clockwise.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports MpgCommon
Imports MpgCustom

Namespace MpgMap

    Public Enum MapMode
        メール
        SIMPLE
        PANNING
        SelectMode
    End Enum

    Namespace Args
        Public Class CustomObjectHitArgs
            Inherits EventArgs
            Public ReadOnly Property ID As String
            Public Sub New(objectId As String)
                ID = objectId
            End Sub
        End Class
    End Namespace

    Public Class MpgMap
        Inherits UserControl

        Private Const MsPerDeg As Double = 3600000.0
        Private Const EarthRadius As Double = 6378137.0
        ' Metres per millisecond of arc along a meridian.
        Private Const MetresPerMs As Double = EarthRadius * Math.PI / 180.0 / MsPerDeg
        Private Const MetresPerInch As Double = 0.0254
        Private Const CoarsestScale As Integer = 10000000
        Private Shared ReadOnly s_styles As String() = {"標準", "白地図", "道路優先", "夜間"}
        Private Shared ReadOnly s_back As Color() = {Color.FromArgb(242, 239, 228), Color.White, Color.FromArgb(252, 246, 222), Color.FromArgb(30, 38, 54)}
        Private Shared ReadOnly s_grid As Color() = {Color.FromArgb(205, 200, 185), Color.Gainsboro, Color.FromArgb(230, 190, 120), Color.FromArgb(72, 86, 112)}
        ' Grid spacings in milliseconds of arc, from 1 second to 10 degrees.
        Private Shared ReadOnly s_gridSteps As Integer() = {1000, 2000, 5000, 10000, 30000, 60000, 120000, 300000, 600000, 1800000, 3600000, 7200000, 18000000, 36000000}

        Private m_center As New PointLL(503173398, 128439361)
        Private m_scale As Integer = 25000
        Private m_dpi As New PointF(96, 96)
        Private m_style As Integer
        Private ReadOnly m_objects As New List(Of TextObject)
        Private m_dragging As Boolean
        Private m_dragFrom As Point
        Private m_dragCenter As PointLL

        Public Event CustomObjectHit(sender As Object, e As Args.CustomObjectHitArgs)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property MapMode As Global.MpgMap.MapMode = Global.MpgMap.MapMode.メール
        Public Property MapPath As String = "latest"
        Public Property StylePath As String = "latest"
        ' Takes effect at the next ResetMap.
        Public Property StyleName As String = "標準"
        Public Property MapAngle As Single
        Public Property CenterMarker As Boolean
        Public Property UserMarker As Boolean
        Public Property UserMarkerPosition As Point

        Public Property MapScale As Integer
            Get
                Return m_scale
            End Get
            Set(value As Integer)
                m_scale = Math.Max(1, value)
            End Set
        End Property

        Public Property MapCenter As Point
            Get
                Return m_center
            End Get
            Set(value As Point)
                m_center = value
            End Set
        End Property

        Public Function GetMapCenter() As PointLL
            Return m_center
        End Function

        Public Sub SetMapCenter(center As PointLL)
            m_center = center
            Invalidate()
        End Sub

        ''' <summary>Sets the DPI the scale is drawn at and returns the previous one.</summary>
        Public Function SetDPI(dpiX As Single, dpiY As Single) As PointF
            Dim old As PointF = m_dpi
            m_dpi = New PointF(dpiX, dpiY)
            Return old
        End Function

        Public Function EnumStyleName() As String()
            Return CType(s_styles.Clone(), String())
        End Function

        Public Sub ResetMap()
            m_style = Math.Max(0, Array.IndexOf(s_styles, StyleName))
            Invalidate()
        End Sub

        Public Sub RePaint()
            Invalidate()
        End Sub

        ''' <summary>The most detailed scale drawn at a point: street scales over Japan, wide area elsewhere.</summary>
        Public Function GetMaxScale(point As PointLL) As Integer
            Dim lat As Double = point.Y / MsPerDeg, lon As Double = point.X / MsPerDeg
            If lat >= 20 AndAlso lat <= 46 AndAlso lon >= 122 AndAlso lon <= 154 Then Return 1000
            Return 1000000
        End Function

        ''' <summary>Great-circle distance in metres.</summary>
        Public Function CalcDistance(p1 As PointLL, p2 As PointLL) As Double
            Dim toRad As Double = Math.PI / 180.0 / MsPerDeg
            Dim la1 As Double = p1.Y * toRad, la2 As Double = p2.Y * toRad
            Dim a As Double = Math.Sin((la2 - la1) / 2) ^ 2 + Math.Cos(la1) * Math.Cos(la2) * Math.Sin((p2.X - p1.X) * toRad / 2) ^ 2
            Return 2 * EarthRadius * Math.Asin(Math.Min(1.0, Math.Sqrt(a)))
        End Function

        ''' <summary>Client pixels to positions.</summary>
        Public Function Convert(points As Point()) As PointLL()
            Dim res(points.Length - 1) As PointLL
            For i As Integer = 0 To points.Length - 1
                res(i) = ToLL(points(i), ClientRectangle)
            Next
            Return res
        End Function

        ''' <summary>Replaces (or with append adds to) the custom objects; later ones are drawn on top.</summary>
        Public Sub SetCustomData(objects As IEnumerable, append As Boolean)
            If Not append Then m_objects.Clear()
            For Each o As Object In objects
                If TypeOf o Is TextObject Then m_objects.Add(DirectCast(o, TextObject))
            Next
            Invalidate()
        End Sub

        ''' <summary>Raises CustomObjectHit for the topmost object whose icon covers the position.</summary>
        Public Sub CustomObjectHitTest(point As PointLL)
            Dim p As PointF = ToPx(point, ClientRectangle)
            For i As Integer = m_objects.Count - 1 To 0 Step -1
                Dim o As TextObject = m_objects(i)
                Dim q As PointF = ToPx(o.Point, ClientRectangle)
                Dim sz As SizeF = IconSize(o, New PointF(1, 1))
                If Math.Abs(p.X - q.X) <= sz.Width / 2 AndAlso Math.Abs(p.Y - q.Y) <= sz.Height / 2 Then
                    RaiseEvent CustomObjectHit(Me, New Args.CustomObjectHitArgs(o.ID))
                    Return
                End If
            Next
        End Sub

        ''' <summary>Draws the map into rect (device pixels of g, at the DPI set by SetDPI); ratio = old DPI / g's DPI sizes the icons.</summary>
        Public Sub MapPrint(g As Graphics, rect As RectangleF, ratio As PointF)
            Dim unit As GraphicsUnit = g.PageUnit
            g.PageUnit = GraphicsUnit.Pixel
            Render(g, rect, ratio)
            g.PageUnit = unit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Render(e.Graphics, ClientRectangle, New PointF(1, 1))
            MyBase.OnPaint(e)
        End Sub

        Private Function Navigable() As Boolean
            Return MapMode = Global.MpgMap.MapMode.SIMPLE OrElse MapMode = Global.MpgMap.MapMode.メール
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso Navigable() Then
                m_dragging = True
                m_dragFrom = e.Location
                m_dragCenter = m_center
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If m_dragging AndAlso e.Button = MouseButtons.Left Then PanTo(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If m_dragging Then
                PanTo(e.Location)
                m_dragging = False
            End If
            MyBase.OnMouseUp(e)
        End Sub

        ' The point that was under the cursor at the press follows the cursor.
        Private Sub PanTo(p As Point)
            Dim rc As Rectangle = ClientRectangle
            m_center = m_dragCenter
            m_center = ToLL(New PointF(rc.X + rc.Width / 2.0F - (p.X - m_dragFrom.X), rc.Y + rc.Height / 2.0F - (p.Y - m_dragFrom.Y)), rc)
            Invalidate()
        End Sub

        ' One notch halves (forward) or doubles (back) the scale within the drawn range.
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If Navigable() AndAlso e.Delta <> 0 Then
                Dim s As Double = m_scale * 2.0 ^ (-e.Delta / 120.0)
                MapScale = CInt(Math.Max(GetMaxScale(m_center), Math.Min(CoarsestScale, s)))
                Invalidate()
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        ' --- geometry: a local plane around the centre, turned by MapAngle ---

        Private Function PxPerMetre() As SizeF
            Return New SizeF(CSng(m_dpi.X / MetresPerInch / m_scale), CSng(m_dpi.Y / MetresPerInch / m_scale))
        End Function

        Private Function LonFactor() As Double
            Return Math.Max(0.01, Math.Cos(m_center.Y / MsPerDeg * Math.PI / 180.0))
        End Function

        Private Function ToLL(p As PointF, rc As RectangleF) As PointLL
            Dim a As Double = MapAngle * Math.PI / 180.0, k As SizeF = PxPerMetre()
            Dim dx As Double = p.X - (rc.X + rc.Width / 2), dy As Double = p.Y - (rc.Y + rc.Height / 2)
            Dim east As Double = (dx * Math.Cos(a) + dy * Math.Sin(a)) / k.Width
            Dim north As Double = -(-dx * Math.Sin(a) + dy * Math.Cos(a)) / k.Height
            Dim lat As Double = Math.Max(-90 * MsPerDeg, Math.Min(90 * MsPerDeg, m_center.Y + north / MetresPerMs))
            Dim lon As Double = Math.Max(-360 * MsPerDeg, Math.Min(360 * MsPerDeg, m_center.X + east / (MetresPerMs * LonFactor())))
            Return New PointLL(CInt(Math.Round(lon)), CInt(Math.Round(lat)))
        End Function

        Private Function ToPx(p As PointLL, rc As RectangleF) As PointF
            Dim a As Double = MapAngle * Math.PI / 180.0, k As SizeF = PxPerMetre()
            Dim ux As Double = (CDbl(p.X) - m_center.X) * MetresPerMs * LonFactor() * k.Width
            Dim uy As Double = -(CDbl(p.Y) - m_center.Y) * MetresPerMs * k.Height
            Return New PointF(CSng(rc.X + rc.Width / 2 + ux * Math.Cos(a) - uy * Math.Sin(a)),
                              CSng(rc.Y + rc.Height / 2 + ux * Math.Sin(a) + uy * Math.Cos(a)))
        End Function

        ' --- drawing ---

        Private Sub Render(g As Graphics, rc As RectangleF, ratio As PointF)
            Dim state = g.Save()
            g.SetClip(rc)
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            Using back As New SolidBrush(s_back(m_style))
                g.FillRectangle(back, rc)
            End Using
            DrawGrid(g, rc)
            For Each o As TextObject In m_objects
                DrawObject(g, o, ToPx(o.Point, rc), ratio)
            Next
            Dim f As Single = 1 / ratio.X
            If UserMarker Then
                Dim p As PointF = ToPx(UserMarkerPosition, rc)
                Dim flag As PointF() = {p, New PointF(p.X, p.Y - 24 * f), New PointF(p.X + 14 * f, p.Y - 19 * f), New PointF(p.X, p.Y - 14 * f)}
                g.FillPolygon(Brushes.Red, flag)
                Using pen As New Pen(Color.DarkRed, 2 * f)
                    g.DrawLines(pen, flag)
                End Using
            End If
            If CenterMarker Then
                Dim cx As Single = rc.X + rc.Width / 2, cy As Single = rc.Y + rc.Height / 2
                Using pen As New Pen(Color.Red, 2 * f)
                    g.DrawLine(pen, cx - 10 * f, cy, cx + 10 * f, cy)
                    g.DrawLine(pen, cx, cy - 10 * f, cx, cy + 10 * f)
                End Using
            End If
            g.Restore(state)
        End Sub

        ' Meridians and parallels about every 100 pixels, over the area the corners span.
        Private Sub DrawGrid(g As Graphics, rc As RectangleF)
            Dim corners As PointLL() = {ToLL(rc.Location, rc), ToLL(New PointF(rc.Right, rc.Top), rc),
                                        ToLL(New PointF(rc.Left, rc.Bottom), rc), ToLL(New PointF(rc.Right, rc.Bottom), rc)}
            Dim minX As Double = Double.MaxValue, maxX As Double = Double.MinValue, minY As Double = Double.MaxValue, maxY As Double = Double.MinValue
            For Each c As PointLL In corners
                minX = Math.Min(minX, c.X) : maxX = Math.Max(maxX, c.X)
                minY = Math.Min(minY, c.Y) : maxY = Math.Max(maxY, c.Y)
            Next
            Dim want As Double = 100 / PxPerMetre().Height / MetresPerMs
            Dim stepMs As Integer = s_gridSteps(s_gridSteps.Length - 1)
            For Each s As Integer In s_gridSteps
                If s >= want Then stepMs = s : Exit For
            Next
            Using pen As New Pen(s_grid(m_style))
                Dim v As Double = Math.Floor(minX / stepMs) * stepMs
                While v <= maxX AndAlso v < minX + 200.0 * stepMs
                    g.DrawLine(pen, ToPx(New PointLL(CInt(v), CInt(minY)), rc), ToPx(New PointLL(CInt(v), CInt(maxY)), rc))
                    v += stepMs
                End While
                v = Math.Floor(minY / stepMs) * stepMs
                While v <= maxY AndAlso v < minY + 200.0 * stepMs
                    g.DrawLine(pen, ToPx(New PointLL(CInt(minX), CInt(v)), rc), ToPx(New PointLL(CInt(maxX), CInt(v)), rc))
                    v += stepMs
                End While
            End Using
        End Sub

        Private Shared Function IconSize(o As TextObject, ratio As PointF) As SizeF
            If o.Icon Is Nothing Then Return New SizeF(12 / ratio.X, 12 / ratio.Y)
            Return New SizeF(o.Icon.Width / ratio.X, o.Icon.Height / ratio.Y)
        End Function

        Private Sub DrawObject(g As Graphics, o As TextObject, p As PointF, ratio As PointF)
            Dim sz As SizeF = IconSize(o, ratio)
            If o.Icon Is Nothing Then
                Using b As New SolidBrush(o.TextColor)
                    g.FillEllipse(b, p.X - sz.Width / 2, p.Y - sz.Height / 2, sz.Width, sz.Height)
                End Using
            Else
                g.DrawImage(o.Icon, p.X - sz.Width / 2, p.Y - sz.Height / 2, sz.Width, sz.Height)
            End If
            Dim titleFont As Font = If(o.TitleFont, Font)
            Using textBrush As New SolidBrush(o.TextColor)
                If o.BallonStyle = MpgCustomEnum.BallonStyleEnum.Pin Then
                    Dim ts As SizeF = g.MeasureString(o.Title, titleFont)
                    g.DrawString(o.Title, titleFont, textBrush, p.X + o.Offset.X / ratio.X - ts.Width / 2, p.Y + sz.Height / 2 + o.Offset.Y / ratio.Y)
                    Return
                End If
                ' Balloon: the title, and for AdvBallon the comment lines under it, in a box centred at Offset.
                Dim commentFont As Font = If(o.CommentFont, titleFont)
                Dim comment As String = If(o.BallonStyle = MpgCustomEnum.BallonStyleEnum.AdvBallon, If(o.Comment, "").TrimEnd(), "")
                Dim t As SizeF = g.MeasureString(o.Title, titleFont)
                Dim c As SizeF = If(comment = "", SizeF.Empty, g.MeasureString(comment, commentFont))
                Dim w As Single = Math.Max(t.Width, c.Width) + 6, h As Single = t.Height + c.Height + 4
                Dim box As New RectangleF(p.X + o.Offset.X / ratio.X - w / 2, p.Y + o.Offset.Y / ratio.Y - h / 2, w, h)
                Dim pen As Pen = If(o.Pen, Pens.Black)
                g.DrawLine(pen, p.X, p.Y, box.Left, box.Top + h / 2)
                g.FillRectangle(If(o.Brush, Brushes.White), box)
                g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height)
                g.DrawString(o.Title, titleFont, textBrush, box.X + 3, box.Y + 2)
                If comment <> "" Then g.DrawString(comment, commentFont, textBrush, box.X + 3, box.Y + 2 + t.Height)
            End Using
        End Sub
    End Class

End Namespace

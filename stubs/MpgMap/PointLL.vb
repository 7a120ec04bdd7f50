' Stand-in for the map control library: a position in milliseconds of arc
' (1/3600000 degree), X = longitude, Y = latitude.
Imports System.Drawing

Namespace MpgCommon

    Public Structure PointLL
        Public Property X As Integer
        Public Property Y As Integer

        Public Sub New(x As Integer, y As Integer)
            Me.X = x
            Me.Y = y
        End Sub

        ' The control keeps its centre and user marker as Points holding the same X/Y values.
        Public Shared Widening Operator CType(p As PointLL) As Point
            Return New Point(p.X, p.Y)
        End Operator

        Public Shared Widening Operator CType(p As Point) As PointLL
            Return New PointLL(p.X, p.Y)
        End Operator
    End Structure

End Namespace

' Stand-in for the map control library: a custom map object (icon and title at a point, with an
' optional balloon) that MpgMap.SetCustomData draws.
Imports System.Drawing
Imports MpgCommon

Namespace MpgCustom

    Public Class MpgCustomEnum
        Public Enum BallonStyleEnum
            Pin         ' icon with its title under it
            Balloon     ' icon with the title in a box at Offset
            AdvBallon   ' icon with title and comment in a box at Offset
        End Enum

        Public Enum IconZoomLevelEnum
            Zoom        ' icon keeps its screen size, enlarged in print by the DPI ratio
        End Enum

        Public Enum OriginStyleEnum
            Align_Normal    ' icon centred on the point
        End Enum
    End Class

    Public Class TextObject
        Public Property ID As String = ""
        Public Property Point As PointLL
        Public Property Icon As Image
        Public Property Title As String = ""
        Public Property TitleFont As Font
        Public Property Comment As String = ""
        Public Property CommentFont As Font
        Public Property TextColor As Color = Color.Black
        Public Property BallonStyle As MpgCustomEnum.BallonStyleEnum
        ' Centre of the balloon, in pixels from the point.
        Public Property Offset As System.Drawing.Point
        Public Property Pen As System.Drawing.Pen
        Public Property Brush As System.Drawing.Brush
        Public Property IconZoom As MpgCustomEnum.IconZoomLevelEnum
        Public Property OriginStyle As MpgCustomEnum.OriginStyleEnum
    End Class

End Namespace

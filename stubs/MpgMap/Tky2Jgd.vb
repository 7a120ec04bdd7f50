' Stand-in for the map control library: Tokyo datum <-> JGD2000 conversion by the published
' approximate linear formula, on positions in milliseconds of arc.
Imports MpgCommon

Namespace MpgTransform

    Public Class Tky2Jgd
        Private Const MsPerDeg As Double = 3600000.0
        Private Shared ReadOnly s_instance As New Tky2Jgd

        ' The parameter set name ("latest") selects nothing here: there is one formula.
        Public Shared Function GetInstance(path As String) As Tky2Jgd
            Return s_instance
        End Function

        Public Function ToJgd(p As PointLL) As PointLL
            Dim lat As Double = p.Y / MsPerDeg, lon As Double = p.X / MsPerDeg
            Return Make(lon - 0.000046038 * lat - 0.000083043 * lon + 0.01004,
                        lat - 0.00010695 * lat + 0.000017464 * lon + 0.0046017)
        End Function

        Public Function ToTky(p As PointLL) As PointLL
            Dim lat As Double = p.Y / MsPerDeg, lon As Double = p.X / MsPerDeg
            Return Make(lon + 0.000046047 * lat + 0.000083049 * lon - 0.010041,
                        lat + 0.00010696 * lat - 0.000017467 * lon - 0.004602)
        End Function

        Private Shared Function Make(lonDeg As Double, latDeg As Double) As PointLL
            Return New PointLL(CInt(Math.Round(lonDeg * MsPerDeg)), CInt(Math.Round(latDeg * MsPerDeg)))
        End Function
    End Class

End Namespace

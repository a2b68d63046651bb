''' <summary>
''' Holds integer limits as public, freely writable fields with no checks: a position range, a
''' tolerance, and normal and fast travel and braking values.
''' </summary>
Public Class IxrarixCraneAxisLimits
    Public MinPos As Integer

    Public MaxPos As Integer

    Public Tolerance As Integer

    Public TravelPerSecond As Integer

    Public BrakingDistance As Integer

    Public BrakingRamp As Integer

    Public TravelPerSecondFast As Integer

    Public BrakingDistanceFast As Integer

    Public BrakingRampFast As Integer

    Public OemDistanceLimit As Integer
End Class

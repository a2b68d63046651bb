''' <summary>
''' Serialized as a child of IxrarixWinchConfig. Any value missing from the XML stays 0, and
''' PolynomScaling stays Nothing.
''' </summary>
Public Class IxrarixCalibrationValues
    Public Offset As Integer
    Public Scale As Integer
    Public MinPos As Integer
    Public MaxPos As Integer
    Public ReachedTolerance As Integer
    Public SpeedSlowFrequency As Integer
    Public SpeedNormalFrequency As Integer
    Public SailDimensionA As Integer        ' Length from base point of drive until hook end, or last Sail line entry point.
    Public PolynomScaling As String
End Class

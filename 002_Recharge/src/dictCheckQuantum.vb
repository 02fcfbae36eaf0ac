''' <summary>
''' Plain holder of eight public string fields; it has no methods or validation.
''' </summary>
Public Class DictCheckQuantum
    Public ServiceApplicationn As String
    Public AppTypee As String
    Public Minn As String
    Public Maxx As String
    Public AllowedQuantumm As String
    Public NotAllowedQuantumm As String
    Public MinMobLengthh As String
    Public MaxMobLengthh As String

End Class

''' <summary>
''' Plain holder of seven public string fields, with no behaviour.
''' </summary>
Public Class DictGlobalServices
    Public Servicee As String
    Public ShortNamee As String
    Public RRR As String
    Public STVV As String
    Public BPP As String
    Public PPP As String
    Public DTHH As String
End Class

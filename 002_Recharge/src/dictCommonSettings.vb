''' <summary>
''' A single key and value pair, both kept as plain text.
''' </summary>
Public Class DictCommonSettings
    Public KeyNamee As String
    Public Vall As String

End Class

''' <summary>
''' Plain key and value pair of strings, with no methods.
''' </summary>
Public Class DictCommonSettings
    Public KeyName As String
    Public Value As String

End Class

''' <summary>
''' Plain holder of four public string fields, with no behaviour.
''' </summary>
Public Class DictPersonalNotification
    Public UNamee As String
    Public ApiSuccesss As String
    Public ApiFaill As String
    Public Sourcee As String

End Class

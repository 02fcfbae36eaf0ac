''' <summary>
''' Pairs a Circlee string with a Seriess string; it has no behaviour.
''' </summary>
Public Class DictCircle
    Public Circlee As String
    Public Seriess As String
End Class

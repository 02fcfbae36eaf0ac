''' <summary>
''' Plain holder of three public string fields, with no behaviour.
''' </summary>
Public Class DictUserNotify
    Public UserNamee As String
    Public Mobilenoo As String
    Public Emaill As String
End Class

''' <summary>
''' Six public string fields, all of which DictUserDetail also declares; it has no behaviour.
''' </summary>
Public Class DictModifyUserDetail
    Public UserNamee As String
    Public IsActivee As String
    Public DoAccountingg As String
    Public AllowedServicee As String
    Public NotAllowedServicee As String
    Public AllowedIPP As String

End Class

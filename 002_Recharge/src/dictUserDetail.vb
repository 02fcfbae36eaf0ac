''' <summary>
''' Plain holder of fifteen public string fields. Its UserNamee, IsActivee, DoAccountingg,
''' AllowedServicee, NotAllowedServicee and AllowedIPP fields repeat those of DictModifyUserDetail,
''' and it has no methods.
''' </summary>
Public Class DictUserDetail
    Public UserNamee As String
    Public Pwordd As String
    Public MobileNumberr As String
    Public Pinn As String
    Public Cityy As String
    Public Emaill As String
    Public Limitt As String
    Public FailAttemptt As String
    Public TypeNamee As String
    Public Parentt As String
    Public IsActivee As String
    Public DoAccountingg As String
    Public AllowedServicee As String
    Public NotAllowedServicee As String
    Public AllowedIPP As String

End Class

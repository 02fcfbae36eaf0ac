''' <summary>
''' Plain holder of eight public string fields; it has no methods of its own.
''' </summary>
Public Class DictRechargeApi
    Public SettingNamee As String
    Public SMSApplicationn As String
    Public AppTypee As String
    Public Logicc As String
    Public Urll As String
    Public Unamee As String
    Public Pwordd As String
    Public ApiFromm As String
End Class

''' <summary>
''' Six public string fields, identical to those of DictUssdSetting; it has no methods or checks.
''' </summary>
Public Class DictUssdStkSetting
    Public SettingNamee As String
    Public UssdApplicationn As String
    Public AppTypee As String
    Public SMSFormatt As String
    Public SMSFromm As String
    Public PauseSettingg As String

End Class

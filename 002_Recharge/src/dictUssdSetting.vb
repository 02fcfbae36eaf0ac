''' <summary>
''' Six public string fields, the same set that DictUssdStkSetting declares; it has no behaviour.
''' </summary>
Public Class DictUssdSetting
    Public SettingNamee As String
    Public UssdApplicationn As String
    Public AppTypee As String
    Public SMSFormatt As String
    Public SMSFromm As String
    Public PauseSettingg As String

End Class

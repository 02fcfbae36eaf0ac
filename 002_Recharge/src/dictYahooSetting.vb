''' <summary>
''' Six public string fields, the same set as DictFbSetting; it has no behaviour.
''' </summary>
Public Class DictYahooSetting
    Public SettingNamee As String
    Public SMSApplicationn As String
    Public AppTypee As String
    Public SMSFormatt As String
    Public SMSToo As String
    Public SMSFromm As String

End Class

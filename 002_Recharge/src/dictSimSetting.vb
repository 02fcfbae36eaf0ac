''' <summary>
''' Plain holder of six public string fields, with no behaviour.
''' </summary>
Public Class DictSimSetting
    Public SettingNamee As String
    Public SimApplicationn As String
    Public AppTypee As String
    Public SenderIDD As String
    Public PauseSettingg As String
    Public Stkk As String
End Class

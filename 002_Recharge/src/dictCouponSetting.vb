''' <summary>
''' Plain holder of eight public string fields, with no methods or checks of its own.
''' </summary>
Public Class DictCouponSetting
    Public SettingNamee As String
    Public Servicee As String
    Public Typee As String
    Public CouponModee As String
    Public Formatt As String
    Public CToo As String
    Public CFromm As String
    Public PauseSettingg As String

End Class

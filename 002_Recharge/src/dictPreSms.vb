''' <summary>
''' Plain holder of six public string fields, with no behaviour.
''' </summary>
Public Class DictPreSms
    Public SMSApplicationn As String
    Public AppTypee As String
    Public SMSFormatt As String
    Public SMSToo As String
    Public RechargeAmtt As String
    Public SmsActivee As String
End Class

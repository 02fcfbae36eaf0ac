Namespace SMS.Decoder
''' <summary>
''' SMS-DELIVER with a user-data header (TP_UDHL, IE), such as one piece of a long message.
''' </summary>
Public Class EMS_RECEIVED
    Inherits SMS_RECEIVED

    Public Sub New(ByVal pdu As String)
        MyBase.New(pdu)
    End Sub
End Class
End Namespace

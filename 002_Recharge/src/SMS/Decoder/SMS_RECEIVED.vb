Namespace SMS.Decoder
''' <summary>
''' SMS-DELIVER, a message received: originating address, PID, DCS, SMSC time stamp, user data.
''' </summary>
Public Class SMS_RECEIVED
    Inherits SMSBase
    Public SrcAddressValue As String, SrcAddressType As Integer, TP_SCTS As Date

    Public Sub New(ByVal pdu As String)
        MyBase.New(pdu)
        ReadAddress(SrcAddressValue, SrcAddressType)
        Pos += 2 ' TP-PID
        TP_DCS = ReadByte()
        TP_SCTS = ReadTime()
        ReadUserData()
    End Sub
End Class
End Namespace

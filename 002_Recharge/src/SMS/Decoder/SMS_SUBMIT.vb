Namespace SMS.Decoder
''' <summary>
''' SMS-SUBMIT, a message to send: reference, destination address, PID, DCS, validity period, user data.
''' </summary>
Public Class SMS_SUBMIT
    Inherits SMSBase
    Public DesAddressValue As String, DesAddressType As Integer

    Public Sub New(ByVal pdu As String)
        MyBase.New(pdu)
        Pos += 2 ' TP-MR
        ReadAddress(DesAddressValue, DesAddressType)
        Pos += 2 ' TP-PID
        TP_DCS = ReadByte()
        ' Validity period by TP-VPF (bits 4-3): none, enhanced (7 octets), relative (1), absolute (7).
        Pos += {0, 14, 2, 14}((FirstOctet >> 3) And 3)
        ReadUserData()
    End Sub
End Class
End Namespace

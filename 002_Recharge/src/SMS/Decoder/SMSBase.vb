Namespace SMS.Decoder
''' <summary>
''' One GSM 03.40 PDU as a modem gives it in PDU mode (hex, led by the SMSC address): the fields all
''' kinds share, the user data with its header, and the text decoders.
''' </summary>
Public Class SMSBase
    Public Enum SMSType
        SMS_RECEIVED
        SMS_SUBMIT
        SMS_STATUS_REPORT
        EMS_RECEIVED
        EMS_SUBMIT
    End Enum
    ' GSM default alphabet by septet value; 1B escapes to the extension table (codes -> chars).
    Private Const GSM As String = "@£$¥èéùìòÇ" & vbLf & "Øø" & vbCr & "ÅåΔ_ΦΓΛΩΠΨΣΘΞ" & ChrW(27) & "ÆæßÉ !""#¤%&'()*+,-./0123456789:;<=>?¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà"
    Private Const ExtCodes As String = vbLf & ChrW(20) & "()/<=>@e", ExtChars As String = vbFormFeed & "^{}\[~]|€"
    Public TP_DCS, TP_UDL, TP_UDHL As Integer
    Public TP_UD As String = ""
    ''' <summary>The user-data header's information elements in order; Nothing without any.</summary>
    Public IE() As InformationElement
    Protected Code As String, Pos, FirstOctet, Fill As Integer

    Protected Sub New(ByVal pdu As String)
        Code = pdu.Trim().ToUpper()
        Pos = 2 + 2 * Convert.ToInt32(Code.Substring(0, 2), 16)
        FirstOctet = ReadByte()
    End Sub

    ''' <summary>The kind from the first octet after the SMSC: TP-MTI (bits 1-0), TP-UDHI (bit 6).</summary>
    Public Shared Function GetSMSType(ByVal pdu As String) As SMSType
        Dim fo = New SMSBase(pdu).FirstOctet, udh = (fo And &H40) <> 0
        Select Case fo And 3
            Case 0 : Return If(udh, SMSType.EMS_RECEIVED, SMSType.SMS_RECEIVED)
            Case 1 : Return If(udh, SMSType.EMS_SUBMIT, SMSType.SMS_SUBMIT)
            Case 2 : Return SMSType.SMS_STATUS_REPORT
        End Select
        Throw New FormatException("Reserved message type in PDU " & pdu)
    End Function

    Protected Function ReadByte() As Integer
        ReadByte = Convert.ToInt32(Code.Substring(Pos, 2), 16)
        Pos += 2
    End Function

    ' Address: digit count, type of address, the digits in swapped semi-octets (F pads an odd count);
    ' an alphanumeric address (type of number 101) holds 7-bit text in as many semi-octets.
    Protected Sub ReadAddress(ByRef value As String, ByRef type As Integer)
        Dim digits = ReadByte()
        type = ReadByte()
        Dim hex = Code.Substring(Pos, 2 * ((digits + 1) \ 2))
        Pos += hex.Length
        If (type And &H70) = &H50 Then
            value = Unpack7(hex, digits * 4 \ 7, 0)
        Else
            value = String.Concat(Enumerable.Range(0, hex.Length \ 2).Select(Function(i) StrReverse(hex.Substring(2 * i, 2)))).TrimEnd("F"c)
        End If
    End Sub

    ' Time stamp: year, month, day, hour, minute, second in swapped semi-octets, then the zone in
    ' quarter hours, bit 3 of its tens digit the sign. Returned as this machine's local time.
    Protected Function ReadTime() As Date
        Dim d(6) As Integer
        For i = 0 To 6
            Dim b = ReadByte()
            d(i) = (b And If(i < 6, 15, 7)) * 10 + (b >> 4)
            If i = 6 AndAlso (b And 8) <> 0 Then d(i) = -d(i)
        Next
        Return New DateTimeOffset(2000 + d(0), d(1), d(2), d(3), d(4), d(5), TimeSpan.FromMinutes(15 * d(6))).LocalDateTime
    End Function

    ' User data: its length (septets in the 7-bit alphabet, else octets); with TP-UDHI a header (its
    ' length, then elements: identifier, length, data) comes first, and 7-bit text then starts on the
    ' next septet boundary, Fill bits on.
    Protected Sub ReadUserData()
        TP_UDL = ReadByte()
        Dim g = TP_DCS >> 4, septets = If(g < 8, (TP_DCS And &HC) = 0, If(g = &HF, (TP_DCS And 4) = 0, g <> &HE))
        Dim last = Pos + 2 * If(septets, (TP_UDL * 7 + 7) \ 8, TP_UDL)
        If (FirstOctet And &H40) <> 0 Then
            TP_UDHL = ReadByte()
            Dim ends = Pos + 2 * TP_UDHL, list As New List(Of InformationElement)
            Do While Pos < ends
                Dim e As New InformationElement With {.Identifier = ReadByte()}
                Dim n = ReadByte()
                e.Data = If(e.Identifier = 0, "00", "") & Code.Substring(Pos, 2 * n)
                list.Add(e)
                Pos += 2 * n
            Loop
            If list.Count > 0 Then IE = list.ToArray()
            Fill = (7 - 8 * (1 + TP_UDHL) Mod 7) Mod 7
        End If
        TP_UD = Code.Substring(Pos, last - Pos)
    End Sub

    ''' <summary>Text of septets packed in hex (this PDU's user data: after its header's fill bits).</summary>
    Public Function Decode7Bit(ByVal hex As String, ByVal septets As Integer) As String
        Return Unpack7(hex, septets, Fill)
    End Function

    Public Function DecodeUnicode(ByVal hex As String) As String
        Return System.Text.Encoding.BigEndianUnicode.GetString(Bytes(hex))
    End Function

    Private Shared Function Bytes(ByVal hex As String) As Byte()
        Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(2 * i, 2), 16)).ToArray()
    End Function

    Private Shared Function Unpack7(ByVal hex As String, ByVal septets As Integer, ByVal skip As Integer) As String
        Dim b = Bytes(hex), s As New System.Text.StringBuilder, esc = False
        For i = 0 To Math.Min(septets, (b.Length * 8 - skip) \ 7) - 1
            Dim bit = skip + 7 * i, v = CInt(b(bit \ 8)) >> (bit Mod 8)
            If bit Mod 8 > 1 Then v = v Or CInt(b(bit \ 8 + 1)) << (8 - bit Mod 8)
            v = v And &H7F
            If esc AndAlso ExtCodes.IndexOf(ChrW(v)) >= 0 Then
                s.Append(ExtChars(ExtCodes.IndexOf(ChrW(v))))
            ElseIf v <> 27 Then
                s.Append(GSM(v))
            End If
            esc = v = 27 AndAlso Not esc
        Next
        Return s.ToString()
    End Function
End Class
End Namespace

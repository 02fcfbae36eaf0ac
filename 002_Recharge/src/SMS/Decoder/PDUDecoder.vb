' Turns a hex PDU string into one flat BaseInfo record. Decode asks SMSBase for the message kind
' and builds the matching parser object. It then copies the sender or recipient number,
' timestamps, EMS piece numbers and status-report fields, and decodes the user data as 7-bit or
' Unicode text according to the data coding scheme. Errors never leave Decode: they are caught and
' shown in Text. The constructor runs the same decoding on its argument.
Imports Recharge.SMS.Decoder

Namespace SMS.Decoder
Public Class PDUDecoder

    Public Sub New(ByVal PDUCode As String)
        Me.Decode(PDUCode)
    End Sub
    ''' <summary>
    ''' One record for every PDU kind; each case fills only its own fields, so the rest keep
    ''' structure defaults (Nothing, zero or the default Date).
    ''' </summary>
    Public Structure BaseInfo
        Public SourceNumber As String
        Public DestinationNumber As String
        ''' <summary>
        ''' DateTime ish,Properties.Formated 
        ''' </summary>
        Public ReceivedDate As Date
        Public Text As String
        Public Type As SMSBase.SMSType
        Public EMSTotolPiece As Int32
        Public EMSCurrentPiece As Int32
        ''' <summary>
        ''' Set only for status reports, from the parser's status value; DestinationReceivedDate
        ''' likewise gets TP_DP there and stays Nothing otherwise.
        ''' </summary>
        Public StatusFromReport As SMS_STATUS_REPORT.EnumStatus
        Public DestinationReceivedDate As Object
    End Structure
    Public Shared Function Decode(ByVal PDUCode As String) As BaseInfo
        ' Declared As Object, so the members used below are resolved at run time; a parser lacking
        ' one throws, and the catch turns that into the error text.
        Dim PDU As Object
        Dim result As BaseInfo
        Dim SMSType As SMSBase.SMSType
        Try
            SMSType = SMSBase.GetSMSType(PDUCode)
            result.Type = SMSType

            Select Case SMSType
                Case SMSBase.SMSType.EMS_RECEIVED
                    Dim ie As String
                    PDU = New EMS_RECEIVED(PDUCode)
                    result.SourceNumber = PDU.SrcAddressValue
                    ' Address type &H91 marks an international number in GSM 03.40, so a leading
                    ' plus is added to the digits.
                    If PDU.SrcAddressType = &H91 Then
                        result.SourceNumber = "+" & result.SourceNumber
                    End If
                    result.ReceivedDate = PDU.TP_SCTS
                    ' Only the first information element is read. Characters 5-6 of its data give
                    ' the total piece count and characters 7-8 the current piece, in hex; Mid is 1-based.
                    If PDU.IE IsNot Nothing Then
                        ie = PDU.IE(0).Data
                        result.EMSTotolPiece = CInt("&H" & Mid(ie, 5, 2))
                        result.EMSCurrentPiece = CInt("&H" & Mid(ie, 7, 2))
                    End If
                Case SMSBase.SMSType.SMS_RECEIVED
                    PDU = New SMS_RECEIVED(PDUCode)

                    result.SourceNumber = PDU.SrcAddressValue
                    If PDU.SrcAddressType = &H91 Then
                        result.SourceNumber = "+" & result.SourceNumber
                    End If
                    result.ReceivedDate = PDU.TP_SCTS

                Case SMSBase.SMSType.EMS_SUBMIT
                    PDU = New EMS_SUBMIT(PDUCode)


                    result.DestinationNumber = PDU.DesAddressValue
                    If PDU.DesAddressType = &H91 Then
                        result.DestinationNumber = "+" & result.DestinationNumber
                    End If

                    ' Same piece-number layout as in the received EMS case.
                    If PDU.IE IsNot Nothing Then
                        Dim ie As String
                        ie = PDU.IE(0).Data
                        result.EMSTotolPiece = CInt("&H" & Mid(ie, 5, 2))
                        result.EMSCurrentPiece = CInt("&H" & Mid(ie, 7, 2))
                    End If

                Case SMSBase.SMSType.SMS_SUBMIT
                    PDU = New SMS_SUBMIT(PDUCode)
                    result.DestinationNumber = PDU.DesAddressValue
                    If PDU.DesAddressType = &H91 Then
                        result.DestinationNumber = "+" & result.DestinationNumber
                    End If

                Case SMSBase.SMSType.SMS_STATUS_REPORT
                    PDU = New SMS_STATUS_REPORT(PDUCode)

                    result.SourceNumber = PDU.SrcAddressValue
                    If PDU.SrcAddressType = &H91 Then
                        result.SourceNumber = "+" & result.SourceNumber
                    End If
                    result.ReceivedDate = PDU.TP_SCTS
                    result.DestinationReceivedDate = PDU.TP_DP
                    result.StatusFromReport = CType(PDU.status, SMS_STATUS_REPORT.EnumStatus)
                Case Else
                    ' Any other type is not decoded: the catch sets the error text.
                    Throw New NotSupportedException("PDU type " & SMSType.ToString())
            End Select

            ' Data coding scheme 0 means the GSM 7-bit default alphabet; any other value is
            ' decoded as Unicode.
            If PDU.tp_DCS = 0 Then
                If SMSType = SMSBase.SMSType.SMS_RECEIVED Or SMSType = SMSBase.SMSType.SMS_STATUS_REPORT Or SMSType = SMSBase.SMSType.SMS_SUBMIT Then
                    result.Text = PDU.decode7bit(PDU.tp_UD, PDU.TP_UDL)
                End If
                If SMSType = SMSBase.SMSType.EMS_RECEIVED Or SMSType = SMSBase.SMSType.EMS_SUBMIT Then
                    ' The user data header (tp_udhl octets plus its length octet) is counted in
                    ' the septet length, so its size in septets is subtracted: with tp_udhl 5,
                    ' 8*6/7 ≈ 6.86 comes off tp_udl, since / is floating division.
                    result.Text = PDU.decode7bit(PDU.tp_ud, PDU.tp_udl - (8 * (1 + PDU.tp_udhl) / 7))
                End If
            Else
                result.Text = PDU.DecodeUnicode(PDU.TP_UD)
            End If
        Catch ex As Exception
            ' Any failure, including an unsupported type, a missing late-bound member or a bad hex
            ' field, lands here: Text gets an error prefix plus the raw PDU, and fields filled
            ' before the failure are kept.
            result.Text = "PDU½âÂë´íÎó:" & PDUCode
        End Try
        Return result

    End Function

End Class
End Namespace

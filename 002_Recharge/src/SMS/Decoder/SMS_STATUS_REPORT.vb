Namespace SMS.Decoder
''' <summary>
''' SMS-STATUS-REPORT: reference and recipient of the message sent, SMSC time stamp, discharge time
''' (TP_DP) and status. It carries no text.
''' </summary>
Public Class SMS_STATUS_REPORT
    Inherits SMSBase
    ''' <summary>TP-ST: 0x-- delivered, 2x-- still trying, 4x-- failed, 6x-- failed after tries.</summary>
    Public Enum EnumStatus
        ReceivedBySME = &H0
        ForwardedUnconfirmed = &H1
        ReplacedBySC = &H2
        CongestionTrying = &H20
        SMEBusyTrying = &H21
        NoResponseTrying = &H22
        ServiceRejectedTrying = &H23
        QualityUnavailableTrying = &H24
        SMEErrorTrying = &H25
        RemoteProcedureError = &H40
        IncompatibleDestination = &H41
        ConnectionRejected = &H42
        NotObtainable = &H43
        QualityUnavailable = &H44
        NoInterworking = &H45
        ValidityPeriodExpired = &H46
        DeletedByOriginator = &H47
        DeletedBySCAdministration = &H48
        MessageNotExist = &H49
        Congestion = &H60
        SMEBusy = &H61
        NoResponse = &H62
        ServiceRejected = &H63
        QualityUnavailableFinal = &H64
        SMEError = &H65
    End Enum
    Public SrcAddressValue As String, SrcAddressType As Integer, TP_SCTS, TP_DP As Date, Status As EnumStatus

    Public Sub New(ByVal pdu As String)
        MyBase.New(pdu)
        Pos += 2 ' TP-MR, the reference of the message reported on
        ReadAddress(SrcAddressValue, SrcAddressType)
        TP_SCTS = ReadTime()
        TP_DP = ReadTime()
        Status = ReadByte()
    End Sub
End Class
End Namespace

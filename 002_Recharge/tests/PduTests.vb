Imports Recharge.SMS.Decoder

''' <summary>
''' The modem's PDU mode: PDUDecoder.Decode over the SMS PDU classes.
''' </summary>
Public Class PduTests
    ''' <summary>
    ''' Builds the expected local time from wall-clock fields at an offset of zoneMinutes (330 is
    ''' +5:30, -300 is -5:00). The asserts then hold whatever zone the machine is in, provided the
    ''' decoder applies the timestamp's own zone.
    ''' </summary>
    Private Shared Function At(ByVal y As Integer, ByVal mo As Integer, ByVal d As Integer, ByVal h As Integer, ByVal mi As Integer, ByVal s As Integer, ByVal zoneMinutes As Integer) As Date
        Return New DateTimeOffset(y, mo, d, h, mi, s, TimeSpan.FromMinutes(zoneMinutes)).LocalDateTime
    End Function

    <Fact>
    Public Sub SevenBitFromInternationalNumber()
        ' One decode of a received message, whose type, sender, local received time and 7-bit text
        ' are all checked.
        Dim r = PDUDecoder.Decode("0791198954800710040C9119896745230100004230514152632251D2F2181D969FCBA0B719249DBB6A3010FD0DCAE162B219AD66BBE140F3FA785C9ECFCD75B60B240CB37520E9DC1593C15CB71A68C3A3E2DD49328846ABD5363E10001483E96630")
        Assert.Equal(SMSBase.SMSType.SMS_RECEIVED, r.Type)
        Assert.Equal("+919876543210", r.SourceNumber)
        Assert.Equal(At(2024, 3, 15, 14, 25, 36, 330), r.ReceivedDate)
        Assert.Equal("Recharge of Rs.50 to 9812345678 successful. Bal: Rs.120.75 [TxnId 4455] @ 10:30", r.Text)
    End Sub

    <Fact>
    Public Sub Ucs2AndAlphanumericSender()
        ' Only the text is checked here, so the Devanagari letters and the rupee sign have to come
        ' through whole from the UCS-2 body.
        Assert.Equal("रिचार्ज सफल ₹50", PDUDecoder.Decode("0791198954800710040C911989674523010008423051415263221E0930093F091A093E0930094D091C00200938092B0932002020B900350030").Text)
        Dim r = PDUDecoder.Decode("0791198954800710040BD0C1A4945A640200004221133295950A22D9775D0E1287D961F7B80C4ACF41D2B92B9773D560A00DEABDDEA4409B32")
        ' The sender is a name rather than a +number, so SourceNumber must hold the letters as
        ' they are.
        Assert.Equal("AIRTEL", r.SourceNumber)
        ' This zone is five hours behind UTC; together with the 330 above, both signs of offset
        ' are covered.
        Assert.Equal(At(2024, 12, 31, 23, 59, 59, -300), r.ReceivedDate)
        ' The braces and the euro sign are GSM 7-bit extension characters, so this text also
        ' checks the escape handling.
        Assert.Equal("Your balance is Rs.99.50 {ok} €", r.Text)
    End Sub

    ''' <summary>
    ''' Each row is one piece of a longer message. The total and current piece numbers must come
    ''' from its header, and Text must hold only the piece's own words. The rows cover 7-bit and
    ''' UCS-2 bodies and a two-digit count (12, 11).
    ''' </summary>
    <Theory>
    <InlineData("0791198954800710440C9119896745230100004230514152632220050003A7020286ECF73CED3E83C46176D83D2E83A47357AD0673C96A", 2, 2, "Closing balance Rs.550.25")>
    <InlineData("0791198954800710440C911989674523010000423051415263222006080412340302D3F2F8ED2683E0E9F2B8CC02C56C2D719A0E9297CD", 3, 2, "Second piece, 16-bit ref")>
    <InlineData("0791198954800710440C91198967452301000842305141526322180500030502020926094209380930093E0020092D093E0917", 2, 2, "दूसरा भाग")>
    <InlineData("0791198954800710440C9119896745230100004230514152632213050003050C0BE0E9F2B80CA2DFCB6C7B19", 12, 11, "piece twelve")>
    Public Sub MultiPartHeaders(ByVal pdu As String, ByVal total As Integer, ByVal current As Integer, ByVal text As String)
        Dim r = PDUDecoder.Decode(pdu)
        ' Every row here is expected as EMS_RECEIVED, never SMS_RECEIVED.
        Assert.Equal(SMSBase.SMSType.EMS_RECEIVED, r.Type)
        Assert.Equal(total, r.EMSTotolPiece)
        Assert.Equal(current, r.EMSCurrentPiece)
        Assert.Equal(text, r.Text)
    End Sub

    <Fact>
    Public Sub SubmitAndStatusReport()
        ' For a sent message, the number is read into DestinationNumber rather than SourceNumber.
        Dim s = PDUDecoder.Decode("0011000C911989214365870000AA1AD4F29C0E6A97E7F3F0B90C32CBDF6D90B43C4687E5E732")
        Assert.Equal("+919812345678", s.DestinationNumber)
        Assert.Equal("Test message from Recharge", s.Text)
        ' A sent piece with a header keeps only its own text, "tail".
        Assert.Equal("tail", PDUDecoder.Decode("0041000C9119892143658700000B050003090202E8E1341B").Text)
        Dim r = PDUDecoder.Decode("0791198954800710064D0C91198921436587423051415263224230614152632246")
        Assert.Equal(SMSBase.SMSType.SMS_STATUS_REPORT, r.Type)
        Assert.Equal("+919812345678", r.SourceNumber)
        Assert.Equal(SMS_STATUS_REPORT.EnumStatus.ValidityPeriodExpired, r.StatusFromReport)
        Assert.Equal(At(2024, 3, 16, 14, 25, 36, 330), CDate(r.DestinationReceivedDate))
    End Sub

    <Fact>
    Public Sub ReservedTypeGivesTheErrorText()
        ' An input Decode can't place doesn't throw here: the result's Text ends with the whole
        ' PDU string.
        Dim pdu = "00030C9119896745230100004230514152632200"
        Assert.EndsWith(pdu, PDUDecoder.Decode(pdu).Text)
    End Sub
End Class

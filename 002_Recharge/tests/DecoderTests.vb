''' <summary>
''' The operator reply decoders: each branch's reading of a reply laid out for its split positions,
''' the trained dictionary for replies no branch knows, and the status word alone for a short reply.
''' </summary>
Public Class DecoderTests
    <Theory>
    <InlineData("Your transaction 8812345 for Rs 100 to mobile 9876543210 is successful. Your balance is Rs 4520.50", "success 9876543210 100 4520.50 8812345")>
    <InlineData("Dear Retailer, your recharge request has failed transaction number 7712345 for Rs 50 to mobile 9876543210. Your balance is Rs 1200", "failed 9876543210 50 1200 7712345")>
    <InlineData("Dear Retailer your account balance is Rs:2500.75", "balance 2500.75")>
    Public Sub Aircel(ByVal msg As String, ByVal reading As String)
        ' CStr of the decoder's result gives one space-separated reading: the status word, then
        ' mobile, amount, balance and transaction id. A balance reply gives only "balance" and the
        ' figure.
        Assert.Equal(reading, CStr(New AircelMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' Thousands separators are dropped (1,234 reads 1234) while decimals stay as written. A
    ''' "failed" reading leaves out the amount, and an "unsuccessful" one puts 0.0 and NA after the
    ''' mobile. The DTH reply gives the customer id after "#" in place of a mobile.
    ''' </summary>
    <Theory>
    <InlineData("RECHARGE SUCCESS.Cust:9876543210.Amt:100.Talktime:85.Validity:NA.Plan:Topup.Date:12-03-2024.Time:10:30.CurrBal:1,234.Fee:0.Tax:0.Ref:0.TxID 556677", "success 9876543210 100 1234 556677")>
    <InlineData("POSTPAID BILLPAY SUCCESSFUL. Cust:9876543210&Amt:500&Date:12-03-2024 10:30 Bill No. 443322 CurrBal:2,500 TxID 556677", "success 9876543210 500 2500 556677")>
    <InlineData("RC SUCCESS Cust:9876543210 Amt:100 Talktime 85 Validity 28 Days Plan Topup CurrBal:1,234.50 Date 12-03-2024 10:30 TxID 556677", "success 9876543210 100 1234.50 556677")>
    <InlineData("Loading not successful for 9876543210 of Rs 100. CurrBal:1,234.50 TxID 556677", "failed 9876543210 1234.50 556677")>
    <InlineData("Recharge not successful for Rs 100 to 9876543210 with TxID 556677. Your current balance is 1,234.50", "failed 9876543210 1234.50 556677")>
    <InlineData("SORRY YOUR RECHARGE REQUEST OF RS 100 WERE NOT SUCCESSFULLY PROCESSED FOR MOBILE 9876543210", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("YOUR CURRENT ACCOUNT BALANCE IS RS 12,345.50", "balance 12345.50")>
    <InlineData("Recharge of 1,500 on Airtel dth successful CustID #3012345678. Bal 12,340 Trans ID 99887766", "success 3012345678 1500 12340 99887766")>
    Public Sub Airtel(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New AirtelMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The "ER" error reply reads "Failed", capitalised. Mobile and amount come from the words
    ''' after the error code, with 0.0 and NA for balance and id.
    ''' </summary>
    <Theory>
    <InlineData("Your recharge of Rs 100 on mobile number 9876543210 is completed. Your available balance is Rs 2500. Ref No 8877665", "success 9876543210 100 2500 8877665")>
    <InlineData("Dear Retailer, your balance for GSM and CDMA is Rs 320.45", "balance 320.45")>
    <InlineData("Dear Retailer, your GSM balance is Rs 150.25", "balance 150.25")>
    <InlineData("Dear Retailer, the requested recharge is not applicable for mobile 9876543210", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("Sorry, your recharge request for mobile 9876543210 cannot be processed due to system error", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("ER GFLX 1005 9876543210 100 Recharge denomination invalid", "Failed 9876543210 100 0.0 NA")>
    Public Sub Docomo(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New DocomoMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' A reply saying the request is under process has no reading, and its result converts to an
    ''' empty string.
    ''' </summary>
    <Theory>
    <InlineData("Your D2H recharge of 300 for customer ID 1012345678 is successful. Your balance is Rs 1500. Reference number for this request is 9988776", "success 1012345678 300 1500 9988776")>
    <InlineData("D2H recharge request for 1012345678 is under process", "")>
    <InlineData("Your recharge of Rs 300 on customer ID 1012345678 is completed. Your available balance is Rs 1500. Ref No 9988776", "success 1012345678 300 1500 9988776")>
    Public Sub DocomoDTH(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New DocomoDTHMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' "+91" is cut from the mobile. In the success reading the amount 100.0 reads 100 and the
    ''' balance 2500.75 reads 2500. An insufficient-funds reply reads "critical" with its balance.
    ''' </summary>
    <Theory>
    <InlineData("Recharge request of Rs 100.0 for mobile number +919876543210, Txn ID 556677 is successful. Your new balance is Rs 2500.75", "success 9876543210 100 2500 556677")>
    <InlineData("Refill amount of Rs 35 is not valid for mobile 9876543210.", "invalid 9876543210 35 0.0 NA")>
    <InlineData("9876543210 belongs to an unsupported network.", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("Mobile number 9876543210 is already recharged, next refill can be done after 24 hours", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("Recharge to mobile 9876543210 failed, your request cannot be processed now.", "unsuccessful 9876543210 0.0 NA")>
    <InlineData("Your current Balance is Rs 2,345.75.", "balance 2345.75")>
    <InlineData("Insufficient funds in account, balance 1,045.50. Request declined", "critical 1045.50")>
    Public Sub Vodafone(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New VodafoneMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' With no id in the reply the reading ends "N.A". The unsuccessful reading ends "N.A." with a
    ''' dot and has no amount. A bill payment puts 0 for the balance, and the new-balance reply 0
    ''' for the id.
    ''' </summary>
    <Theory>
    <InlineData("Recharge of Rs 200 for 9876543210 is successful. Your available balance is Rs 1500", "success 9876543210 200 1500 N.A")>
    <InlineData("Thank you for your postpaid bill payment of Rs 750 for mobile 9876543210", "success 9876543210 750 0 N.A")>
    <InlineData("Dear Customer, recharge of Rs 300 for 9876543210 has been successful. Your new balance is 1250", "success 9876543210 300 1250 0")>
    <InlineData("Sorry, your request could not be processed for mobile 9876543210.", "unsuccessful 9876543210 0 N.A.")>
    Public Sub RelianceGSM(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New RelianceGSMMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The first reply is split on backslashes and line feeds. In both SubId layouts the reading
    ''' puts the RMN mobile first and the SubId last, as the id.
    ''' </summary>
    <Theory>
    <InlineData("Recharge\SubId1012345678\9876543210" & vbLf & "SubName Ramesh Kumar" & vbLf & "Usage Value 300 Balance 1250", "success 9876543210 300 1250 1012345678")>
    <InlineData("Tata Sky SubId1012345678 RMN 9876543210 SubName Ramesh Kumar Usage Value 300 Closing Balance 1250", "success 9876543210 300 1250 1012345678")>
    <InlineData("Your recharge of Rs 300 on subscriber ID 1012345678 is completed. Your available balance is Rs 1500. Ref No 9988776", "success 1012345678 300 1500 9988776")>
    Public Sub TataSky(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New TataSkyMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The leading 0 of the subscriber number is kept and the "P" before the wallet balance is
    ''' dropped. A busy reply reads empty.
    ''' </summary>
    <Theory>
    <InlineData("Your store 5542 has loaded 100 regular load to subscriber 09171234567. Your new retailer wallet balance P150.25. Ref:123456789", "success 09171234567 100 150.25 123456789")>
    <InlineData("Your current wallet Balance is 1250.75", "balance 1250.75")>
    <InlineData("System busy, please try again later", "")>
    Public Sub Globe(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New GlobeMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The DTH number after "transferred to" stands where a mobile would.
    ''' </summary>
    <Fact>
    Public Sub ReliancelDTH()
        Assert.Equal("success 1012345678 500 2000 5566778", CStr(New ReliancelDTHMsgDecoder().Status("Dear Customer, an amount of Rs 500 has been transferred to 1012345678. Your transaction ref no 5566778. Your available balance is Rs 2000")))
    End Sub

    ''' <summary>
    ''' Commas in amount and balance are dropped, so 1,000 reads 1000 and 1,250.50 reads 1250.50.
    ''' </summary>
    <Theory>
    <InlineData("Recharge of Rs 100 for mobile number 9876543210 is successful. Your balance is 1500. Txn Id 5566778", "success 9876543210 100 1500 5566778")>
    <InlineData("Recharge Success: Dear Retailer, Amount: 1,000 Mobile No: 9876543210 Closing Balance: 2,500 Date: 12-03-2024 Time: 10:30:15 IST Operator: Uninor Transaction ID: 5566778", "success 9876543210 1000 2500 5566778")>
    <InlineData("Dear Retailer, balance in your Uninor account is Rs 1,250.50.", "balance 1250.50")>
    Public Sub UninorGSM(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New UninorGSMMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' No transaction id is taken, so the reading ends with a blank after the balance. A balance
    ''' reply drops its decimals: 850.50 reads 850.
    ''' </summary>
    <Theory>
    <InlineData("Recharge of Rs 100 has been made to mobile 9876543210. Transaction Id 556677 dated 12-03-2024 10:30. Your balance is 1200", "success 9876543210 100 1200 ")>
    <InlineData("Dear Retailer your balance is Rs 850.50", "balance 850")>
    Public Sub MtnlGSM(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New MtnlGSMMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The 11-digit MDN 09876543210 loses its leading 0 and reads as 10 digits.
    ''' </summary>
    <Theory>
    <InlineData("Recharge of Rs 100 to MDN 09876543210 is successful. Balance: 1,500. Your TransID:5566778", "success 9876543210 100 1500 5566778")>
    <InlineData("Dear Retailer, your MTS account balance is Rs 2,750.25", "balance 2750.25")>
    Public Sub MTSCDMA(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New MTSCDMAMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>
    ''' The leading 91 of the mobile is dropped, the quotes around the balance are removed, and an
    ''' unrecognised reply reads empty.
    ''' </summary>
    <Theory>
    <InlineData("Mobile 919876543210 has been recharged successfully with Rs 100. Your balance is 1200. Transaction ID is 5566778", "success 9876543210 100 1200 5566778")>
    <InlineData("Dear Retailer your current balance is ""1250.50""", "balance 1250.50")>
    <InlineData("Service temporarily unavailable", "")>
    Public Sub LoopGSM(ByVal msg As String, ByVal reading As String)
        Assert.Equal(reading, CStr(New LoopGSMMsgDecoder().Status(msg)))
    End Sub

    ''' <summary>Trains one MessageParser row (as frmInbox saves it) and reloads the dictionary.</summary>
    Private Shared Sub Train(ByVal service As String, ByVal column As String, ByVal grammar As String)
        Main()
        ' Only the trained row exists, so a dictionary match can come from nothing else.
        Exec("delete from MessageParser")
        ' The column name is joined into the SQL text, while service and grammar are passed as
        ' parameters.
        Exec("insert into MessageParser (Service, " & column & ") values (?, ?)", service, grammar)
        ' LoadDictionary is called on a new form that is never shown.
        Call New frmMessageParser().LoadDictionary()
    End Sub

    <Theory>
    <InlineData("AirtelMsgDecoder", "Airtel")>
    <InlineData("VideoconGSMMsgDecoder", "videocon")>
    <InlineData("BsnlGSMMsgDecoder", "BSNL")>
    Public Sub UnknownReplyGoesToTheDictionaryUnderTheDecodersKey(ByVal decoder As String, ByVal service As String)
        ' The grammar marks fields as <amt>, <mobileno>, <bal> and <txid>. The reading still comes
        ' out as mobile, amount, balance, id.
        Train(service, "SuccessGrammer", "Recharge of <amt> to <mobileno> done, bal <bal> ref <txid>")
        ' Builds the decoder from its class name in the Recharge namespace. Each case pairs a
        ' decoder with the service key its lookup uses, e.g. VideoconGSMMsgDecoder with
        ' "videocon".
        Dim d = CType(Activator.CreateInstance(GetType(MessageDecoder).Assembly.GetType("Recharge." & decoder)), MessageDecoder)
        ' None of the decoder's own branches knows this reply, so the trained grammar is what
        ' reads it.
        Assert.Equal("success 9876543210 50 120.50 4455", CStr(d.Status("Recharge of 50 to 9876543210 done, bal 120.50 ref 4455")))
    End Sub

    <Fact>
    Public Sub GenericDropsTheDialTextAndAsksTheDictionary()
        Train("MyTelco", "FailGrammer", "Recharge of <amt> to <mobileno> failed")
        ' The "Dial*...#" tail is removed before matching, so a grammar ending at "failed" still
        ' matches. The missing balance and id give 0 and NA.
        Assert.Equal("failed 9876543210 50 0 NA", CStr(New GenericMsgDecoder().Status("Recharge of 50 to 9876543210 failed Dial*122*<mob>#", "MyTelco")))
    End Sub

    <Fact>
    Public Sub ShortReplyGivesOnlyTheStatusWord()
        ' A reply too short for any split layout gives only its status word.
        Assert.Equal("success", CStr(New AircelMsgDecoder().Status("Recharge to 9876543210 is successful")))
    End Sub
End Class

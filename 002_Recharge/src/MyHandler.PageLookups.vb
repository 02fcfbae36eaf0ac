Imports System.Data.OleDb
Imports System.Web
Imports RedCorona.Net
Partial Public Class MyHandler
    Inherits SubstitutingFileReader
    ''' <summary>
    ''' Finds the user with this mobile number and PIN, then lists that user's direct children one
    ''' level down: Admin to Distributor, Distributor to Dealer, Dealer to User. Children are
    ''' matched by their Parent equal to the user's UName. The result is HTML option elements, or ""
    ''' when no user matches. No return type is declared, so the String comes back as Object.
    ''' </summary>
    Function GetMobileNo(ByVal MobileNo As Long, ByVal PIN As Integer)
        Dim ocmd As OleDbCommand
        Dim odr As OleDbDataReader
        Dim ddl As String = ""
        Dim Type As String
        Dim UName As String
        ' OleDb binds "?" parameters by the order they are added, not by name. The mobile number
        ' is therefore sent as text, and the PIN is sent second.
        ocmd = New OleDbCommand("Select TypeName,UName from UserInfo where MobileNo=? and PIN=?", con)
        ocmd.Parameters.AddWithValue("MobileNo", MobileNo.ToString())
        ocmd.Parameters.AddWithValue("PIN", PIN)
        odr = ocmd.ExecuteReader
        If odr.Read = True Then
            Type = odr.Item("TypeName")
            UName = odr.Item("UName")
            ' For any other TypeName, no new query runs and the While below reads on from this
            ' first reader. With a single matching row, that reader has nothing left, so the
            ' result is "".
            If Type = "Admin" Then
                ocmd = New OleDbCommand("select UName,MobileNo from UserInfo where TypeName='Distributor' and Parent=?", con)
                ocmd.Parameters.AddWithValue("Parent", UName)
                ' The first reader is closed before ExecuteReader runs on the shared connection
                ' con, because that connection needs the earlier reader closed before it opens
                ' another.
                odr.Close()
                odr = ocmd.ExecuteReader
            ElseIf Type = "Distributor" Then
                ocmd = New OleDbCommand("select UName,MobileNo from UserInfo where TypeName='Dealer' and Parent=?", con)
                ocmd.Parameters.AddWithValue("Parent", UName)
                odr.Close()
                odr = ocmd.ExecuteReader
            ElseIf Type = "Dealer" Then
                ocmd = New OleDbCommand("select UName,MobileNo from UserInfo where TypeName='User' and Parent=?", con)
                ocmd.Parameters.AddWithValue("Parent", UName)
                odr.Close()
                odr = ocmd.ExecuteReader
            End If
            While odr.Read
                ' Each value is HTML-encoded so quotes or angle brackets cannot break the markup.
                ' For example, MobileNo 100 and UName A&B give <option value= "100">100(A&amp;B)
                ' </option>.
                ddl += "<option value= """ & HttpUtility.HtmlEncode(odr.Item("MobileNo")) & """>" & HttpUtility.HtmlEncode(odr.Item("MobileNo")) & "(" & HttpUtility.HtmlEncode(odr.Item("UName")) & ") </option>"
            End While
        End If
        ' Closes whichever reader is current: the child list, or the first query's reader when no
        ' child query ran.
        odr.Close()
        Return ddl
    End Function
    ''' <summary>
    ''' Runs the caller's SQL text as given on con. Each row becomes an anonymous object with short
    ''' property names in an ArrayList. The query must return every column read below, or Item
    ''' throws. No return type is declared, so the result is Object.
    ''' </summary>
    Function GetSrchRecharge(ByVal query As String)
        Dim IPAdd As String
        Dim SrchResults As New ArrayList
        Dim ocmd As OleDbCommand
        Dim odr As OleDbDataReader
        ocmd = New OleDbCommand(query, con)
        odr = ocmd.ExecuteReader
        Dim ClntTR, TransID, NewSMSTo, NewSMSFrom, NewSMSText, NewSendSms, SimTransID As String
        While odr.Read
            NewSMSTo = odr.Item("SMSTo").ToString
            NewSendSms = odr.Item("SendSms").ToString
            SimTransID = odr.Item("SimTransId").ToString
            TransID = odr.Item("Transid").ToString
            ClntTR = odr.Item("ClientTransID").ToString
            NewSMSText = odr.Item("SMSText").ToString
            NewSMSFrom = odr.Item("SMSFrom").ToString
            ' Only a value that is exactly one space becomes "-". An empty string, including a
            ' NULL column (DBNull.ToString gives ""), stays "".
            If NewSMSTo = " " Then
                NewSMSTo = "-"
            End If
            If NewSendSms = " " Then
                NewSendSms = "-"
            End If
            If SimTransID = " " Then
                SimTransID = "-"
            End If
            If TransID = " " Then
                TransID = "-"
            End If
            If ClntTR = " " Then
                ClntTR = "-"
            End If
            If NewSMSText = " " Then
                NewSMSText = "-"
            End If
            If NewSMSFrom = " " Then
                NewSMSFrom = "-"
            End If
            ' The seven cleaned strings stand in for their columns. The other columns go in as
            ' read, so a NULL among them stays DBNull.Value.
            SrchResults.Add(New With {.autono = odr.Item("AutoNo"), .mob = odr.Item("RechargeMobileno"), .ser = odr.Item("Service"), .sertyp = odr.Item("SerType"), .amt = odr.Item("Amount"), .chnl = odr.Item("Channel"), _
                                       .sts = odr.Item("Status"), .chnlbal = odr.Item("ChannelBalance"), .simbal = odr.Item("SimBalance"), .reqdur = odr.Item("RequestDuration"), .resdur = odr.Item("ResponseDuration"), _
                                       .prstime = odr.Item("ProcessTime"), .simtxid = SimTransID, .txid = TransID, .clnttxid = ClntTR, .smstxt = NewSMSText, .smsfrm = NewSMSFrom, .curtimr = odr.Item("CurTime"), .usr = odr.Item("UserName"), .simorsms = odr.Item("SimOrSMS"), .sendsms = NewSendSms, _
                                       .smsto = NewSMSTo, .repcnt = odr.Item("ReProcess_Count"), .ipadd = IPAdd})
        End While
        odr.Close()
        Return SrchResults
    End Function
    ''' <summary>
    ''' Runs the caller's SQL text, which must return AutoNo, MobileNo, Message, CreatedDtTime,
    ''' Channel and ReadMsg. Each row becomes one anonymous object; Date is a keyword, so that
    ''' property is bracketed.
    ''' </summary>
    Function GetSrchInbox(ByVal query As String)
        Dim SrchResults As New ArrayList
        Dim ocmd As OleDbCommand
        Dim odr As OleDbDataReader
        ocmd = New OleDbCommand(query, con)
        odr = ocmd.ExecuteReader
        Do While odr.Read = True
            SrchResults.Add(New With {.autono = odr.Item("AutoNo"), .mob = odr.Item("MobileNo"), .msg = odr.Item("Message"), .[date] = odr.Item("CreatedDtTime"), .chnl = odr.Item("Channel"), .readmsg = odr.Item("ReadMsg")})
        Loop
        odr.Close()
        Return SrchResults
    End Function
End Class

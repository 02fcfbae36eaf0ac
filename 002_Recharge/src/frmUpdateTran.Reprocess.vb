' Lets an operator act on the checked rows of the transaction list lsvinbox: refund timed-out
' recharges, move in-process rows to Timeout and charge them, turn successful rows into failures
' and refund them, and resend texts for failed rows. Each button handler asks for a Yes/No
' confirmation and then calls an operation that loops over the checked rows. Each operation reads
' fields from fixed subitem positions (1 autono, 2 mobile, 3 service, 5 amount, 6 channel, 7
' status, 19 user name) and issues OLE DB commands on the shared connection through
' CreateParamCommand. Each charge or refund is a series of separate commands:
' ObjFunction.CreditDebitWithBalance, a ChannelBalance update, then rechargetable updates. After
' the loop, ReadFolder reloads the list and chkall is cleared, while the form fields com, dr,
' ClientID, no and chnl are overwritten for each row.
Imports System
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports agsXMPP
Imports agsXMPP.protocol.client
Imports agsXMPP.Xml.Dom
Imports agsXMPP.Collections
Imports System.IO
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Media
Imports System.Web
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets

Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    Private Sub btnReProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReProcess.Click
        Try
            Dim answer As String
            ' MessageBox.Show returns a DialogResult; stored in a String, Yes becomes "6", and the
            ' comparison with vbYes (6) converts it back to a number, so only Yes continues.
            answer = MessageBox.Show("Do you really want to do ReProcess(s)?", "ReProcess", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = vbYes Then
                operationReprocess()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already refunded show as Failed and are not refunded again.
            ReadFolder()
        End Try
    End Sub

    Private Sub operationReprocess()
        Dim msg As String = ""
        Dim cc As Integer
        Dim autono As Object
        Dim chnl As String
        Dim CheckTest As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
        ' Rows whose status is not TimeOut in any letter case are passed over untouched; rows
        ' written as "Timeout" by OperationInprocessToTimeout match because both sides are
        ' lower-cased.
        For Each li In CheckTest
            Dim service As String = li.SubItems(3).Text
            Dim sv As String = li.SubItems(4).Text
            Dim amount As Integer = CInt(li.SubItems(5).Text)
            Dim mob As String = li.SubItems(2).Text
            Dim uname As String = li.SubItems(19).Text
            Dim sta As String = li.SubItems(7).Text
            ' ClientID is a form field set for each row before SendSMS runs, because SendSMS reads
            ' it to decide whether to add myTxId to the request.
            ClientID = li.SubItems(15).Text
            autono = li.SubItems(1).Text
            chnl = li.SubItems(6).Text

            If LCase(sta) = LCase("TimeOut") Then
                '' changes
                com = CreateParamCommand("select UName,MobileNo,Pin from UserInfo where UName=?", uname)
                dr = com.ExecuteReader()
                If dr.Read() = True Then
                    uname = dr.Item("UName").ToString
                    cc = dr.Item("Pin")
                    msg = dr.Item("MobileNo")
                Else
                    MsgBox("User is not Register")
                    ' Exit For leaves the whole loop, so the remaining checked rows are skipped and
                    ' the list is refreshed to show the rows already refunded as Failed.
                    Exit For
                End If
                ' The refund is written before the text is sent, so a failure in SendSMS leaves
                ' this row already refunded.
                TimeOutToFailWidOutNotification(CInt(autono), chnl, amount, uname, mob, service)
                ''----SMS
                Dim smsstr As String
                ' Text is "sv service mob amount pin"; for example sv "A", service "B", mob "C",
                ' amount 50 and pin 1234 give "A B C 50 1234".
                smsstr = sv & " " & service & " " & mob & " " & amount & " " & cc
                ' msg is a String but SendSMS takes a Long, so the user's mobile number must be
                ' numeric text; otherwise the conversion throws, the loop stops and the handler's
                ' catch runs.
                SendSMS(msg, smsstr)
            End If
        Next
        ReadFolder()
        chkall.Checked = False
    End Sub

    ''' <summary>
    ''' Reverses the charge for one transaction: "Dr" with "Refund" is the opposite of the
    ''' "Cr"/"Recharge" call made when a row moves to Timeout, the amount goes back on the channel,
    ''' and the row is marked Failed by channel and autono. Errors are shown and swallowed, so the
    ''' caller still sends its text even when the refund stopped partway.
    ''' </summary>
    Private Sub TimeOutToFailWidOutNotification(ByVal autoo As Integer, ByVal chnnl As String, ByVal amount As Integer, ByVal user As String, ByVal mob As String, ByVal service As String)
        Try
            ' Narration is mobile, amount and service joined by "*"; for example mobile "M",
            ' amount 50 and service "X" give "M*50*X".
            ObjFunction.CreditDebitWithBalance("Dr", user, "Refund", "", amount, mob & "*" & amount & "*" & service, autoo)
            ' amount is an Integer, so concatenating it into the SQL gives a plain number; only
            ' the channel id is bound as a parameter.
            com = CreateParamCommand("update ChannelBalance set Balance = Balance + " & amount & " where ChannelId = ?", chnnl)
            com.ExecuteNonQuery()
            com = CreateParamCommand("update  rechargetable  set status='Failed' where channel=? and autono=" & autoo, chnnl)
            com.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a text through a local HTTP endpoint whose port comes from the first PortSetting row;
    ''' if that table has no rows, no request is made. Network errors are caught here and do not
    ''' reach the caller.
    ''' </summary>
    Public Function SendSMS(ByVal MobNo As Long, ByVal Message As String)
        Dim url As Object = ""
        Dim webReq As WebRequest
        Dim sendurl As Object
        Dim resp As WebResponse
        Dim respStreamReader As String
        Dim myResult As Object
        Dim myPort As Object
        com1 = New OleDbCommand("select * from PortSetting", con)
        dr1 = com1.ExecuteReader
        If dr1.Read = True Then
            myPort = dr1.Item("HttpPort")
            ' myTxId is added only when ClientID holds something other than an empty string, a
            ' single space or "N.A.".
            If Not (ClientID = " " Or ClientID = "N.A." Or ClientID = "") Then
                url = "http://localhost:" & myPort & "/SmsRechargeRequest?Mob=<mobileno>&message=<message>&myTxId=<ClientId>"
            Else
                url = "http://localhost:" & myPort & "/SmsRechargeRequest?Mob=<mobileno>&message=<message>"
            End If
            sendurl = url
            sendurl = sendurl.Replace("<mobileno>", MobNo)
            sendurl = sendurl.Replace("<message>", Message)
            ' When the template has no <ClientId> marker, this Replace changes nothing.
            sendurl = sendurl.Replace("<ClientId>", ClientID)
            Try
                webReq = WebRequest.Create(sendurl)
                ' Timeout is in milliseconds, so the request may wait up to 20 seconds.
                webReq.Timeout = 20000
                resp = webReq.GetResponse()
                Dim respStream As Stream = resp.GetResponseStream()
                Dim sr As New StreamReader(respStream)
                respStreamReader = sr.ReadToEnd
                respStreamReader = Trim(respStreamReader)
                resp.Close()
            Catch ex As Exception
                respStreamReader = ex.Message
            End Try
        End If
        Return myResult
    End Function

    Private Sub btnInpToTimeout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInpToTimeout.Click
        Try
            Dim answer As String
            answer = MessageBox.Show("Do you really want to change status to TimeOut(s)?", "Timeout", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = vbYes Then
                OperationInprocessToTimeout()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves rows from InProcess to Timeout and charges both the user and the channel. The status
    ''' check is case-sensitive, so only the exact text "InProcess" qualifies.
    ''' </summary>
    Private Sub OperationInprocessToTimeout()
        Try
            Dim uname As String
            Dim mobNo As String
            Dim TranId As Object
            Dim ServiceRequest As String
            Dim Date2 As Object
            Dim DateRequest As Object
            Dim ChannelIdRequest As String
            Dim amountRequest As Integer
            Dim SimOrSMS As String
            Dim smsto As String
            Dim sendsms As String
            Dim tempdate As Object
            Dim com As OleDbCommand
            Dim dr As OleDbDataReader
            ' TranId is never changed in the loop, so SimTransId is written as an empty string for
            ' every updated row.
            TranId = ""
            Dim CheckTest As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In CheckTest
                no = CInt(li.SubItems(1).Text)
                chnl = li.SubItems(6).Text
                amountRequest = CInt(li.SubItems(5).Text)
                uname = li.SubItems(19).Text
                Dim status As String = li.SubItems(7).Text
                mobNo = li.SubItems(2).Text
                ServiceRequest = li.SubItems(3).Text
                SimOrSMS = li.SubItems(20).Text
                sendsms = li.SubItems(21).Text
                smsto = li.SubItems(22).Text
                DateRequest = li.SubItems(12).Text
                tempdate = li.SubItems(18).Text
                ' Seconds from the request time to now; for example, a request at 10:00:00 checked
                ' at 10:01:30 gives 90. CDate throws on text it cannot parse, and the catch below
                ' stops the remaining rows and shows why.
                Date2 = DateDiff(DateInterval.Second, CDate(DateRequest), Now)
                ' Date3 measures from column 18 and is stored as ResponseDuration, while Date2
                ' measures from column 12 and is stored as RequestDuration.
                Dim Date3 As Object = DateDiff(DateInterval.Second, CDate(tempdate), Now)
                If status = "InProcess" Then
                    ChannelIdRequest = chnl
                    status = "Timeout"
                    ' Sim and Ussd rows get the same update; any other SimOrSMS value also writes
                    ' sendsms and smsto from columns 21 and 22.
                    If SimOrSMS = "Sim" Then
                        com = CreateParamCommand("update RechargeTable SET SimOrSMS = ?, channel=?,Status=?,SimTransId =?,ResponseDuration=?,RequestDuration=?  where AutoNo=" & no & " ", SimOrSMS, ChannelIdRequest, status, CStr(TranId), CStr(Date3), CStr(Date2))
                        com.ExecuteNonQuery()
                    ElseIf SimOrSMS = "Ussd" Then
                        com = CreateParamCommand("update RechargeTable SET SimOrSMS = ?, channel=?,Status=?,SimTransId =?,ResponseDuration=?,RequestDuration=?  where AutoNo=" & no & " ", SimOrSMS, ChannelIdRequest, status, CStr(TranId), CStr(Date3), CStr(Date2))
                        com.ExecuteNonQuery()
                    Else
                        com = CreateParamCommand("update RechargeTable SET SimOrSMS = ? , sendsms=?,smsto=?,channel=?,status=?,SimTransId =?,ResponseDuration=?,RequestDuration=? where autono=" & no & " ", SimOrSMS, sendsms, smsto, ChannelIdRequest, status, CStr(TranId), CStr(Date3), CStr(Date2))
                        com.ExecuteNonQuery()
                    End If
                    ' The narration order here is mobile*service*amount, unlike the refund, which
                    ' uses mobile*amount*service.
                    ObjFunction.CreditDebitWithBalance("Cr", uname, "Recharge", "", amountRequest, mobNo & "*" & ServiceRequest & "*" & amountRequest, no)
                    com = CreateParamCommand("update ChannelBalance set Balance = Balance  - " & amountRequest & " where ChannelId = ?", ChannelIdRequest)
                    com.ExecuteNonQuery()
                    ' The balance is read again after the decrement so the row records the channel
                    ' balance left after this charge; if the channel has no row, 0 is stored.
                    com = CreateParamCommand("select Balance from ChannelBalance where ChannelId = ?", ChannelIdRequest)
                    dr = com.ExecuteReader
                    Dim balance As Object = 0
                    If dr.Read = True Then
                        balance = dr.Item("Balance")
                    End If
                    com = New OleDbCommand("update rechargetable set ChannelBalance = " & balance & "  where autono=" & no & " ", con)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
            Highlight()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already charged show as Timeout and are not charged again.
            ReadFolder()
        End Try
    End Sub

    Private Sub btnResendFail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResendFail.Click
        Try
            Dim answer As String
            answer = MessageBox.Show("Do you really want to do ReProcess(s)?", "ReProcess", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = vbYes Then
                operationReprocessFail()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resends the text for Failed rows without changing the database. The message carries column 2
    ''' (the recharged number) and the PIN, and goes to the user's registered mobile number.
    ''' </summary>
    Private Sub operationReprocessFail()
        Dim msg As String = ""
        Dim cc As Integer
        Dim CheckTest As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
        For Each li In CheckTest
            Dim service As String = li.SubItems(3).Text
            Dim sv As String = li.SubItems(4).Text
            Dim amount As Integer = CInt(li.SubItems(5).Text)
            Dim user As String = li.SubItems(2).Text
            Dim uname As String = li.SubItems(19).Text
            Dim sta As String = li.SubItems(7).Text
            ClientID = li.SubItems(15).Text

            ' The status check ignores letter case.
            If LCase(sta) = LCase("Failed") Then
                '' changes
                com = CreateParamCommand("select UName,MobileNo,Pin from UserInfo where UName=?", uname)
                dr = com.ExecuteReader()
                If dr.Read() = True Then
                    uname = dr.Item("UName").ToString
                    cc = dr.Item("Pin")
                    msg = dr.Item("MobileNo")
                Else
                    MsgBox("User is not Register")
                    ' Return leaves the whole method, so ReadFolder and the chkall reset are
                    ' skipped when a user is missing.
                    Return
                End If

                ''----SMS
                Dim smsstr As String
                ' For example sv "A", service "B", number "C", amount 20 and PIN 99 give "A B C 20
                ' 99".
                smsstr = sv & " " & service & " " & user & " " & amount & " " & cc
                SendSMS(msg, smsstr)

            End If
        Next
        ReadFolder()
        chkall.Checked = False
    End Sub

    Private Sub btnStoFwithNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoFwithNotify.Click
        Try
            Dim answer As String
            answer = MessageBox.Show("Do you really want to change status to Fail(ed)?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = vbYes Then
                operationS2FWithNotify()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses successful rows: marks them Failed, refunds the user with "Dr"/"Recharge", adds the
    ''' amount back to the channel, and records the new channel balance on the row. The status check
    ''' is case-insensitive against "success".
    ''' </summary>
    Private Sub operationS2FWithNotify()

        Try
            Dim cmd As OleDbCommand
            Dim rdr As OleDbDataReader
            Dim CheckTest As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            For Each li In CheckTest
                no = CInt(li.SubItems(1).Text)
                chnl = li.SubItems(6).Text
                Dim amt As Integer = CInt(li.SubItems(5).Text)
                Dim uname As String = li.SubItems(19).Text
                Dim status As String = li.SubItems(7).Text
                Dim mobNo As String = li.SubItems(2).Text
                Dim service As String = li.SubItems(3).Text
                If LCase(status) = "success" Then
                    com = CreateParamCommand("update  rechargetable  set status='Failed' where channel=? and autono=" & no, chnl)
                    com.ExecuteNonQuery()
                    ' The narration uses the same mobile*service*amount order as the original
                    ' charge.
                    ObjFunction.CreditDebitWithBalance("Dr", uname, "Recharge", "", amt, mobNo & "*" & service & "*" & amt, no)


                    cmd = CreateParamCommand("update ChannelBalance set Balance = Balance  + " & amt & " where ChannelId = ?", chnl)
                    cmd.ExecuteNonQuery()
                    cmd = CreateParamCommand("select Balance from ChannelBalance where ChannelId = ?", chnl)
                    rdr = cmd.ExecuteReader
                    Dim balance As Object = 0
                    If rdr.Read = True Then
                        balance = rdr.Item("Balance")
                    End If
                    ' The reader is closed before the next command runs on the same connection.
                    rdr.Close()
                    cmd = New OleDbCommand("update rechargetable set ChannelBalance = " & balance & "  where autono=" & no & " ", con)
                    cmd.ExecuteNonQuery()


                    ' Setting ReadMsg to False in notify for this autono marks the change as
                    ' unread.
                    com = New OleDbCommand("update notify set ReadMsg=False where autono=" & no & "", con)
                    com.ExecuteNonQuery()
                End If

            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Reloaded so the rows already changed show their new status and are not changed again.
            ReadFolder()
        End Try


    End Sub

    Private Sub btnFtoSwithNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFtoSwithNotify.Click
        Try
            Dim answer As String
            answer = MessageBox.Show("Do you really want to change status Fail to Success?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = vbYes Then
                operationF2SWithNotify()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function CreateParamCommand(ByVal sql As String, ByVal ParamArray values() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(sql, con)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

End Class

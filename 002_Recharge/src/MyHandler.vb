Imports RedCorona.Net
Imports System.Web
Imports System.Data.OleDb
Imports Newtonsoft.Json


Partial Public Class MyHandler
    Inherits SubstitutingFileReader

    ''' <summary>
    ''' Answers the listener's requests by path, names compared without case: /CheckHttp (the
    ''' watchdog's probe), /SmsRechargeRequest (the recharge request intake), and /GetMobileNo,
    ''' /GetSrchRecharge and /GetSrchInbox for the user given by Mob and Pin. Any other path is left
    ''' to the server, which answers 404.
    ''' </summary>
    Public Overrides Function Process(ByVal request As Request, ByVal response As Response) As Boolean
        Dim page As String = LCase(request.Page)
        Dim mob As String = Trim(request.Query("Mob"))
        Dim uname As String
        If page = "/checkhttp" Then
            response.Content = "Http listener is running"
        ElseIf page = "/smsrechargerequest" Then
            response.Content = RechargeRequest(mob, request.Query("message"), Trim(request.Query("myTxId")))
        ElseIf page = "/getmobileno" Or page = "/getsrchrecharge" Or page = "/getsrchinbox" Then
            uname = FindUser(mob, request.Query("Pin"))
            If uname = "" Then
                response.Content = "Unknown user: no user with mobile " & mob & " and that PIN"
            ElseIf page = "/getmobileno" Then
                response.ContentType = "text/html; charset=utf-8"
                response.Content = GetMobileNo(mob, request.Query("Pin"))
            Else
                response.ContentType = "application/json; charset=utf-8"
                If page = "/getsrchrecharge" Then
                    response.Content = JsonConvert.SerializeObject(GetSrchRecharge("select * from rechargetable where UserName='" & Rep(uname) & "' order by AutoNo desc"))
                Else
                    response.Content = JsonConvert.SerializeObject(GetSrchInbox("select * from Received where MobileNo like '%" & Rep(mob) & "%' order by AutoNo desc"))
                End If
            End If
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The recharge request intake. message is "SerType Service Mobile Amount Pin", as frmUpdateTran's
    ''' ReSend sends it, and mob is the sending user's mobile number. A well-formed request from a
    ''' known user becomes a Pending rechargetable row and the answer names its AutoNo; otherwise the
    ''' answer says what is wrong and no row is written. The columns a channel fills in later stay
    ''' blank: " " for text, 0 for the numbers (their default) and empty for ProcessTime.
    ''' </summary>
    Private Function RechargeRequest(ByVal mob As String, ByVal message As String, ByVal clientId As String) As String
        Dim w() As String = Trim(message).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim amount, pin As Integer
        If w.Length <> 5 OrElse Not Integer.TryParse(w(3), amount) OrElse amount <= 0 OrElse Not Integer.TryParse(w(4), pin) Then
            Return "Malformed message: expected <SerType> <Service> <Mobile> <Amount> <Pin>"
        End If
        Dim uname As String = FindUser(mob, w(4))
        If uname = "" Then
            Return "Unknown user: no user with mobile " & mob & " and that PIN"
        End If
        If clientId = "" Then
            clientId = " "
        End If
        Dim autono As Integer = FindNextNo("rechargetable")
        Dim ocmd As New OleDbCommand("insert into rechargetable (AutoNo,SimOrSMS,SendSMS,SMSTo,Service,SerType,Amount,Channel,Status,SimTransID,TransID,ClientTransID,SMSText,SMSFrom,CurTime,UserName,RechargeMobileNo,ReProcess_Count) " & _
                                     "values (?,' ',' ',' ',?,?,?,' ','Pending',' ',' ',?,' ',' ',?,?,?,0)", con)
        ocmd.Parameters.AddWithValue("@AutoNo", autono)
        ocmd.Parameters.AddWithValue("@Service", w(1))
        ocmd.Parameters.AddWithValue("@SerType", w(0))
        ocmd.Parameters.AddWithValue("@Amount", amount)
        ocmd.Parameters.AddWithValue("@ClientTransID", clientId)
        ocmd.Parameters.AddWithValue("@CurTime", Now)
        ocmd.Parameters.AddWithValue("@UserName", uname)
        ocmd.Parameters.AddWithValue("@RechargeMobileNo", w(2))
        ocmd.ExecuteNonQuery()
        Return "Request accepted: AutoNo " & autono
    End Function

    ''' <summary>
    ''' The UName of the UserInfo row with this MobileNo and PIN, or "" when there is none or the
    ''' PIN is not a whole number.
    ''' </summary>
    Private Function FindUser(ByVal mob As String, ByVal pin As String) As String
        Dim p As Integer
        Dim uname As String = ""
        If mob = "" Or Not Integer.TryParse(pin, p) Then
            Return ""
        End If
        Dim ocmd As New OleDbCommand("select UName from UserInfo where MobileNo=? and PIN=?", con)
        ocmd.Parameters.AddWithValue("MobileNo", mob)
        ocmd.Parameters.AddWithValue("PIN", p)
        Dim odr As OleDbDataReader = ocmd.ExecuteReader
        If odr.Read Then
            uname = odr.Item("UName").ToString
        End If
        odr.Close()
        Return uname
    End Function
End Class

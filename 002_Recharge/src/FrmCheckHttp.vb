' Watches an HTTP endpoint on a timer and restarts the listener port when it stops answering. Load
' shows the stored interval in seconds. Start validates and saves it, reads the HTTP port from
' portsetting and runs the first check, and each timer tick then runs CheckHttpLink again. Each
' check requests the URL with the port filled in and logs the reply with the time; on any failure
' it asks frmHttpListenerSetting to restart that port. Stop disables the timer until Start is
' pressed again.
Imports System.Web.HttpRequest
Imports System.Net
Imports System.IO
Public Class FrmCheckHttp

    Dim port As String
    Dim com As OleDb.OleDbCommand
    Dim com1 As OleDb.OleDbCommand
    Dim dr1 As OleDb.OleDbDataReader

    Private Sub FrmCheckHttp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        com1 = New OleDb.OleDbCommand("select Val from GlobalSettings where KeyName='CheckHttp' ", con)
        dr1 = com1.ExecuteReader
        Dim tmr
        ' A missing row and an empty Val both show 30 seconds.
        If dr1.Read Then
            tmr = dr1!Val.ToString
            If tmr = "" Then
                tmr = 30
            End If
            Me.txtTimer.Text = tmr
        Else
            Me.txtTimer.Text = 30
        End If
        dr1.Close()
        Me.btnStop.Enabled = False
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The seconds must give the timer an Interval it can take, from 1 ms up; this is checked
        ' before anything is saved.
        If Not IsNumeric(txtTimer.Text) OrElse CDbl(txtTimer.Text) * 1000 < 1 OrElse CDbl(txtTimer.Text) * 1000 > Integer.MaxValue Then
            MsgBox("Please Enter valid Seconds")
            Exit Sub
        End If

        ' The checked seconds are saved under CheckHttp, so the next Load shows them.
        com = New OleDb.OleDbCommand("Update GlobalSettings  set  Val = ? where KeyName='CheckHttp'", con)
        com.Parameters.AddWithValue("@Val", Me.txtTimer.Text)
        com.ExecuteNonQuery()
        com1 = New OleDb.OleDbCommand("select * from portsetting", con)
        dr1 = com1.ExecuteReader
        ' Only the first portsetting row is read; with no row, port keeps whatever it held before.
        If dr1.Read Then
            port = dr1!HttpPort
        End If
        dr1.Close()
        ' The first check runs at once; later ones come from CheckHttp_Tick.
        CheckHttpLink()
        ObjFunction = New frmFunction
        ObjFunction.ChckGlobalSettings()
        txtTimer.Enabled = False
    End Sub
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' Start reads the interval and port again, so nothing else needs resetting here.
        CheckHttp.Enabled = False
        btnStart.Enabled = True
        btnStop.Enabled = False
        txtTimer.Enabled = True
    End Sub

    Public Sub CheckHttpLink()
        Dim TimerInMs As Integer
        Dim secs As Double
        secs = txtTimer.Text
        ' Seconds become milliseconds, so 30 gives 30000. btnStart_Click lets through only
        ' seconds that give a valid Interval.
        TimerInMs = secs * 1000

        CheckHttp.Interval = TimerInMs
        CheckHttp.Enabled = True
        btnStart.Enabled = False
        btnStop.Enabled = True

        Dim Geturl As String
        Geturl = txtUrl.Text
        ' The "<port>" placeholder in the URL takes the HttpPort read in btnStart_Click.
        Geturl = Geturl.Replace("<port>", port)
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim result As String
        Dim dt As DateTime


        Try
            txtLog.Text = ""
            txtlog1.Text = ""
            request = WebRequest.Create(Geturl)
            request.KeepAlive = False
            ' A listener that gives no reply within 2000 ms counts as down and ends in the Catch.
            request.Timeout = 2000
            response = request.GetResponse()
            Dim receiveStream As Stream
            Dim readstream As StreamReader
            receiveStream = response.GetResponseStream()
            readstream = New StreamReader(receiveStream)
            result = readstream.ReadToEnd()

            dt = DateTime.Now

            txtlog1.Text = result & "-->" & dt
            txtLog.Text = result & "-->" & dt
            receiveStream.Close()
            readstream.Close()
            response.Close()


        Catch ex As Exception
            ' Any failure, such as a timeout, an error status or a bad URL, is treated as the
            ' listener being down. txtLog stays empty from the clearing above, and txtlog1 records
            ' the stop and restart times.
            dt = DateTime.Now

            txtlog1.Text = "Stopped at-->" & dt & vbNewLine

            If request IsNot Nothing Then
                request.KeepAlive = False
            End If
            ObjHTTPSetting = New frmHttpListenerSetting
            ObjHTTPSetting.RestartPort(port)
            dt = DateTime.Now
            txtlog1.Text = txtlog1.Text & "Started at-->" & dt
        End Try
    End Sub

    Private Sub CheckHttp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckHttp.Tick
        ' Each tick repeats the whole check, including setting the Interval again from txtTimer.
        CheckHttpLink()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class

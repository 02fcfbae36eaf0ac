' A settings form that chooses whether notifications go out by SMS or by API and edits the values
' each mode needs. On load it reads GlobalSettings and checks the matching radio button. Changing
' a radio button raises its CheckedChanged handler, which writes NotifyVia, shows the matching
' panel and fills it through CheckRadio. The two buttons save the API keys or the single row of
' the settings table. Every command runs on the shared connection con.
Imports System.Data.OleDb
Imports System.Windows.Forms.Form
Imports System
Public Class frmNotification
    Dim nmCom As OleDbCommand
    Dim com As OleDbCommand
    Dim com1 As OleDbCommand
    Dim nmDr As OleDbDataReader
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader

    Private Sub frmNotification_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This matches any GlobalSettings row whose value is Sms or Api. Each row overwrites
            ' the radio choice, so the last row read decides it.
            com1 = New OleDbCommand("select KeyName,Val from GlobalSettings where Val='Sms' or Val='Api'", con)
            dr1 = com1.ExecuteReader()
            While dr1.Read()
                Dim notifyVia As Object = dr1("Val")
                If notifyVia = "Api" Then
                    ' Setting Checked raises CheckedChanged when the value changes, and that
                    ' handler loads the panel's fields.
                    rdbApi.Checked = True
                    Panel2.Show()
                    Panel1.Hide()
                Else
                    rdbSms.Checked = True
                    Panel1.Show()
                    Panel2.Hide()
                End If
            End While
            dr1.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
   
    Private Sub btnUpdate_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' OleDb binds ? placeholders by position, so the parameter name is only a label.
            nmCom = New OleDbCommand("Update GlobalSettings  set Val=? where KeyName='API1'", con)
            nmCom.Parameters.AddWithValue("@val", txApi1.Text)
            nmCom.ExecuteNonQuery()
            nmCom = New OleDbCommand("Update GlobalSettings  set Val=? where KeyName='API2'", con)
            nmCom.Parameters.AddWithValue("@val", txApi2.Text)
            nmCom.ExecuteNonQuery()

            MsgBox("Record(s) updated.")
            ' A fresh frmFunction re-runs ChckGlobalSettings after the write.
            ObjFunction = New frmFunction
            ObjFunction.ChckGlobalSettings()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This handler runs on both checking and unchecking. CheckRadio decides what to show from the
    ''' current Checked state, not from which handler called it.
    ''' </summary>
    Private Sub rdbApi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbApi.CheckedChanged

        nmCom = New OleDbCommand("Update GlobalSettings  set Val='Api' where KeyName='NotifyVia'", con)
        nmCom.ExecuteNonQuery()
        CheckRadio()
        Panel2.Location = New Point(9, 78)
    End Sub
    Private Sub rdbSms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSms.CheckedChanged
        nmCom = New OleDbCommand("Update GlobalSettings  set Val='Sms' where KeyName='NotifyVia'", con)
        nmCom.ExecuteNonQuery()
        CheckRadio()
    End Sub
    Private Sub CheckRadio()
        If rdbApi.Checked = True Then
            Panel2.Show()
            Panel1.Hide()
            nmCom = New OleDbCommand("select * from GlobalSettings where KeyName='API1' or KeyName='API2'", con)
            nmDr = nmCom.ExecuteReader
            While nmDr.Read
                If nmDr("KeyName") = "API1" Then
                    ' When the value is DBNull the textbox is left as it was.
                    If Not IsDBNull(nmDr("val")) Then
                        txApi1.Text = nmDr("Val")
                    End If
                ElseIf nmDr("KeyName") = "API2" Then
                    If Not IsDBNull(nmDr("val")) Then
                        txApi2.Text = nmDr("Val")
                    End If
                End If
            End While
            nmDr.Close()
        Else
            Panel2.Hide()
            Panel1.Show()
            com = New OleDbCommand("select * from settings", con)
            dr = com.ExecuteReader()
            ' Only the first row is read, and btnSave keeps the table to one row.
            If dr.Read() Then
                ' ToString turns DBNull into an empty string. In Visual Basic an empty string
                ' compares equal to Nothing, so both null and empty values skip the assignment.
                If dr("interneturl").ToString() <> Nothing Then
                    txturl.Text = dr("interneturl")
                End If
                If dr("mobileformat").ToString() <> Nothing Then
                    cmbmobformat.Text = dr("mobileformat")
                End If
                If dr("mobperrequest").ToString() <> Nothing Then
                    txtrequest.Text = dr("mobperrequest")
                End If
                If dr("threadcount").ToString() <> Nothing Then
                    txtthreadcount.Text = dr("threadcount")
                End If
                If dr("response").ToString() <> Nothing Then
                    txtresponse.Text = dr("response")
                End If
            End If
            dr.Close()

        End If
        ObjFunction = New frmFunction
        ObjFunction.ChckGlobalSettings()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim tran As OleDbTransaction = Nothing
        Try
            ' The table is emptied before the insert so it holds exactly one settings row; both
            ' are kept together, or neither when the insert fails.
            tran = con.BeginTransaction()
            com = New OleDbCommand("delete from settings ", con)
            com.Transaction = tran
            com.ExecuteNonQuery()
            ' Val parses leading digits and gives 0 for non-numeric text. For example, "12abc"
            ' gives 12 and "" gives 0. The ? placeholders are bound in order to url, format and
            ' response.
            com1 = New OleDbCommand("insert into settings values(?,?," & Val(txtrequest.Text) & "," & Val(txtthreadcount.Text) & ",?)", con)
            com1.Parameters.AddWithValue("@url", txturl.Text)
            com1.Parameters.AddWithValue("@format", cmbmobformat.Text)
            com1.Parameters.AddWithValue("@response", txtresponse.Text)
            com1.Transaction = tran
            com1.ExecuteNonQuery()
            tran.Commit()
            MsgBox("Record Saved.")
            ' The committed URL is read back into InternetUrlFromSetting.
            com = New OleDbCommand("select InternetURL from Settings", con)
            dr = com.ExecuteReader
            If dr.Read() Then
                InternetUrlFromSetting = dr("InternetURL").ToString()
            End If
            dr.Close()
        Catch ex As Exception
            ' After Commit the transaction's Connection becomes Nothing. A failure in the later
            ' read therefore skips Rollback and only shows the message.
            If tran IsNot Nothing AndAlso tran.Connection IsNot Nothing Then tran.Rollback()
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

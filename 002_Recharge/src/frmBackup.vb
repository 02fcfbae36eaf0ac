' Edits two backup settings: a folder path kept in the one-row backup table, and three
' GlobalSettings rows (CSV folder, minutes, timer flag) that are also read from the
' CheckGlobalSetting collection. Load fills the controls from both places, and the two browse
' buttons fill the path boxes from a folder dialog. Each save button writes its own group back
' through the shared connection con, which ExecuteReader and ExecuteNonQuery need already open.
' The CSV save also refreshes the cached settings and starts or stops MainForm.CsvTimer.
Imports System.IO
Imports System.Data.OleDb

Public Class frmBackup
    ''' <summary>
    ''' BackupCom is replaced by each query, and BackupDr is only used and closed inside Load.
    ''' </summary>
    Dim BackupCom As OleDbCommand
    Dim BackupDr As OleDbDataReader

    Private Sub frmBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackupCom = New OleDbCommand("select * from backup", con)
        BackupDr = BackupCom.ExecuteReader

        ' Only the first row is read, because btnSave_Click keeps the table to a single row.
        If BackupDr.Read Then
            txtsfile1.Text = BackupDr.Item("Path")
        Else
            txtsfile1.Text = ""
        End If
        BackupDr.Close()

        Dim KeyCsvPath As Object
        Dim KeyUserInfoTime As Object
        Dim KeyUserInfoTimerActive As Object

        ' A setting whose key is missing leaves the control with its designer value.
        If CheckGlobalSetting.ContainsKey("CsvPath") Then
            KeyCsvPath = CheckGlobalSetting("CsvPath")
            ' btnCsv_Click stores the folder with its backslashes doubled; it is shown as typed, so
            ' saving it again stores the same text.
            txtCsv.Text = KeyCsvPath.Value.ToString().Replace("\\", "\")
        End If

        If CheckGlobalSetting.ContainsKey("UserInfoTime") Then
            KeyUserInfoTime = CheckGlobalSetting("UserInfoTime")
            txtCsvMinute.Text = KeyUserInfoTime.Value.ToString()
        End If

        If CheckGlobalSetting.ContainsKey("UserInfoTimerActive") Then
            KeyUserInfoTimerActive = CheckGlobalSetting("UserInfoTimerActive")
            ' btnCsv_Click stores the flag as the text "True" or "False", so any other stored text
            ' clears the box.
            If KeyUserInfoTimerActive.Value.ToString() = "True" Then
                checkActive.Checked = True
            Else
                checkActive.Checked = False
            End If

        End If

    End Sub

    Private Sub cmdsbrowse1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsbrowse1.Click
        ' The dialog always opens on the desktop, and the chosen folder is stored with a trailing
        ' backslash.
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtsfile1.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub
    Private Sub btnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The table is replaced rather than updated, and an empty text box still saves a row with
        ' an empty path.
        BackupCom = New OleDbCommand("delete from backup", con)
        BackupCom.ExecuteNonQuery()
        BackupCom = New OleDbCommand("insert into backup values(?)", con)
        BackupCom.Parameters.AddWithValue("?", txtsfile1.Text)
        BackupCom.ExecuteNonQuery()
        MsgBox("Record Saved")
    End Sub

    Private Sub btnCsv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        ' Empty minutes become 1 before validation, and that value is saved even when the timer is
        ' off.
        If txtCsvMinute.Text = "" Then
            txtCsvMinute.Text = 1
        End If
        If txtCsv.Text = "" Then
            MsgBox("Please Select Path for backup")
            Exit Sub
        End If
        ' An active timer needs from 1 to 35791 minutes, which its Interval can take; this is
        ' checked before anything is saved.
        If checkActive.Checked = True AndAlso (Not IsNumeric(txtCsvMinute.Text) OrElse CDbl(txtCsvMinute.Text) < 1 OrElse CDbl(txtCsvMinute.Text) > 35791) Then
            MsgBox("Please Enter valid Minutes for backup")
            Exit Sub
        End If

        Dim checkActiveValue As String
        If checkActive.Checked = True Then
            checkActiveValue = "True"
        Else
            checkActiveValue = "False"
        End If

        ' UPDATE changes only existing rows, so if a key's row is absent its value is silently not
        ' stored.
        Dim cmdCsvPath As OleDbCommand = New OleDbCommand("Update GlobalSettings  set  Val = ? where KeyName='CsvPath'", con)
        cmdCsvPath.Parameters.AddWithValue("?", txtCsv.Text.Replace("\", "\\"))
        cmdCsvPath.ExecuteNonQuery()
        Dim cmdUserInfoTime As OleDbCommand = New OleDbCommand("Update GlobalSettings  set  Val = ? where KeyName='UserInfoTime'", con)
        cmdUserInfoTime.Parameters.AddWithValue("?", txtCsvMinute.Text)
        cmdUserInfoTime.ExecuteNonQuery()
        Dim cmdUserInfoTimerActive As OleDbCommand = New OleDbCommand("Update GlobalSettings  set  Val = ? where KeyName='UserInfoTimerActive'", con)
        cmdUserInfoTimerActive.Parameters.AddWithValue("?", checkActiveValue)
        cmdUserInfoTimerActive.ExecuteNonQuery()

        ' Each key just written is passed on so the cached settings match the table.
        frmFunction.UpdateChckGlobalSettings("CsvPath")
        frmFunction.UpdateChckGlobalSettings("UserInfoTime")
        frmFunction.UpdateChckGlobalSettings("UserInfoTimerActive")

        MsgBox("Record Saved")

        If checkActive.Checked = True Then
            ' CInt rounds fractional minutes using banker's rounding, so "2.5" becomes 2 and "3.5"
            ' becomes 4.
            Dim tmr As Integer = CInt(txtCsvMinute.Text)
            ' Minutes to milliseconds, e.g. 5 becomes 300000. The check above keeps the Integer
            ' product from overflowing (above 35791 minutes) and the Interval above 0.
            tmr = tmr * 60000
            MainForm.CsvTimer.Enabled = True
            MainForm.CsvTimer.Interval = tmr
        Else
            ' Only the timer is stopped, and its Interval keeps the last value.
            MainForm.CsvTimer.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Same dialog setup as cmdsbrowse1, but the result goes to the CSV folder box.
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtCsv.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub
End Class

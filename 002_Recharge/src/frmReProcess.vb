' Edits the ReProcess table, one row per ChannelId, through a grid plus a set of input controls,
' with add, edit, delete and cancel. Load fills the channel list from ChannelBalance and shows the
' grid. Clicking a grid row copies its eight columns into the controls. Add or Edit sets context,
' which Save reads to choose an insert or an update. The commands use the shared da and con from
' outside the class; ExecuteReader and ExecuteNonQuery need con already open. EnableText and
' EnableButton switch the form between idle and editing states.
Imports System.Data.OleDb
Public Class frmReProcess
    ''' <summary>
    ''' Set to True by checkAlready when the chosen ChannelId already has a row; cmdsave_Click
    ''' clears it before each check.
    ''' </summary>
    Dim flag As Boolean
    Dim pos As Integer
    ''' <summary>
    ''' Holds "Add" or "Edit"; any other value, including Nothing before either button is pressed,
    ''' makes Save run the update branch.
    ''' </summary>
    Dim context As String
    ''' <summary>
    ''' Affects only the channel selector and the three checkboxes; the time and buffer boxes are
    ''' enabled only by the checkbox handlers.
    ''' </summary>
    Public Sub EnableText(ByVal enable As Boolean)
        Try
            cmbChannel.Enabled = enable
            chkInProcess.Enabled = enable
            chkTimeout.Enabled = enable
            chkActive.Enabled = enable
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Save and Cancel always take the opposite state of Add, Edit and Delete, so False means
    ''' editing mode and True means idle.
    ''' </summary>
    Public Sub EnableButton(ByVal enable As Boolean)
        Try
            cmdadd.Enabled = enable
            cmdedit.Enabled = enable
            cmdsave.Enabled = Not enable
            cmddelete.Enabled = enable
            cmdcancel.Enabled = Not enable
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmReProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As New DataTable
            da = New OleDbDataAdapter("select ChannelId from ChannelBalance order by ChannelId", con)
            da.Fill(dt)
            ' Placeholder entry that every reset selects again; it is not a ChannelBalance value.
            cmbChannel.Items.Add("---Select---")
            For i As Integer = 0 To dt.Rows.Count - 1
                cmbChannel.Items.Add(dt.Rows(i).Item(0))
            Next i
            cmbChannel.SelectedItem = "---Select---"
            ' The integer 0 is converted to the text "0".
            txtInProcess.Text = 0
            txtTimeOut.Text = 0
            InProcess_Buffer.Text = 0
            Timeout_Buffer.Text = 0
            EnableText(False)
            EnableButton(True)
            ' These stay disabled until chkTimeout or chkInProcess is checked, because only their
            ' CheckedChanged handlers enable them.
            txtInProcess.Enabled = False
            txtTimeOut.Enabled = False
            InProcess_Buffer.Enabled = False
            Timeout_Buffer.Enabled = False

            ShowGrid()

        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "Error")
        End Try
    End Sub
    Private Sub ShowGrid()
        Try
            Dim dt As New DataTable
            da = New OleDbDataAdapter("select * from ReProcess order by ChannelId", con)
            da.Fill(dt)
            dt.DefaultView.AllowNew = False ' Mono's read-only DataGrid fails on entering an empty table that allows new rows
            ' Counts rows in the filled table, so the label matches what the grid shows.
            lblcount.Text = dt.Rows.Count & " Records"
            dgReProcess.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        Try
            context = "Add"
            txtInProcess.Enabled = False
            txtTimeOut.Enabled = False
            InProcess_Buffer.Enabled = False
            Timeout_Buffer.Enabled = False
            EnableText(True)
            EnableButton(False)
            ' Resets only the channel; checkbox states and values left by an earlier grid click
            ' stay in place.
            cmbChannel.SelectedItem = "---Select---"
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdedit.Click
        Try
            ' Keeps the values loaded by the last grid click. The update matches on
            ' cmbChannel.Text, so changing the channel here changes which row gets updated.
            context = "Edit"
            EnableText(True)
            EnableButton(False)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub dgReProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgReProcess.Click
        Try
            ' The column indexes below assume the select * order ChannelId, Timeout, InProcess,
            ' Timeout_Time, InProcess_Time, Timeout_Buffer, InProcess_Buffer, Active, which is the
            ' same order the insert uses.
            pos = dgReProcess.CurrentRowIndex

            cmbChannel.SelectedItem = dgReProcess.Item(pos, 0)
            ' Setting Checked can fire chkTimeout_CheckedChanged, which zeroes the timeout boxes
            ' when the value is False. The text is assigned afterward, so the row's values win.
            ' Example: Timeout False and Timeout_Time 30 end with txtTimeOut showing 30.
            chkTimeout.Checked = dgReProcess.Item(pos, 1)
            chkInProcess.Checked = dgReProcess.Item(pos, 2)
            txtTimeOut.Text = dgReProcess.Item(pos, 3)
            txtInProcess.Text = dgReProcess.Item(pos, 4)
            Timeout_Buffer.Text = dgReProcess.Item(pos, 5)
            InProcess_Buffer.Text = dgReProcess.Item(pos, 6)
            chkActive.Checked = dgReProcess.Item(pos, 7)
            ' Disabled again regardless of the checkboxes; after Edit, a checkbox must be toggled
            ' before these can be typed in.
            txtInProcess.Enabled = False
            txtTimeOut.Enabled = False
            InProcess_Buffer.Enabled = False
            Timeout_Buffer.Enabled = False

        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmddelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddelete.Click
        Try

            Dim dltCmd As New OleDbCommand("delete from ReProcess where ChannelId=? ", con)
            ' Deletes whatever channel the combo shows, which is normally the one chosen by the
            ' last grid click.
            dltCmd.Parameters.AddWithValue("@ChannelId", cmbChannel.Text)
            dltCmd.ExecuteNonQuery()

            MsgBox("Record Deleted", , "Delete Record")

            txtInProcess.Text = 0
            txtTimeOut.Text = 0
            Timeout_Buffer.Text = 0
            InProcess_Buffer.Text = 0
            ' Unchecking can also fire the CheckedChanged handlers, which zero and disable the
            ' same boxes.
            chkActive.Checked = False
            chkInProcess.Checked = False
            chkTimeout.Checked = False

            EnableText(False)
            EnableButton(True)

            cmbChannel.SelectedItem = "---Select---"

            ShowGrid()
        Catch ex As Exception
            MsgBox(ex.Message, , "Error in Delete")
        End Try
    End Sub
    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Try

            ' Discards unsaved input without writing to the database, then reloads the grid.
            txtInProcess.Text = 0
            txtTimeOut.Text = 0
            Timeout_Buffer.Text = 0
            InProcess_Buffer.Text = 0
            chkActive.Checked = False
            chkInProcess.Checked = False
            chkTimeout.Checked = False

            EnableText(False)
            EnableButton(True)

            cmbChannel.SelectedItem = "---Select---"

            ShowGrid()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only ever sets flag to True, so the caller must clear it first. Errors are swallowed, which
    ''' leaves flag unchanged.
    ''' </summary>
    Sub checkAlready()
        Try
            Dim cmd As New OleDbCommand("select * from ReProcess where ChannelId=? ", con)
            cmd.Parameters.AddWithValue("@ChannelId", cmbChannel.Text)
            Dim dr As OleDbDataReader
            dr = cmd.ExecuteReader
            If dr.Read Then
                flag = True
                MsgBox("Record Already Exist.", , "Exist")
            End If
            ' The reader is closed before the caller runs the insert on the same connection.
            dr.Close()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        Try
            If context = "Add" Then
                flag = False
                ' The existence check runs only for adds; an update on a missing ChannelId changes
                ' no rows.
                Call checkAlready()
                If flag = False Then

                    Dim cmd As OleDbCommand
                    ' OleDb binds ? markers by the order parameters are added and ignores the
                    ' names. With no column list, the eight values must follow the table's column
                    ' order.
                    cmd = New OleDbCommand("insert into ReProcess values (?,?,?,?,?,?,?,? ) ", con)
                    cmd.Parameters.AddWithValue("@ChannelId", cmbChannel.Text)
                    cmd.Parameters.AddWithValue("@Timeout", chkTimeout.Checked)
                    cmd.Parameters.AddWithValue("@InProcess", chkInProcess.Checked)
                    cmd.Parameters.AddWithValue("@Timeout_Time", txtTimeOut.Text)
                    cmd.Parameters.AddWithValue("@InProcess_Time", txtInProcess.Text)
                    cmd.Parameters.AddWithValue("@Timeout_Buffer", Timeout_Buffer.Text)
                    cmd.Parameters.AddWithValue("@InProcess_Buffer", InProcess_Buffer.Text)
                    cmd.Parameters.AddWithValue("@Active", chkActive.Checked)
                    cmd.ExecuteNonQuery()
                    MsgBox("Record Saved", , "Insert Record")
                Else
                    ' Leaves the form in editing mode so a different channel can be chosen and
                    ' saved.
                    Exit Sub
                End If
            Else

                Dim updateCmd As OleDbCommand
                ' ChannelId is added last because its ? comes after the seven SET markers.
                updateCmd = New OleDbCommand("Update ReProcess set Timeout= ?, InProcess= ?, Timeout_Time = ?, InProcess_Time = ?, Timeout_Buffer = ?, InProcess_Buffer = ? , Active = ? where ChannelId=? ", con)
                updateCmd.Parameters.AddWithValue("@Timeout", chkTimeout.Checked)
                updateCmd.Parameters.AddWithValue("@InProcess", chkInProcess.Checked)
                updateCmd.Parameters.AddWithValue("@Timeout_Time", txtTimeOut.Text)
                updateCmd.Parameters.AddWithValue("@InProcess_Time", txtInProcess.Text)
                updateCmd.Parameters.AddWithValue("@Timeout_Buffer", Timeout_Buffer.Text)
                updateCmd.Parameters.AddWithValue("@InProcess_Buffer", InProcess_Buffer.Text)
                updateCmd.Parameters.AddWithValue("@Active", chkActive.Checked)
                updateCmd.Parameters.AddWithValue("@ChannelId", cmbChannel.Text)
                updateCmd.ExecuteNonQuery()
                MsgBox("Record Updated", , "Update Record")
            End If
            ' Both branches fall through to here, returning the form to idle with zeroed values.
            chkActive.Checked = False
            chkTimeout.Checked = False
            chkInProcess.Checked = False
            txtInProcess.Text = 0
            txtTimeOut.Text = 0
            Timeout_Buffer.Text = 0
            InProcess_Buffer.Text = 0

            EnableText(False)
            EnableButton(True)

            ShowGrid()

            cmbChannel.SelectedItem = "---Select---"
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Also fires when Checked is set in code, as in the grid click and resets. Unchecking stores 0
    ''' in both timeout boxes, so a save records 0 for a disabled timeout.
    ''' </summary>
    Private Sub chkTimeout_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTimeout.CheckedChanged
        Try
            If chkTimeout.Checked = True Then
                txtTimeOut.Enabled = True
                Timeout_Buffer.Enabled = True
            Else
                txtTimeOut.Enabled = False
                txtTimeOut.Text = 0
                Timeout_Buffer.Enabled = False
                Timeout_Buffer.Text = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same gating as chkTimeout_CheckedChanged, applied to the in-process time and buffer boxes.
    ''' </summary>
    Private Sub chkInProcess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInProcess.CheckedChanged
        Try
            If chkInProcess.Checked = True Then
                txtInProcess.Enabled = True
                InProcess_Buffer.Enabled = True
            Else
                txtInProcess.Enabled = False
                txtInProcess.Text = 0
                InProcess_Buffer.Enabled = False
                InProcess_Buffer.Text = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class

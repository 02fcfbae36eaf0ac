' Maintains per-user notification settings in the PersonalNotification table, one row per UName
' with ApiSuccess, ApiFail and Source. Load fills the name combo from UserInfo and binds the grid
' through the shared adapter da on connection con. Add and Edit switch the form into entry mode,
' and Save then inserts or updates depending on context before returning to browse mode and
' refilling the grid. Clicking the grid copies a row into the controls only in browse mode. The
' fields com, dr, context and flag carry state between handlers, and checkAlready must set flag
' before an insert runs.
Imports System.Data.OleDb
Public Class frmPersonalizeNotification

    ''' <summary>
    ''' context is "Add" or "Edit", set by the button handlers; any value other than "Add" makes
    ''' Save run the update.
    ''' </summary>
    Dim query, context, source As String
    Private pos As Integer
    ''' <summary>
    ''' Set True by checkAlready when the UName already has a row, which stops the insert.
    ''' </summary>
    Private flag As Boolean
    Private com As OleDbCommand
    Private dr As OleDbDataReader
    Private Sub frmPersonalizeNotification_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            com = New OleDbCommand("select UName from UserInfo where TypeName='Dealer' or TypeName='User'", con)
            ' The reader is closed before any other command runs on the same connection.
            dr = com.ExecuteReader
            While dr.Read
                cmbDealer.Items.Add(dr("UName"))
            End While
            dr.Close()
            ' The adapter keeps this select so that every later ShowGrid call refills the grid
            ' with the same ordered query.
            query = "select * from PersonalNotification order by uname"
            da = New OleDbDataAdapter(query, con)
            ShowGrid()             'Call Function BTS Grid

            ''Default
            EnableText(False)
            EnableButton(True)
            flag = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each call fills a new DataTable from da, so the grid always shows the table's current rows.
    ''' </summary>
    Private Sub ShowGrid()
        Try
            Dim dt As DataTable
            dt = New DataTable

            da.Fill(dt)
            dt.DefaultView.AllowNew = False ' Mono's read-only DataGrid fails on entering an empty table that allows new rows
            Me.dguserNdealer.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        Try

            ' If no radio button is checked, Source becomes "Yahoo". These strings are the same
            ' values the grid click matches to check a radio button again.
            If rdbApi.Checked = True Then
                source = "Api"
            ElseIf rdbGtalk.Checked = True Then
                source = "Gtalk"
            ElseIf rdbFb.Checked = True Then
                source = "Fb"
            Else
                source = "Yahoo"
            End If
            If context = "Add" Then
                ' On a duplicate, a message is shown and nothing is inserted, but the form still
                ' clears its input and returns to browse mode below.
                checkAlready()
                If flag = False Then
                    ' OleDb parameters are positional and their "?" names are ignored, so the
                    ' AddWithValue calls must follow the order of the placeholders.
                    com = New OleDbCommand("insert into PersonalNotification(UName,ApiSuccess,ApiFail,Source) values (?,?,?,? ) ", con)
                    com.Parameters.AddWithValue("?", Me.cmbDealer.Text)
                    com.Parameters.AddWithValue("?", txtApiSuccess.Text)
                    com.Parameters.AddWithValue("?", txtApiFail.Text)
                    com.Parameters.AddWithValue("?", source)
                    com.ExecuteNonQuery()
                    MsgBox("Record Saved", , "Insert Record")

                End If
            Else
                ' Here the key comes last in the statement, so cmbDealer.Text is added as the
                ' fourth parameter.
                com = New OleDbCommand("update PersonalNotification set ApiSuccess=?,ApiFail=?,Source=? where uname=? ", con)
                com.Parameters.AddWithValue("?", txtApiSuccess.Text)
                com.Parameters.AddWithValue("?", txtApiFail.Text)
                com.Parameters.AddWithValue("?", source)
                com.Parameters.AddWithValue("?", cmbDealer.Text)
                com.ExecuteNonQuery()
                MsgBox("Record Updated", , "Update Record")
            End If
            ClearText()                 'Call ClearText() Function
            EnableText(False)           'Call EnableText(False) Function
            EnableButton(True)          'Call EnableButton(True) Function
            ShowGrid()      'Again Call to ShowGrid Function
            ' Runs after both the insert and the update paths, including an insert skipped as a
            ' duplicate.
            ObjFunction = New frmFunction
            ObjFunction.CheckPersonalNotificationDetail()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub ClearText()        'First Make Function and Clear All Textbox Text
        txtApiSuccess.Clear()
        txtApiFail.Clear()
        cmbDealer.Text = ""
    End Sub
    ''' <summary>
    ''' With Gtalk or Yahoo selected, both API text boxes stay disabled whatever enable is. Only Api
    ''' or Fb lets them follow enable, while the combo always follows it.
    ''' </summary>
    Public Sub EnableText(ByVal enable As Boolean)       'Then EnableText  Function
        If rdbGtalk.Checked = True Then
            txtApiSuccess.Enabled = False
            txtApiFail.Enabled = False
        ElseIf rdbYahoo.Checked = True Then
            txtApiSuccess.Enabled = False
            txtApiFail.Enabled = False
        Else

            txtApiSuccess.Enabled = enable
            txtApiFail.Enabled = enable

        End If

        cmbDealer.Enabled = enable
    End Sub
    ''' <summary>
    ''' Save and Cancel are always the opposite of the other buttons, so cmdsave.Enabled also serves
    ''' as the entry-mode test in the grid click and in CheckRadio.
    ''' </summary>
    Public Sub EnableButton(ByVal enable As Boolean)        'EnableButton Function 
        cmdadd.Enabled = enable
        cmdedit.Enabled = enable
        cmdsave.Enabled = Not (enable)
        cmddelete.Enabled = enable
        cmdcancel.Enabled = Not (enable)
    End Sub

    Private Sub cmdedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdedit.Click

        context = "Edit"
        EnableText(True)            'Call EnableText(True) Function
        EnableButton(False)         'Call EnableButton(False) Function
        ' The name stays locked while editing because the update finds its row by this UName.
        cmbDealer.Enabled = False
    End Sub

    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        context = "Add"
        ' Api is checked before EnableText so the API text boxes are enabled for the new entry.
        rdbApi.Checked = True
        EnableText(True)       'Call EnableText(True) Function
        EnableButton(False)    'Call EnableButton(False) Function
        ClearText()            'Call ClearText() Function
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        query = "select * from PersonalNotification order by uname"
        da = New OleDbDataAdapter(query, con)
        ShowGrid()
        ClearText()          'Call ClearText() Function
        EnableText(False)    'Call EnableText(False) Function
        EnableButton(True)   'Call EnableButton(True) Function
    End Sub

    Private Sub dguserNdealer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dguserNdealer.Click
        ' Only while Save is disabled (not adding or editing), so clicking the grid cannot
        ' overwrite text being entered, and only when the grid has a row to load.
        If cmdsave.Enabled = False And CType(dguserNdealer.DataSource, DataTable).Rows.Count > 0 Then 'Des Not Click on the Grid When Save BTton is Enabled.
            ' Columns are read by position: 0 is UName, 1 is ApiSuccess, 2 is ApiFail and 3 is
            ' Source, following the column order of select *. For example, a Source of "Fb" checks
            ' rdbFb, and any value that matches none of the tests checks rdbApi.
            pos = dguserNdealer.CurrentRowIndex()       'Take the Row From Grid That Are Click at that Time

            cmbDealer.Text = dguserNdealer.Item(pos, 0)
            txtApiFail.Text = dguserNdealer.Item(pos, 2)
            txtApiSuccess.Text = dguserNdealer.Item(pos, 1)
            Dim str As String
            str = dguserNdealer.Item(pos, 3)

            If str = "Gtalk" Then
                rdbGtalk.Checked = True
            ElseIf str = "Yahoo" Then
                rdbYahoo.Checked = True
            ElseIf str = "Fb" Then
                rdbFb.Checked = True
            Else
                rdbApi.Checked = True
            End If

        End If
    End Sub

    Private Sub cmddelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddelete.Click
        Try

            ' The row to delete is named by the combo text, which is normally filled by clicking a
            ' grid row.
            com = New OleDbCommand("delete from PersonalNotification where UName=? ", con)
            com.Parameters.AddWithValue("?", cmbDealer.Text)
            com.ExecuteNonQuery()
            MsgBox("Record Deleted", , "Delete Record")
            ' Also removes the name from CheckPersonalNotification so that it matches the table.
            CheckPersonalNotification.Remove(cmbDealer.Text)

            ClearText()
            ShowGrid()
        Catch ex As Exception
            MsgBox(ex.Message, , "Error in Delete")
        End Try
    End Sub
    Public Sub checkAlready()
        ' Reset first, so a duplicate found on an earlier Save cannot block this insert.
        flag = False
        com = New OleDbCommand("select UName from PersonalNotification where uname=? ", con)
        com.Parameters.AddWithValue("?", cmbDealer.Text)
        dr = com.ExecuteReader()
        If dr.Read = True Then
            Dim dname As Object = dr("UName")

            ' The returned UName is compared with the combo text again before the duplicate is
            ' reported.
            If cmbDealer.Text = dname Then
                MsgBox("UserName already Exists.")
                flag = True
            End If
        End If
        dr.Close()
    End Sub

    Private Sub rdbGtalk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbGtalk.CheckedChanged
        CheckRadio()

    End Sub

    Public Sub CheckRadio()
        ' Acts only in entry mode, so radio buttons checked by a grid click in browse mode leave
        ' the text boxes disabled.
        If cmdsave.Enabled = True Then

            If rdbGtalk.Checked = True Then
                txtApiFail.Enabled = False
                txtApiSuccess.Enabled = False
            ElseIf rdbYahoo.Checked = True Then
                txtApiFail.Enabled = False
                txtApiSuccess.Enabled = False
            Else
                txtApiFail.Enabled = True
                txtApiSuccess.Enabled = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' Only the Gtalk and Yahoo buttons are wired to CheckRadio.
    ''' </summary>
    Private Sub rdbYahoo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbYahoo.CheckedChanged
        CheckRadio()
    End Sub
End Class

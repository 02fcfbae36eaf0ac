' Maintains the SmsTemplate table of template names and values through a grid and two text boxes.
' Load points the shared adapter and connection at the table, and clicking a row copies it into
' the boxes. Add and Edit unlock the boxes and swap which buttons are enabled. Save inserts or
' updates according to the context string, then clears, relocks and refills the grid and has a new
' frmFunction reload the templates. Cancel resets the same state without writing.
Imports System.Data.OleDb
Imports System.Data
Public Class frmSmsTemplate

    Dim context As String
    Dim query As String
    Dim pos As Integer
    ''' <summary>
    ''' Set by checkAlready and read by cmdsave_Click straight afterwards; True means the typed name
    ''' already exists, so the insert is skipped.
    ''' </summary>
    Dim flag As Boolean
    Private Sub frmSmsTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        query = "select * from SmsTemplate order by TemplateName"
        ' ShowGrid refills from this adapter, so it depends on Load having run first.
        da = New OleDbDataAdapter(query, con)
        ShowGrid()
        EnableButton(True)
    End Sub

    Private Sub ShowGrid()
        Try
            Dim dt As New DataTable
            da.Fill(dt)
            dt.DefaultView.AllowNew = False ' Mono's read-only DataGrid fails on entering an empty table that allows new rows
            dgTemplate.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' True means browsing (Add and Edit on, Save and Cancel off) and False means editing; the grid
    ''' click guard reads Save's state to tell which mode is active.
    ''' </summary>
    Sub EnableButton(ByVal enable As Boolean)
        cmdadd.Enabled = enable
        cmdedit.Enabled = enable
        cmdsave.Enabled = Not enable
        cmdcancel.Enabled = Not enable

    End Sub
    Private Sub dgTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTemplate.Click
        ' Rows only load into the text boxes while Save is disabled, so clicking the grid cannot
        ' overwrite text being edited. An empty grid has no row to load.
        If cmdsave.Enabled = False And CType(dgTemplate.DataSource, DataTable).Rows.Count > 0 Then
            pos = dgTemplate.CurrentRowIndex
            txtTempName.Text = dgTemplate(pos, 0)
            txtValue.Text = dgTemplate(pos, 1)

        End If
    End Sub

    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        context = "Add"
        EnableText(True)
        EnableButton(False)
        ClearText()
    End Sub
    Sub EnableText(ByVal enable As Boolean)
        txtTempName.Enabled = enable
        txtValue.Enabled = enable

    End Sub
    Sub ClearText()
        txtTempName.Text = ""
        txtValue.Text = ""

    End Sub
    Private Sub cmdedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdedit.Click
        context = "Edit"
        EnableText(True)
        EnableButton(False)
        ' The update finds its row by TemplateName, so the name stays locked to keep the edit
        ' aimed at the row loaded from the grid.
        txtTempName.Enabled = False
        txtValue.Focus()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ClearText()
        EnableText(False)
        EnableButton(True)
        ShowGrid()
    End Sub

    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click

        ' Any context other than "Add" is saved as an update.
        If context = "Add" Then
            checkAlready()
            If Not flag Then
                Dim cmd As OleDbCommand
                ' OleDb binds ? placeholders by position, not by name, so the parameters must be
                ' added in the column order used here.
                cmd = New OleDbCommand("insert into SmsTemplate(TemplateName,TemplateValue) values (?,?) ", con)
                cmd.Parameters.AddWithValue("@TemplateName", txtTempName.Text)
                cmd.Parameters.AddWithValue("@TemplateValue", txtValue.Text)
                cmd.ExecuteNonQuery()
                MsgBox("Record Saved", , "Insert Record")
            End If
        Else
            Dim cmd As OleDbCommand
            cmd = New OleDbCommand("update SmsTemplate set TemplateValue=? where TemplateName=? ", con)
            ' The value is added first because its placeholder comes first in the SQL.
            cmd.Parameters.AddWithValue("@TemplateValue", txtValue.Text)
            cmd.Parameters.AddWithValue("@TemplateName", txtTempName.Text)
            cmd.ExecuteNonQuery()
            MsgBox("Record Updated", , "Update Record")
        End If
        ' This runs even when a duplicate name skipped the insert, so the typed text is discarded.
        ClearText()
        EnableText(False)
        EnableButton(True)
        ShowGrid()

        'here we are reloading sms template which we save
        ObjFunction = New frmFunction
        ObjFunction.ChckSmsTemplate()
    End Sub

    Public Sub checkAlready()
        flag = False
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand("select * from SmsTemplate where TemplateName=? ", con)
        cmd.Parameters.AddWithValue("@TemplateName", txtTempName.Text)
        Dim rd As OleDbDataReader
        rd = cmd.ExecuteReader()
        If rd.Read Then
            Dim val As Object = rd.Item("TemplateName")
            ' Only an exact match with the typed text sets the flag, even though the query already
            ' returned a row.
            If txtTempName.Text = val Then
                MsgBox("Template Name already Exists.")
                flag = True

            End If

        End If
        ' The reader is closed so the insert that follows can run on the same connection.
        rd.Close()
    End Sub

End Class

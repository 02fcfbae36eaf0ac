''' <summary>
''' Keeps the Mobilecircle table of circle and series pairs in step with a grid and two text boxes.
''' Loading fills the grid and starts browse mode. Add or Edit switches to entry mode, and Save or
''' Cancel returns to browse mode and reloads the grid. The context field tells Save whether to
''' insert or update, and flag carries checkAlready's duplicate result back to Save.
''' </summary>
Public Class frmCircleSeries
    ''' <summary>
    ''' Set to True by checkAlready when the typed circle already exists. Save resets it to False
    ''' before each check.
    ''' </summary>
    Dim flag As Boolean
    Dim pos As Integer
    ''' <summary>
    ''' Holds "Add" or "Edit" from the button that started entry. Save treats any value other than
    ''' "Add" as an update.
    ''' </summary>
    Dim context As String
    Dim com As OleDb.OleDbCommand
    Dim dr As OleDb.OleDbDataReader
    Private Sub frmCircleSeries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ShowGrid()
            EnableText(False)
            EnableButton(True)
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error")
        End Try
    End Sub
    Sub EnableText(ByVal enable As Boolean)
        txtcircle.Enabled = enable
        txtSeries.Enabled = enable
    End Sub
    ''' <summary>
    ''' True gives browse mode, with Add, Edit and Delete on. False gives the reverse, so Save and
    ''' Cancel are usable only while entering data.
    ''' </summary>
    Sub EnableButton(ByVal enable As Boolean)
        cmdadd.Enabled = enable
        cmdedit.Enabled = enable
        cmdsave.Enabled = Not enable
        cmddelete.Enabled = enable
        cmdcancel.Enabled = Not enable

    End Sub
    Sub ClearText()
        txtcircle.Clear()
        txtSeries.Clear()
    End Sub
    Private Sub ShowGrid()
        Try
            Dim dt As New DataTable
            ' Reloads every row sorted by circle. Each change calls this method, so the count
            ' label and the grid match the table.
            da = New OleDb.OleDbDataAdapter("select * from Mobilecircle order by circle", con)
            da.Fill(dt)
            lblcount.Text = dt.Rows.Count & " Records"
            dgsim.DataSource = dt
            dgsim.Enabled = dt.Rows.Count > 0 ' Mono's read-only grid throws when an empty grid takes focus
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        context = "Add"
        EnableText(True)
        EnableButton(False)
        ClearText()
        txtcircle.Focus()
    End Sub
    Private Sub cmdedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdedit.Click
        ' Edit needs a circle already in the box, normally copied there by a grid click.
        If txtcircle.Text <> "" Then
            context = "Edit"
            EnableText(True)
            EnableButton(False)
            ' The circle is the key in the update's where clause, so it stays locked and only the
            ' series can change.
            txtcircle.Enabled = False
            txtSeries.Focus()
        End If
    End Sub
    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        Try
            If txtcircle.Text <> "" Then
                If context = "Add" Then
                    flag = False
                    checkAlready()
                    If Not flag Then
                        ' OleDb binds parameters by position, so they are added as circle and then
                        ' series to match the table's column order.
                        com = New OleDb.OleDbCommand("insert into mobilecircle values (?,?)", con)
                        com.Parameters.AddWithValue("@circle", txtcircle.Text)
                        com.Parameters.AddWithValue("@series", txtSeries.Text)
                        com.ExecuteNonQuery()
                        MsgBox("Record Saved", , "Insert Record")
                    End If
                Else
                    ' Series is added before circle because the markers bind in order: set comes
                    ' first, then where.
                    com = New OleDb.OleDbCommand("update mobilecircle set series=? where circle=?", con)
                    com.Parameters.AddWithValue("@series", txtSeries.Text)
                    com.Parameters.AddWithValue("@circle", txtcircle.Text)
                    com.ExecuteNonQuery()
                    MsgBox("Record Updated", , "Update Record")
                End If
            End If
            ' This step runs even when the duplicate check blocked the insert or the circle box
            ' was empty.
            ObjFunction = New frmFunction
            ObjFunction.UpdateCircleSeries(txtcircle.Text)
            ClearText()
            EnableText(False)
            EnableButton(True)
            ShowGrid()
            cmdadd.Focus()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error")
        End Try
    End Sub
    Sub checkAlready()
        com = New OleDb.OleDbCommand("select * from mobilecircle where circle=?", con)
        com.Parameters.AddWithValue("@circle", txtcircle.Text)
        ' Any matching row sets flag. The reader is closed afterwards so the same connection can
        ' run the insert.
        dr = com.ExecuteReader()
        If dr.Read() Then
            flag = True
            MsgBox("Record Already Exist.", , "Exist")
        End If
        dr.Close()
    End Sub
    Private Sub cmddelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddelete.Click
        Try
            com = New OleDb.OleDbCommand("delete from mobilecircle where circle=?", con)
            com.Parameters.AddWithValue("@circle", txtcircle.Text)
            com.ExecuteNonQuery()
            MsgBox("Record Deleted", , "Delete Record")
            ' The key is lowercased before removal, so the dictionary is keyed by the lowercased
            ' circle.
            CircleDictionary.Remove(LCase(txtcircle.Text))
            ClearText()
            ShowGrid()
        Catch ex As Exception
            MsgBox(ex.Message, , "Error in Delete")
        End Try
    End Sub
    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ClearText()
        EnableText(False)
        EnableButton(True)
        ShowGrid()
        Label1.Focus()
    End Sub
    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
    Private Sub dgsim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgsim.Click
        ' Save is disabled only in browse mode, so during Add or Edit a grid click does not
        ' overwrite typed text.
        If cmdsave.Enabled = False Then
            pos = dgsim.CurrentRowIndex
            ' Item takes the row and then the column. Column 0 holds the circle and column 1 the
            ' series.
            txtcircle.Text = dgsim.Item(pos, 0)
            txtSeries.Text = dgsim.Item(pos, 1)
        End If
    End Sub
End Class

' Shows rows of the baltally table in a ListView and lets the user delete checked rows. Each
' handler first sets the shared query field and then calls ReadFolder, which rebuilds the columns
' and reloads the list from that query. Load and Cancel show today's rows, All shows every row,
' and Delete reruns whatever query was last set.
Imports DAO
Imports System.Data.OleDb

Public Class frmBalanceTallyiVew


    Dim query As String
    Dim li As ListViewItem
    Dim i, no As Integer
    Dim col As ColumnHeader
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader

    Private Sub frmBalanceTallyiVew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today's rows are picked by comparing curtime's short-date text with the text of the
        ' current date. Rows are newest autono first, capped at 1000.
        query = "select top 1000 * from baltally where Format (curtime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        ReadFolder()
    End Sub


    Private Sub ReadFolder()

        Try
            Dim count As Object
            count = 0
            lsvinbox.View = View.Details
            lsvinbox.Clear()
            ' The blank first column holds the item's own text and its check box. So field i of
            ' the row lands in column i+1, and Delete reads the first field from SubItems(1).
            CreateColumn("", 50)
            CreateColumn("Auto No", 60)
            CreateColumn("Opening Balance", 110)
            CreateColumn("New Balance", 110)
            CreateColumn("Unused Balance", 110)
            CreateColumn("Used Balance", 110)
            CreateColumn("Difference", 100)
            CreateColumn("Closing Balance", 100)
            CreateColumn("Current Time", 130)

            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader
            While dr.Read
                li = New ListViewItem
                li.Checked = False
                For i = 0 To dr.FieldCount - 1
                    ' VB treats Nothing as an empty string here. Empty text, including a database
                    ' null, is shown as a single space.
                    If dr.Item(i).ToString <> Nothing Then
                        li.SubItems.Add(dr(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                Next
                lsvinbox.Items.Add(li)
                count = count + 1
            End While
            dr.Close()
            ' count only goes up once per row read, so an empty result shows "0 Record(s)".
            lblRecords.Text = count & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try


    End Sub

    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub


    Private Sub deletetool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletetool.Click
        Try
            Dim yn As String = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If yn = vbYes Then

                For Each li In lsvinbox.CheckedItems
                    ' The first field's text is converted to Integer and used as the autono key
                    ' for the delete.
                    no = li.SubItems(1).Text
                    com = New OleDbCommand("delete from baltally where autono=" & no, con)
                    com.ExecuteNonQuery()
                Next
                ' Reloading reruns the current query, so the list keeps its today or all filter.
                ReadFolder()
                ' Unchecking the box fires chkall_CheckedChanged, which also unchecks every item
                ' in the reloaded list.
                chkall.Checked = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try


    End Sub


    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        query = "select top 1000 * from baltally where Format (curtime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        ReadFolder()
    End Sub


    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click

        ' Unlike the today view, this has no 1000-row cap.
        query = "select * from baltally order by autono desc"
        ReadFolder()
    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets every listed item's check box to match the box, so Delete then acts on all rows shown.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If chkall.Checked = True Then
            For Each li In lsvinbox.Items
                li.Checked = True
            Next
        Else
            For Each li In lsvinbox.Items
                li.Checked = False
            Next
        End If
    End Sub
End Class

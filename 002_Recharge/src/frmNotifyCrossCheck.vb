''' <summary>
''' Shows today's recharge records whose status is Failed or Success and that have no matching
''' autono in the notify table, and lets the user tick rows and record a notify entry for each one.
''' Load and the cancel button store the same query in the shared query field and call ReadFolder,
''' which rebuilds the ListView columns and fills one row per record. The notify button asks for
''' confirmation, then operationNotify inserts a notify row for each ticked item and calls
''' ReadFolder again, so those records drop out of the list. The fields com, dr, li, i and no are
''' shared by all methods, and every command runs on con, which must already be open.
''' </summary>
Public Class frmNotifyCrossCheck
    ''' <summary>
    ''' Set by Load and canceltool before ReadFolder runs; operationNotify reloads with whatever
    ''' text it holds at that point.
    ''' </summary>
    Dim query As String
    ''' <summary>
    ''' i is the column ordinal being read in ReadFolder; no holds the TxID of the ticked row being
    ''' notified.
    ''' </summary>
    Dim i, no As Integer
    Dim col As ColumnHeader
    ''' <summary>
    ''' Shared loop variable for ReadFolder, chkall_CheckedChanged and operationNotify.
    ''' </summary>
    Dim li As ListViewItem

    Dim com As OleDb.OleDbCommand
    Dim dr As OleDb.OleDbDataReader

    Private Sub frmNotifyCrossCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The subquery hides records already in notify, so a notified record leaves the list on
        ' the next reload. The date test compares formatted text: it matches only when
        ' Format(curtime, 'Short Date') gives the same string as Now.Date converted to text.
        ' Newest autono comes first.
        query = "select * from rechargetable where (status='Failed' or status='Success') and autono not in (select autono from notify) and Format (curtime, 'Short Date') ='" & Now.Date & "' order by autono desc"

        ReadFolder()
    End Sub

    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub ReadFolder()
        Try
            lsvinbox.View = View.Details
            ' Clear removes columns as well as items, so the headers are rebuilt on every call;
            ' without it each reload would append another 24 columns.
            lsvinbox.Clear()
            ' The unnamed first column holds the item's own empty text. The first added subitem is
            ' therefore index 1 (TxID), which is what operationNotify reads.
            CreateColumn("", 50)
            CreateColumn("TxID", 50)
            CreateColumn("Mobile", 100)
            CreateColumn("Service", 70)
            CreateColumn("Type", 40)
            CreateColumn("Amount", 70)
            CreateColumn("Channel", 70)
            CreateColumn("Status", 70)
            CreateColumn("ChannelBalance", 70)
            CreateColumn("SimBalance", 70)
            CreateColumn("RequestDuration", 70)
            CreateColumn("ResponseDuration", 70)
            CreateColumn("ProcessTime", 125)
            CreateColumn("CurTime", 125)
            CreateColumn("SimTransID", 100)
            CreateColumn("TransID", 70)
            CreateColumn("ClientTransID", 70)
            CreateColumn("SMSText", 70)
            CreateColumn("SMSFrom", 70)
            CreateColumn("Username", 70)
            CreateColumn("SimOrSMS", 70)
            CreateColumn("SendSMS", 70)
            CreateColumn("SMSTo", 70)
            CreateColumn("Reprocess_Count", 70)


            com = New OleDb.OleDbCommand(query, con)

            ' Each record needs at least 23 fields, because ordinals up to 22 are read.
            dr = com.ExecuteReader
            While dr.Read = True
                li = New ListViewItem
                li.Checked = False

                i = 0
                ' Comparing a String with Nothing treats Nothing as "", so a DBNull or empty field
                ' counts as missing and the cell shows a single space.
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                ' Fields are read out of table order, for example ordinal 21 under Mobile. The
                ' read order decides which header each value sits under. Here Amount is
                ' SubItems(5) from ordinal 6, and Status is SubItems(7) from ordinal 8. Changing
                ' the order shifts the indexes used in operationNotify.
                i = 21
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 4
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 5
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 6
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 7
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 8
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 9
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 10
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 11
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 12
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If


                i = 13
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 19
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 14
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 15
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 16
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 17
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 18
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 20
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 1
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 2
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 3
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If


                i = 22
                If dr.Item(i).ToString <> Nothing Then
                    li.SubItems.Add(dr.Item(i))
                Else
                    li.SubItems.Add(" ")
                End If

                'add item to listview
                lsvinbox.Items.Add(li)
            End While
            ' Closes the reader once every row is loaded.
            dr.Close()
        Catch ex As Exception
            ' Any rows added before the error stay in the list.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Ticking or unticking the header box overwrites any individual ticks on every listed row.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If chkall.Checked Then
            For Each li In lsvinbox.Items
                li.Checked = True
            Next
        Else
            For Each li In lsvinbox.Items
                li.Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads TxID, amount and status from fixed subitem indexes of each ticked row, inserts one
    ''' notify record per qualifying row, then reloads the list.
    ''' </summary>
    Private Sub operationNotify()
        Dim chArray As ListView.CheckedListViewItemCollection
        'to store status msg
        Dim status As String
        Dim amt As Integer
        Try
            chArray = lsvinbox.CheckedItems

            For Each li In chArray
                'cur-row data read
                no = li.SubItems(1).Text
                ' CInt throws on non-numeric text. Notify rows already inserted for earlier ticked
                ' items stay in place, and the reload below is skipped.
                amt = CInt(li.SubItems(5).Text)
                status = li.SubItems(7).Text
                ' Case-insensitive, so "FAILED" and "failed" both qualify.
                If LCase(status) = "failed" Or LCase(status) = "success" Then
                    ' The insert is positional: the TxID goes into the first column, then false,
                    ' an empty string and false. It depends on notify's column order matching.
                    com = New OleDb.OleDbCommand("insert into notify values (" & no & ", false, '',false )", con)
                    com.ExecuteNonQuery()
                End If
            Next
            ' Reloading with the unchanged query drops the records just inserted into notify.
            Call ReadFolder()
            ' This raises CheckedChanged only if the box was ticked; the handler then unticks
            ' every row of the fresh list.
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Same query as on load. Reloading discards all current ticks.
        query = "select * from rechargetable where (status='Failed' or status='Success') and autono not in (select autono from notify) and Format (curtime, 'Short Date') ='" & Now.Date & "' order by autono desc"

        ReadFolder()
    End Sub

    Private Sub counttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles counttool.Click
        Try
            Dim answer As String
            ' The result is converted to text and compared with vbYes. DialogResult.Yes has the
            ' same value as vbYes, so only Yes runs the notify step.
            answer = MessageBox.Show("Do you really want to Notify", "Notify", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer = vbYes Then
                operationNotify()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
End Class

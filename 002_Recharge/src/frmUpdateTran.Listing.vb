' Shows the current day's recharge records for one channel in a list view, and lets the user sort
' them by column, delete the checked rows and export them to a file. On load, the form builds the
' query and expquery strings from today's date and recharge_info_channel_no, and ReadFolder runs
' query to rebuild the list. Delete and sort both work on the rows ReadFolder produced, and
' WriteText runs expquery on its own. The command, reader, list item, column and counter are
' class-level fields shared by every method, so each method closes the reader after its loop
' before another method runs a command on con.
Imports System.Data.OleDb

Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form


    Private Sub FillService()
        cmbservice.Items.Clear()
        ' Each distinct service appears once, in alphabetical order, after the "---All---" entry
        ' that is added first.
        com = New OleDbCommand("select distinct(service) from rechargetable order by service", con)
        dr = com.ExecuteReader

        cmbservice.Items.Add("---All---")

        While dr.Read
            cmbservice.Items.Add(dr("service"))
        End While
        ' Closing the reader here frees con for FillUser, which runs straight after it during
        ' load.
        dr.Close()
    End Sub

    Private Sub FillUser()
        cmbUser.Items.Clear()
        com = New OleDbCommand("select Uname from UserInfo order by Uname", con)
        dr = com.ExecuteReader

        ' "---All---" is always index 0, ahead of the user names read below.
        cmbUser.Items.Add("---All---")

        While dr.Read
            cmbUser.Items.Add(dr("Uname"))
        End While
        dr.Close()
    End Sub

    Private Sub FillStatus()
        Try
            cmbStatus.Items.Clear()

            ' A fixed list, not read from the table, so the order shown here is the order in the
            ' box.
            cmbStatus.Items.Add("Pending")
            cmbStatus.Items.Add("Success")
            cmbStatus.Items.Add("Timeout")
            cmbStatus.Items.Add("Discarded")
            cmbStatus.Items.Add("Failed")

        Catch ex As Exception

        End Try
    End Sub


    Private Sub frmRecharge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The row's curtime is formatted as a short date and compared with the text of Now.Date
        ' joined into the SQL. Rows match only when both sides give the same date text. Newest
        ' autono comes first.
        query = "select * from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Channel = '" & recharge_info_channel_no & "' order by autono desc"
        ' The export query names 19 columns, but WriteText writes only the first 15
        ' (RechargeMobileNo through CurTime), by position.
        expquery = "select RechargeMobileNo,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance," & _
                    "RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,UserName,SimOrSMS,SendSMS,SMSTo" & _
                    " from rechargetable where  Format (curtime, 'Short Date') ='" & Now.Date & "' and Channel = '" & recharge_info_channel_no & "' order by autono desc"
        ' query must already be set, because ReadFolder runs it.
        ReadFolder()
        Panel1.Hide()

        FillService()
        FillUser()
        FillStatus()

        ObjFunction = New frmFunction
        ' The timer starts only after the list and all three combo boxes are filled.
        TimerRechargeInfo.Start()
    End Sub

    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        ' col is the same field SortRecord uses as the current sort column. After ReadFolder, it
        ' is left pointing at the last header created here.
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub ReadFolder()
        ' Counts the rows read, for the record label. With no rows the label reads "0 Record(s)".
        Dim no As Object = 0

        Try
            ' first tells SortRecord not to clear the arrow on col for the next click, because col
            ' is then only the last header made above, not a sorted column.
            first = True
            lsvinbox.View = View.Details

            lsvinbox.Clear()
            ' The blank first column holds the item's own text, which is never set. Data columns
            ' start at sub-item 1.
            CreateColumn("", 50)
            CreateColumn("Auto No", 70)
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
            CreateColumn("SimTransID", 100)
            CreateColumn("TransID", 70)
            CreateColumn("ClientTransID", 70)
            CreateColumn("SMSText", 70)
            CreateColumn("SMSFrom", 70)
            CreateColumn("CurTime", 125)
            CreateColumn("Username", 70)
            CreateColumn("SimOrSMS", 70)
            CreateColumn("SendSMS", 70)
            CreateColumn("SMSTo", 70)
            CreateColumn("Reprocess_Count", 70)

            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader()

            While dr.Read
                li = New ListViewItem
                li.Checked = False
                no += 1

                ' Fields are read by ordinal from select *, in a fixed order that doesn't follow
                ' the ordinals. Sub-item 1 (Auto No) gets field 0 and sub-item 2 (Mobile) gets
                ' field 21, so a change in the table's column order moves values under the wrong
                ' headers.
                i = 0
                ' DBNull.ToString gives "", and VB compares a string with Nothing as an empty
                ' string, so both null and empty fields become a single space.
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 21
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 4
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 5
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 6
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 7
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 8
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 9
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 10
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 11
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 12
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 13
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 14
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 15
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 16
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 17
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 18
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 19
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 20
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                ' Fields 1, 2 and 3 land under SimOrSMS, SendSMS and SMSTo, and field 22 goes
                ' last, under Reprocess_Count, for 23 sub-items in all.
                i = 1
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 2
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 3
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 22
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                lsvinbox.Items.Add(li)
            End While
            dr.Close()

            ' Runs once every row is in the list.
            Highlight()
            lblRecords.Text = no & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try


    End Sub

    Private Sub SortRecord(ByVal c As Integer)
        Dim x As ColumnHeader

        Dim order As SortOrder
        x = lsvinbox.Columns(c)


        ' The header currently marked with an arrow is the previous sort column.
        If col Is Nothing Then
            order = SortOrder.Ascending
        Else
            ' Clicking the same column toggles the order. For example, Amount clicked twice is
            ' ascending with arrow-up.gif, then sees arrow-up.gif and turns descending. A
            ' different column always starts ascending.
            If x.Equals(col) Then
                order = If(col.ImageKey = "arrow-up.gif", SortOrder.Descending, _
                           SortOrder.Ascending)
            Else
                order = SortOrder.Ascending
            End If

            ' Clears the old column's arrow, except on the first click after ReadFolder, when col
            ' is only the last created header.
            If Not first Then col.ImageKey = ""

            first = False
        End If
        col = x

        col.ImageKey = If(order = SortOrder.Ascending, _
                        "arrow-up.gif", _
                        "arrow-down.gif")


        ' The comparer gets the clicked column index, where 0 is the blank column, and the chosen
        ' order.
        lsvinbox.ListViewItemSorter = New ListViewComparer(c, order)
        lsvinbox.Sort()
    End Sub


    Private Sub lsvinbox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvinbox.ColumnClick
        SortRecord(e.Column)
    End Sub

    Private Sub deletetool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletetool.Click
        DeleteRecords()
    End Sub

    Private Sub DeleteRecords()
        Try

            ' The DialogResult is held as text and compared with vbYes, which has the same numeric
            ' value as DialogResult.Yes.
            Dim choice As String = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If choice = vbYes Then
                For Each li In lsvinbox.CheckedItems
                    ' Sub-item 1 is Auto No (field 0) and sub-item 6 is the Channel column (field
                    ' 7), as laid out by ReadFolder.
                    no = CInt(li.SubItems(1).Text)
                    chnl = li.SubItems(6).Text
                    com = New OleDbCommand("delete from rechargetable where channel=? and autono=?", con)
                    ' OleDb binds ? placeholders by position, not by name, so the channel must be
                    ' added before autono to match the SQL.
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                Next
                ' Reloading after the loop removes the deleted rows from the list and updates the
                ' record count.
                ReadFolder()
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try

    End Sub

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            ' Clearing the name means a cancelled dialog leaves str empty, and nothing is
            ' exported.
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str

            If Not str = "" Then
                Try
                    ' The extension is the text after the last dot, lowercased, so "a.b.CSV" gives
                    ' "csv". A name with no dot uses the whole name and falls to Invalid File
                    ' Type.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" _
                      Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ' ext is set only on the Excel path.
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                        WriteExcel()
                        MsgBox("Export Completed")
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        WriteText()
                        MsgBox("Export Completed")
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        ' CSV and text exports use the same comma-separated layout.
                        WriteText()
                        MsgBox("Export Completed")
                    Else
                        MsgBox("Invalid File Type", , "Invalid Type")
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString & vbNewLine & ex.Message)
                End Try
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try
    End Sub


    Private Sub WriteText()

        Try
            ' StreamWriter with only a path overwrites any existing file.
            Dim objWriter As New System.IO.StreamWriter(filename)

            ' The 15 header names line up by position with the 15 fields written from expquery.
            objWriter.WriteLine("MobileNo,Service,Recharge,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime")

            com = New OleDbCommand(expquery, con)
            dr = com.ExecuteReader()

            ' Bounds 0 to 14 give 15 slots, one per exported field. The array is reused for every
            ' row.
            Dim line(14) As String

            While dr.Read
                For i = 0 To 14
                    ' A null field becomes an empty string, while ReadFolder shows a space for the
                    ' same case.
                    If dr(i).ToString <> Nothing Then
                        line(i) = dr(i)
                    Else
                        line(i) = ""
                    End If
                    ' A field holding a comma, quote or line break is quoted, so every row keeps
                    ' exactly 15 fields.
                    line(i) = CsvField(line(i))
                Next
                ' Fields are joined with commas in the order of line(0) to line(14).
                str = line(0)
                For i = 1 To 14
                    str = str & "," & line(i)
                Next
                objWriter.WriteLine(str)
            End While
            dr.Close()

            objWriter.Close()

        Catch ex As Exception
            ' Thrown on to exporttool_Click, which shows the error in place of Export Completed.
            Throw
        End Try
    End Sub

End Class

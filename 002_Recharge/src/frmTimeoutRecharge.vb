Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Public Class frmTimeoutRecharge
    ''' <summary>
    ''' These fields are shared state. Load, alltool_Click and canceltool_Click set query and
    ''' expquery. ReadFolder reads query to fill the list, and WriteText and WriteExcel read
    ''' expquery to export. Service holds the service names already joined as A','B, so that the
    ''' text inside In ('...') becomes a quoted list.
    ''' </summary>
    Dim str, filename, query, expquery, Service As String
    ''' <summary>
    ''' WriteText resizes a to the reader's field count before filling it, so the declared size of 6
    ''' does not limit the export.
    ''' </summary>
    Dim a(5), MultiServices() As String
    Dim chnl As String
    Dim i, j, k, no As Integer
    ''' <summary>
    ''' Two methods use col. CreateColumn treats it as scratch, and SortRecord treats it as the
    ''' currently sorted header. After ReadFolder, col therefore points at the last header created
    ''' (SMSTo).
    ''' </summary>
    Dim col As ColumnHeader
    Dim li As ListViewItem
    ''' <summary>
    ''' ReadFolder sets first to True. This stops the first sort after a reload from clearing the
    ''' ImageKey of col, which at that point is only the last header created, not a column that was
    ''' sorted.
    ''' </summary>
    Dim first As Boolean
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader

    Private Sub frmTimeoutRecharge_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Single quotes are removed from the shared text itself before the names are placed inside
        ' quoted SQL.
        recharge_info_service = recharge_info_service.Replace("'", "")
        If (recharge_info_service.Contains(",")) Then
            MultiServices = recharge_info_service.Split(",")
            For Each s In MultiServices
                ' The name ends at the entry's last "(", where the main window adds its number; an
                ' entry without "(" (part of a name that holds a comma) is taken whole.
                Service = Service & Trim(If(s.Contains("("), s.Substring(0, s.LastIndexOf("(")), s)) & ","
            Next
            ' Drops the trailing comma added by the loop. For example, "A(3),B(5)" builds "A,B,",
            ' which becomes "A,B" and then "A','B", so the query reads In ('A','B').
            Service = Service.Substring(0, Service.LastIndexOf(","))
            Service = Trim(Service.Replace(",", "','"))
        Else
            If recharge_info_service.Contains("(") Then
                ' Service starts as Nothing, so this concatenation yields just the trimmed name.
                ' For example, "A(3)" becomes "A". Service is never reset, so the value depends on
                ' Load running once per form instance.
                Service = Service + Trim(recharge_info_service.Substring(0, recharge_info_service.LastIndexOf("(")))
            Else
                Service = recharge_info_service
            End If
        End If

        ' Shows today's timeouts for the chosen services, capped at 1000 with the newest autono
        ' first. Now.Date has no time part, so VB turns it into date-only text. It matches only
        ' when that text equals the database's Format(curtime, 'Short Date') output.
        query = "select top 1000 * from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status = 'Timeout' order by autono desc"
        ' The export query names 19 columns explicitly, in an order unrelated to the list's column
        ' order.
        expquery = "select RechargeMobileNo,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,UserName,SimOrSMS,SendSMS,SMSTo from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status = 'Timeout' order by autono desc"
        ReadFolder()


    End Sub

    ''' <summary>
    ''' Appends a left-aligned header to lsvinbox and leaves it in the shared col field, which
    ''' SortRecord later compares against.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)

    End Sub

    ''' <summary>
    ''' Rebuilds all 23 headers and fills one row per record of query. Other methods read cells by
    ''' position: SubItems(1) autono, 2 mobile, 3 service, 5 amount, 6 channel, 7 status and 19
    ''' account. Changing the order here changes what deletes, updates and refunds use.
    ''' </summary>
    Private Sub ReadFolder()
        Try
            
            first = True
            lsvinbox.View = View.Details
            ' Clear removes columns as well as items, so the headers are recreated on every call
            ' and all check marks are lost.
            lsvinbox.Clear()
            CreateColumn("", 50)
            ' A width of 0 hides Auto No, but its text is still SubItems(1), which delete and the
            ' status changes use as the row key.
            CreateColumn("Auto No", 0)
            CreateColumn("Mobile", 100)
            CreateColumn("Service", 70)
            CreateColumn("Type", 40)
            CreateColumn("Amount", 70)
            CreateColumn("Channel", 70)
            CreateColumn("Status", 70)
            CreateColumn("ChannelBalanec", 70)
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
            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader()
            Do While dr.Read()
                ' The item's own text stays empty, so the first header shows nothing, and each
                ' SubItems.Add fills the next position from index 1.
                li = New ListViewItem()
                li.Checked = False
                i = 0
                ' VB treats Nothing as "" in a string comparison. A DBNull, whose ToString is "",
                ' and an empty value therefore both get the " " placeholder. This needs the record
                ' to have at least 22 fields, since index 21 is read. A narrower table throws, and
                ' the error reaches the catch below.
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If


                ' Field 21 of select * goes to the second position, under the Mobile header. The
                ' mapping relies on the physical column order of rechargetable.
                i = 21
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                ' Fields 4 to 20 follow in order at positions 3 to 19. Field 20 therefore lands at
                ' position 19, under Username, which operationFailed reads as the account.
                i = 4
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 5
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 6
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 7
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 8
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 9
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 10
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 11
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 12
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 13
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 14
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 15
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 16
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If


                i = 17
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 18
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 19
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 20
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                ' Fields 1 to 3 are placed last, at positions 20 to 22.
                i = 1
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 2
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 3
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                lsvinbox.Items.Add(li)
            Loop
            dr.Close()

        Catch ex As Exception

            ' Rows added before an error stay in the list.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the same header again flips the direction, and clicking a new header starts
    ''' ascending. The ImageKey of col doubles as the record of the current direction. For example,
    ''' the first click on column 5 after a load gives Ascending. A second click sees "arrow-up" and
    ''' gives Descending. A click on column 7 then gives Ascending and clears column 5's arrow.
    ''' </summary>
    Private Sub SortRecord(ByVal c As Integer)

        Dim new_col As ColumnHeader = lsvinbox.Columns(c)
        Dim sort_order As SortOrder

        If col Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_col.Equals(col) Then

                If col.ImageKey = "arrow-up.gif" Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else

                sort_order = SortOrder.Ascending
            End If
            ' Skipped right after a reload, when col is only the last created header rather than a
            ' sorted column.
            If Not first Then
                col.ImageKey = ""
            End If
            first = False
        End If
        col = new_col
        If sort_order = SortOrder.Ascending Then
            col.ImageKey = "arrow-up.gif"


        Else

            col.ImageKey = "arrow-down.gif"


        End If

        ' The comparer receives the clicked column index and the direction. The list is sorted in
        ' place, and the database is not touched.
        lsvinbox.ListViewItemSorter = New ListViewComparer(c, sort_order)
        lsvinbox.Sort()

    End Sub

    ''' <summary>
    ''' Only checked items are deleted. A row is removed only when both its autono (position 1) and
    ''' its channel (position 6) match.
    ''' </summary>
    Private Sub DeleteRecords()
        Dim Result As String
        Try
            Result = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Result = vbYes Then
                Dim chk As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
                For Each li In chk
                    ' no is an Integer, so the cell text is converted. Non-numeric text throws,
                    ' and the catch then ends the loop with earlier rows already deleted.
                    no = li.SubItems(1).Text
                    chnl = li.SubItems(6).Text

                    ' OleDb binds ? by position, so the parameter name "channel" is only a label.
                    ' autono is put into the SQL text as a number.
                    com = New OleDbCommand("delete from rechargetable where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("channel", chnl)
                    com.ExecuteNonQuery()
                Next

                ' The list is reloaded because deletes change only the database. Unchecking chkall
                ' then fires its handler, which unchecks every item.
                ReadFolder()
                chkall.Checked = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    Private Sub deletetool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deletetool.Click
        DeleteRecords()
    End Sub

    Private Sub lsvinbox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvinbox.ColumnClick
        SortRecord(e.Column())
    End Sub

    Private Sub exporttool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""
            ' The dialog result is not checked. A cancel leaves FileName empty, and the test below
            ' catches that.
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str
            If str <> "" Then
                Try
                    ' The extension is the text after the last "." and is compared in lower case.
                    ' A name with no dot makes LastIndexOf return -1, so the whole name is
                    ' compared and falls to "Invalid File Type".
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        ' .txt and .csv both go to the same comma-separated writer.
                        WriteText()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        WriteText()
                    Else
                        MsgBox("Invalid File Type", , "Invalid Type")
                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString & vbCrLf & ex.Message)
                End Try

            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Exports by running expquery again, not by copying the list, so sorting and check marks do
    ''' not affect the file. An exception here is reported by the inner handler in exporttool_Click.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As New System.IO.StreamWriter(filename)
        com = New OleDbCommand(expquery, con)
        dr = com.ExecuteReader()
        ' The field count is 19 for the query set in Load and 18 for the alltool and canceltool
        ' queries, which leave out UserName.
        ReDim a(dr.FieldCount - 1)
        For i = 0 To dr.FieldCount - 1
            a(i) = dr.GetName(i)
        Next
        ' The header line joins the raw column names. Only data values go through CsvField.
        sw.WriteLine(String.Join(",", a, 0, dr.FieldCount))
        While dr.Read()
            For i = 0 To dr.FieldCount - 1
                ' Null and empty values are written as empty fields, following the same Nothing
                ' comparison as ReadFolder.
                If dr(i).ToString() <> Nothing Then
                    a(i) = dr(i)
                Else
                    a(i) = ""
                End If
            Next

            str = CsvField(a(0))
            For i = 1 To dr.FieldCount - 1
                str = str & "," & CsvField(a(i))
            Next
            sw.WriteLine(str)
        End While
        dr.Close()
        sw.Close()

    End Sub
    ''' <summary>
    ''' Copies a template workbook over the chosen file and then writes the data starting at row 2,
    ''' so row 1 keeps the template's content.
    ''' </summary>
    Private Sub WriteExcel()
        Dim app As New Excel.Application
        Try
            Dim path As String
            Dim i As Integer
            ' Removing \bin\debug makes a run from that folder find the project's Data folder.
            ' Replace here is case-sensitive.
            path = Replace(Application.StartupPath, "\bin\debug", "")
            path = path & "\Data\DummyRecharge.xlsx"
            Dim fi As New FileInfo(path)
            ' Passing True overwrites an existing file at the chosen path.
            fi.CopyTo(filename, True)
            Dim wb As Excel.Workbook = app.Workbooks.Open(filename)
            Dim ws As Excel.Worksheet = wb.ActiveSheet
            com = New OleDbCommand(expquery, con)
            dr = com.ExecuteReader()
            k = 2
            Do While dr.Read()
                ' 65 is the character code of "A". Chr(j) & k therefore gives A2, B2 and so on.
                j = 65
                i = 0
                ' Only fields 0 to 14 are written, to columns A through O (at i = 14, j = 79,
                ' which is "O"). Fields after 14 in expquery do not reach the sheet.
                Do While i <= 14
                    ws.Range(Chr(j) & k).Value = dr(i)
                    j = j + 1
                    i = i + 1
                Loop
                k = k + 1
            Loop
            dr.Close()
            ' The workbook was opened from filename, so Save writes the export to that path.
            wb.Save()
            wb.Close()
            app.Quit()

            ws = Nothing
            wb = Nothing
            app = Nothing
        Catch ex As Exception
            ' A failure part way still closes the reader and ends the Excel started above.
            If dr IsNot Nothing Then dr.Close()
            app.Quit()
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click
        ' Drops the date filter and the 1000-row cap to show every timeout for the services. The
        ' export list here has no UserName.
        query = "select * from rechargetable where  Service In ('" & Service & "') and Status = 'Timeout' order by autono desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where Service In ('" & Service & "') and Status = 'Timeout' order by autono desc"
        ReadFolder()


    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores today's view with the 1000-row cap. Its export list also has no UserName,
        ' unlike the one set in Load.
        query = "select top 1000 * from rechargetable where  Status = 'Timeout' and Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status='Timeout' order by autono  desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status = 'Timeout' order by autono desc"
        ReadFolder()


    End Sub

    ''' <summary>
    ''' Also runs when other methods set chkall.Checked to False after a refresh, which unchecks all
    ''' items.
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

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    Private Sub btnSuc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuc.Click
        Try
            Dim result As String
            result = MessageBox.Show("Do you really want to change status to Success(es)?", "Success", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = vbYes Then
                operationSuccess()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only checked rows whose Status text (position 7) is "timeout", in any case, are changed. The
    ''' status comes from the last refresh, not from the database. The Amount cell must convert to
    ''' Integer; the " " placeholder or any other non-numeric text throws, and the catch stops the
    ''' loop with earlier rows already changed.
    ''' </summary>
    Private Sub operationSuccess()
        Try
            Dim chk As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            Dim st As String
            Dim amt As Integer
            For Each li In chk
                no = li.SubItems(1).Text
                chnl = li.SubItems(6).Text
                amt = li.SubItems(5).Text
                st = li.SubItems(7).Text

                If LCase(st) = "timeout" Then
                    ' The update matches the row on both the bound channel and autono.
                    com = New OleDbCommand("update  rechargetable  set status='" & "Success" & "' where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("channel", chnl)
                    com.ExecuteNonQuery()

                    ' Adds one notify row keyed by autono, with its other three values fixed.
                    ' Nothing is inserted for rows skipped by the status check.
                    com = New OleDbCommand("insert into notify values (" & no & ", false, ''," & "false" & ")", con)
                    com.ExecuteNonQuery()
                End If
            Next
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnFail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFail.Click
        Try
            Dim result As String
            result = MessageBox.Show("Do you really want to change status to Failed(s)?", "Failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = vbYes Then
                operationFailed()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' For each checked timeout row, four steps run in order. It calls
    ''' ObjFunction.CreditDebitWithBalance, adds the amount back to the channel's balance, marks the
    ''' row Failed and inserts a notify row. A failure at a later step leaves the earlier steps in
    ''' place, because the catch only shows the message.
    ''' </summary>
    Private Sub operationFailed()
        Try
            Dim chk As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            Dim st, mob, ser As String
            Dim amt As Integer
            Dim acctno As String
            For Each li In chk
                no = li.SubItems(1).Text
                chnl = li.SubItems(6).Text
                amt = li.SubItems(5).Text
                ' Position 19 holds field 20 of the record, the cell shown under Username.
                acctno = li.SubItems(19).Text
                st = li.SubItems(7).Text
                mob = li.SubItems(2).Text
                ser = li.SubItems(3).Text

                If LCase(st) = "timeout" Then
                    ' The third-to-last argument is built as mobile*service*amount. For example,
                    ' mobile M, service S and amount 50 give "M*S*50". The autono is passed last.
                    ObjFunction.CreditDebitWithBalance("Dr", acctno, "Refund", "", amt, mob & "*" & ser & "*" & amt, no)
                    ' The amount is placed into the SQL as an integer literal, and ChannelId is
                    ' bound from the row's channel.
                    com = New OleDbCommand("update ChannelBalance set Balance = Balance + " & amt & " where ChannelId = ?", con)
                    com.Parameters.AddWithValue("ChannelId", chnl)
                    com.ExecuteNonQuery()

                    com = New OleDbCommand("update  rechargetable  set status='" & "Failed" & "' where channel=? and autono=" & no, con)
                    com.Parameters.AddWithValue("channel", chnl)
                    com.ExecuteNonQuery()

                    com = New OleDbCommand("insert into notify values (" & no & ", false, ''," & "false )", con)
                    com.ExecuteNonQuery()
                End If
            Next
            ' Reloads the list so rows marked Failed drop out of the Timeout view, and clears the
            ' check marks.
            ReadFolder()
            chkall.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

' Shows messages from the Received table for the current channel in a checkable list view, and
' lets the user filter, sort, delete, mark as unread, export, count per sender, and add one
' message to the message parser dictionary. The fields query, expquery and queryParams are set by
' the load, cancel, search and "all" handlers. ReadFolder binds queryParams to query, and both
' export writers bind the same list to expquery, so the two strings must always have the same
' placeholders in the same order. The dictionary path runs from Load2Dic_Click to btnSub_Click to
' Load2Dict to Load2DictDb.
Imports System.Data.OleDb

Public Class frmInbox

    ''' <summary>
    ''' Form-level scratch values shared between handlers. a(5) has slots 0 through 5, and WriteText
    ''' fills one slot per field of an expquery row.
    ''' </summary>
    Dim str, filename, query, expquery, ext, a(5), mobile As String
    Dim f As System.IO.FileInfo
    Dim i, j, k, no As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    ''' <summary>
    ''' first is True from each ReadFolder until the first sort, so SortRecord does not blank a
    ''' header it never marked. flag records whether cmdsearch has already written a condition after
    ''' "where".
    ''' </summary>
    Dim first, flag As Boolean
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader
    ''' <summary>
    ''' Positional values for the ? markers in query and expquery, in marker order. Any handler that
    ''' changes either string must rebuild this list.
    ''' </summary>
    Dim queryParams As New List(Of Object)

    ''' <summary>
    ''' OleDb binds parameters by position, not by name, so every parameter can be named "?" and
    ''' only the order in which values are added matters. A Nothing value is sent as an empty
    ''' string.
    ''' </summary>
    Private Sub AddParams(ByVal cmd As OleDbCommand, ByVal ParamArray values() As Object)
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", If(v Is Nothing, CObj(""), v))
        Next
    End Sub

    Private Sub frmInbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default view shows today's rows for this channel. The stored time is formatted as
        ' short-date text and compared with the text of today's date. The list is capped at 1000
        ' rows, but the export query has no cap, so an export can hold more rows than the list
        ' shows.
        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') = ? and channel = ? order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where  Format (createddttime, 'Short Date') = ? and channel = ? order by autono desc"
        queryParams.Clear()
        ' Date first, then channel, to match the order of the two markers.
        queryParams.Add(CStr(Now.Date))
        queryParams.Add(inbox_channel_no)
        ReadFolder()
        Panel1.Hide()
        Panel2.Hide()
        PnlMsgParser.Hide()
    End Sub
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub ReadFolder()
        Try
            ' Each reload rebuilds the headers, so col then points to a fresh header with no
            ' arrow. Resetting first stops SortRecord from clearing that header on the next click.
            first = True
            Dim count = 0
            lsvinbox.View = View.Details
            ' Clear removes the columns as well as the items, which is why all seven headers are
            ' added again below.
            lsvinbox.Clear()
            ' The blank first column holds each item's own (empty) text and its checkbox. "Auto
            ' No" has width 0, so it is hidden but still holds the key that delete and mark-unread
            ' read from SubItems(1).
            CreateColumn("", 50)
            CreateColumn("Auto No", 0)
            CreateColumn("Mobile No", 130)
            CreateColumn("Message", 250)
            CreateColumn("Created Date Time", 170)
            CreateColumn("Channel", 100)
            CreateColumn("Read", 70)

            com = New OleDbCommand(query, con)
            AddParams(com, queryParams.ToArray())
            dr = com.ExecuteReader

            While dr.Read()
                li = New ListViewItem
                li.Checked = False
                ' With "select *", field i goes into SubItem i+1, because SubItem 0 is the item
                ' text. The headers assume the table's fields come in the order auto number,
                ' mobile, message, created time, channel, read.
                For i = 0 To dr.FieldCount - 1
                    ' VB treats Nothing as an empty string in this comparison, so DBNull and empty
                    ' fields both become a single space.
                    If dr(i).ToString() <> Nothing Then
                        li.SubItems.Add(dr(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                Next
                lsvinbox.Items.Add(li)
                count += 1
            End While
            dr.Close()
            ' The count matches the number of items added, so it is at most 1000 for the dated and
            ' search queries.
            lblRecords.Text = count & " Record(s)"

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub
#Region "Sort Record"
    ''' <summary>
    ''' The header's ImageKey does two jobs: it shows the arrow, and it stores the current direction
    ''' for the next click. The column index c counts the hidden checkbox column as 0, the same
    ''' indexing that SubItems uses, and it is passed with the order to ListViewComparer.
    ''' </summary>
    Private Sub SortRecord(ByVal c As Integer)
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader = lsvinbox.Columns(c)

        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        ' col is shared with CreateColumn and CreateCountColumn, so it holds whichever header was
        ' last built or sorted. Once the form has loaded it is never Nothing here.
        If col Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If new_sorting_column.Equals(col) Then
                ' Same column. Switch the sort order.
                If col.ImageKey = "arrow-up.gif" Then
                    ' For example, the first click on "Mobile No" sorts ascending and sets
                    ' arrow-up. A second click on the same header finds arrow-up and sorts
                    ' descending.
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            If first = False Then
                ' col still refers to the previously sorted header here, so this removes its arrow
                ' before col is moved to the clicked header.
                col.ImageKey = ""
            End If
            first = False
        End If

        ' Display the new sort order.
        col = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            ' This key is read back on the next click on this column to choose the opposite
            ' direction.
            col.ImageKey = "arrow-up.gif"
        Else
            col.ImageKey = "arrow-down.gif"
        End If

        ' Create a comparer.
        lsvinbox.ListViewItemSorter = New ListViewComparer(c, sort_order)

        ' Sort.
        lsvinbox.Sort()
    End Sub

    Private Sub lsvinbox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvinbox.ColumnClick
        ' e.Column uses the same index as the headers and SubItems, including the checkbox column
        ' at 0.
        SortRecord(e.Column)
    End Sub
#End Region

    Private Sub lsvinbox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvinbox.ItemChecked
        If lsvinbox.CheckedItems.Count = 1 Then
            ' SubItems(3) is the message column. The preview shows text only while exactly one
            ' item is checked; checking a second item clears it.
            txtmessage.Text = lsvinbox.CheckedItems(0).SubItems(3).Text
        Else
            txtmessage.Text = ""
        End If
    End Sub
   
    Private Sub deletetool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletetool.Click
        DeleteRecords()
    End Sub
    Private Sub DeleteRecords()
        Try
            Dim s As String
            ' MessageBox returns DialogResult.Yes, whose value is 6, the same as vbYes. The result
            ' is converted to a string here and compared back as a number, so the test still
            ' holds.
            s = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If s = vbYes Then
                Dim lic As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
                ' Every checked item is deleted by both its mobile number and its auto number, so
                ' a row is removed only when both still match.
                For Each li In lic
                    ' no is an Integer, so the hidden Auto No text must be numeric for this
                    ' assignment to succeed.
                    no = li.SubItems(1).Text
                    mobile = li.SubItems(2).Text
                    com = New OleDbCommand("delete from Received where mobileno=? and autono=" & no, con)
                    AddParams(com, mobile)
                    com.ExecuteNonQuery()
                Next
                ' Reloading drops the deleted items and all checkmarks. Unchecking chkall then
                ' fires its handler over the new items.
                ReadFolder()
                chkall.Checked = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub
    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            ' FileName is cleared before the dialog opens, so cancelling leaves an empty name, and
            ' the check against "" skips the export.
            SaveFileDialog1.FileName = ""

            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str
            If str <> "" Then
                Try
                    ' The extension is the text after the last dot, in lower case. For example,
                    ' "inbox.XLSX" gives "xlsx". A name with no dot gives LastIndexOf -1, so the
                    ' whole name is compared and ends in "Invalid File Type".
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                        WriteExcel()
                        MsgBox("Export Completed")
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        WriteText()
                        MsgBox("Export Completed")
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        ' csv and txt exports go through the same writer and produce the same
                        ' comma-separated layout.
                        WriteText()
                        MsgBox("Export Completed")
                    Else
                        MsgBox("Invalid File Type", , "Invalid Type")
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString() & vbCrLf & ex.Message)
                End Try
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Writes a header line and then one line per row of expquery to filename, overwriting any
    ''' existing file. Each field passes through CsvField before it is joined.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As New System.IO.StreamWriter(filename)
        sw.WriteLine("Mobile No,Message,Created Date Time,Channel,Read")
        com = New OleDbCommand(expquery, con)
        AddParams(com, queryParams.ToArray())
        dr = com.ExecuteReader
        While dr.Read()
            For i = 0 To dr.FieldCount - 1
                ' Null or empty fields become an empty string here, not the single space used in
                ' the list.
                If dr(i).ToString() <> Nothing Then
                    a(i) = dr(i)
                Else
                    a(i) = ""
                End If
            Next
            ' The first field starts the line, and each later field is appended after a comma. A
            ' five-field row gives four commas.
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
    ''' Copies a template workbook to the chosen file, opens it through Excel interop, writes each
    ''' expquery row into columns A to E starting at row 2, then saves and quits Excel.
    ''' </summary>
    Private Sub WriteExcel()
        Dim ex As New Microsoft.Office.Interop.Excel.Application
        Try
            Dim s As String
            ' Removes "\bin\debug" in any letter case from the start-up path. For example,
            ' "C:\app\bin\Debug" becomes "C:\app", so the template is read from
            ' "C:\app\Excel\DummyInbox.xlsx". Other paths are used unchanged.
            s = Replace(Application.StartupPath, "\bin\debug", "", 1, , CompareMethod.Text)

            If ext = "xlsx" Then
                s = s & "\Excel\DummyInbox.xlsx"
            Else
                s = s & "\Excel\DummyInbox.xls"
            End If

            f = New System.IO.FileInfo(s)
            ' Overwrites the chosen file with the template, so writing starts from the template's
            ' contents and row 1 is left as the template has it.
            f.CopyTo(filename, True)

            Dim eW As Microsoft.Office.Interop.Excel.Workbook = ex.Workbooks.Open(filename)
            Dim eSheet As Microsoft.Office.Interop.Excel.Worksheet = eW.ActiveSheet

            com = New OleDbCommand(expquery, con)
            AddParams(com, queryParams.ToArray())
            dr = com.ExecuteReader
            k = 2
            While dr.Read()
                'append rows to excel
                j = 65
                ' j starts at 65, which is Chr "A", so fields 0 to 4 go to columns A to E. k is
                ' the row, so the third record fills A4 to E4.
                For i = 0 To 4
                    eSheet.Range(Chr(j) & k).Value = dr(i)
                    j += 1
                Next
                k += 1
            End While
            dr.Close()
            eW.Save()
            eW.Close()
            ex.Quit()
            eSheet = Nothing
            eW = Nothing
            ex = Nothing
        Catch ex1 As Exception
            ' The Export button's handler shows the error in place of "Export Completed".
            Throw
        End Try
    End Sub
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        ' Setting each item's Checked raises ItemChecked once per item, which keeps the message
        ' preview in step.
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

    Private Sub lsvinbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvinbox.KeyUp
        ' The Delete key goes through the same confirmation and reload as the toolbar button.
        If e.KeyCode = Keys.Delete Then
            DeleteRecords()
        End If
    End Sub
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' Opening the panel resets the pickers and clears every criterion, so earlier search
        ' values do not carry over.
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtmobile.Clear()
            txtmes.Clear()
            txtdtfrom.Focus()
            Panel1.Show()
        End If
    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores the default view of today's rows for this channel, with the same parameter
        ' order as the form's load.
        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') = ? and channel = ? order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where Format (createddttime, 'Short Date') = ? and channel = ? order by autono desc"
        queryParams.Clear()
        queryParams.Add(CStr(Now.Date))
        queryParams.Add(inbox_channel_no)
        ReadFolder()
        Panel1.Hide()
        PnlMsgParser.Hide()
    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' At least one criterion is required. The date range counts only when both dates are
        ' filled, and both must then be dates.
        If (txtdtfrom.Text = "" Or txtdtto.Text = "") And txtmobile.Text = "" And txtmes.Text = "" Then
            MsgBox("Enter Details for Proper Search.", , "Enter Details")
        ElseIf txtdtfrom.Text <> "" And txtdtto.Text <> "" And (Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text)) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
        Else
            ' flag makes " and " appear only between conditions, never straight after "where".
            flag = False
            query = "select top 1000 * from Received where"
            expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where"
            queryParams.Clear()
            If txtdtfrom.Text <> "" And txtdtto.Text <> "" Then
                ' flag is always False at this point, so the date range is always the first
                ' condition when present.
                If flag = True Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If
                expquery = expquery + " CreateddtTime between ? and ? "
                query = query + " CreateddtTime between ? and ? "
                queryParams.Add(CDate(txtdtfrom.Text))
                ' One day is added to the to-date because "between" includes both ends and a date
                ' with no time means midnight. A to-date of day D therefore becomes midnight of
                ' D+1, which covers all of day D.
                queryParams.Add(DateAdd(DateInterval.[Day], 1, CDate(txtdtto.Text)))
                flag = True
            End If
            If txtmobile.Text <> "" Then
                If flag = True Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If
                query = query + " mobileno like ? "
                expquery = expquery + " mobileno like ? "
                ' Wildcards on both sides make this a substring match. "987" matches any number
                ' containing 987.
                queryParams.Add("%" + txtmobile.Text + "%")
                flag = True
            End If
            If txtmes.Text <> "" Then
                If flag = True Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If
                ' The message column and the search text are both lower-cased, so the match
                ' ignores case.
                query = query + " lcase(message) like ? "
                expquery = expquery + " lcase(message) like ? "
                queryParams.Add("%" + LCase(txtmes.Text) + "%")
            End If
            ' The channel condition always starts with " and ". This is valid only because the
            ' first check guarantees at least one earlier condition.
            query = query + " and channel = ? "
            expquery = expquery + " and channel = ? "
            ' The parameters were added in the order the markers appear: from date, to date,
            ' mobile, message, channel.
            queryParams.Add(inbox_channel_no)
            query = query + " order by autono desc"
            expquery = expquery + " order by autono desc"
            ReadFolder()
            Panel1.Hide()
        End If
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ' Same as the default view, except that the parser panel is left as it is.
        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') = ? and channel = ?  order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where Format (createddttime, 'Short Date') = ? and channel = ?  order by autono desc"
        queryParams.Clear()
        queryParams.Add(CStr(Now.Date))
        queryParams.Add(inbox_channel_no)

        ReadFolder()
        Panel1.Hide()
    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        Panel2.Hide()
    End Sub
    Private Sub CreateCountColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvcount.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Lists how many of today's messages on this channel came from each mobile number. Here the
    ''' channel marker comes before the date marker, the reverse of the default view, and the
    ''' parameters are passed in that order.
    ''' </summary>
    Private Sub counttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles counttool.Click
        Panel2.Show()
        lsvcount.View = View.Details
        lsvcount.Clear()
        CreateCountColumn("Mobile No", 200)
        CreateCountColumn("No. of Time", 100)
        com = New OleDbCommand("select mobileno,count(*) from received where channel = ?  and Format (createddttime, 'Short Date') = ? group by mobileno ", con)
        AddParams(com, inbox_channel_no, CStr(Now.Date))
        dr = com.ExecuteReader()
        While dr.Read()
            li = New ListViewItem
            ' The mobile number is the item text, so the count from field 1 becomes its first
            ' SubItem.
            li.Text = dr(0)
            For i = 1 To dr.FieldCount - 1
                If dr(i).ToString() <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
            Next
            lsvcount.Items.Add(li)
        End While
        dr.Close()
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Close()
    End Sub

    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click
        ' Drops the date filter and the 1000-row cap, so this channel's whole history is listed,
        ' and exported on the next export.
        query = "select * from Received where channel = ?  order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where channel = ?  order by autono desc"
        queryParams.Clear()
        queryParams.Add(inbox_channel_no)

        ReadFolder()
    End Sub

    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        ' Clears the criteria without running a query. The list keeps its current rows.
        dtpfrom.Value = Now
        dtpto.Value = Now
        txtdtfrom.Clear()
        txtdtto.Clear()
        txtmobile.Clear()
        txtmes.Clear()
        txtdtfrom.Focus()
    End Sub

    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        ' Search reads only the text boxes. The box takes the picker's day as the calendar opens and
        ' the day picked in it, and the box can also be typed into.
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub btnUnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnread.Click
        Try
            Dim lic As ListView.CheckedListViewItemCollection = lsvinbox.CheckedItems
            ' Sets each checked row back to unread by its hidden auto number, then reloads so the
            ' Read column shows the change.
            For Each li In lic
                no = li.SubItems(1).Text
                com = New OleDbCommand("update Received set ReadMsg = false where autono=" & no, con)
                com.ExecuteNonQuery()
            Next
            ReadFolder()
        Catch ex As Exception

        End Try
    End Sub

  
    Private Sub Load2Dic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load2Dic.Click
        Dim count As Integer = 0
        Dim mob As String
        Dim app As String = ""
        Dim service As String
        txtSerDict.Text = ""
        ' Counts the checked items. The dictionary text box always receives the message of the
        ' first checked item, whatever the count.
        For i = 0 To lsvinbox.Items.Count - 1
            If lsvinbox.Items(i).Checked = True Then
                txtDictMess.Text = lsvinbox.CheckedItems(0).SubItems(3).Text
                count = count + 1
            End If
        Next
        If count = 0 Then
            MsgBox("Please Select atleast one record to load in dictionary.")
            PnlMsgParser.Hide()
        ElseIf count > 1 Then
            txtDictMess.Text = ""
            MsgBox("You can not select more then one record.")
            PnlMsgParser.Hide()
        ElseIf count = 1 Then

            ' The channel's SimSms value in cominfo picks the lookup. "Sim" reads the channel's
            ' SimApp; every other mode looks in its own settings table for a row whose sender
            ' field contains the selected mobile. For example, mode "Sms" with mobile 12345 reads
            ' SmsApplication from the first SmsSetting row whose SmsFrom matches "%12345%".
            Dim cmdLookup As Data.OleDb.OleDbCommand
            cmdLookup = New Data.OleDb.OleDbCommand("select SimSms from cominfo where channel=? ", con)
            AddParams(cmdLookup, inbox_channel_no)
            Dim drLookup As Data.OleDb.OleDbDataReader = cmdLookup.ExecuteReader
            If drLookup.Read Then
                service = drLookup("SimSms")
            End If
            drLookup.Close()

            mob = lsvinbox.CheckedItems(0).SubItems(2).Text
            ' If cominfo has no row for the channel, service stays unset, no branch matches, and
            ' the application box stays empty while the panel still opens.
            If service = "Sim" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select SimApp from cominfo where channel=? ", con)
                AddParams(cmdLookup, inbox_channel_no)
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("SimApp")
                    txtSerDict.Text = app
                End If
            ElseIf service = "Sms" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from SmsSetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("SmsApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "Ussd" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select UssdApplication from UssdSetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("UssdApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "UssdStk" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select UssdApplication from ussdstksetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("UssdApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "Coupon" Then
                    cmdLookup = New Data.OleDb.OleDbCommand("select Service from CouponSetting where CFrom like ? ", con)
                    AddParams(cmdLookup, "%" & mob & "%")
                    drLookup = cmdLookup.ExecuteReader
                    If drLookup.Read Then
                        app = drLookup("Service")
                        txtSerDict.Text = app
                    End If
            ElseIf service = "Gtalk" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from GtalkSetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("SmsApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "Yahoo" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from YahooSetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("SmsApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "Fb" Then
                cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from FbSetting where SmsFrom like ? ", con)
                AddParams(cmdLookup, "%" & mob & "%")
                drLookup = cmdLookup.ExecuteReader
                If drLookup.Read Then
                    app = drLookup("SmsApplication")
                    txtSerDict.Text = app
                End If
            ElseIf service = "HttpApi" Then
                    cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from RechargeApiSetting where ApiFrom like ? ", con)
                    AddParams(cmdLookup, "%" & mob & "%")
                    drLookup = cmdLookup.ExecuteReader
                    If drLookup.Read Then
                        app = drLookup("SmsApplication")
                        txtSerDict.Text = app
                    End If
                End If
            drLookup.Close()
            PnlMsgParser.Show()

           
        End If
        ' Clears the radio buttons every time, so a type chosen earlier is never reused.
        UnCheckRadio()
    End Sub
    ''' <summary>
    ''' Reads the channel's mode from cominfo, passes it unchanged to Load2DictDb for the nine known
    ''' values, and otherwise writes nothing. Afterwards it hides the panel, assigns a new
    ''' frmMessageParser to ObjMsgParser and calls its LoadDictionary. Being a Function with no
    ''' return type or value, it returns Nothing.
    ''' </summary>
    Public Function Load2Dict(ByVal inboxMobNo As String, ByVal inboxMsg As String, ByVal MsgType As String)
        Dim cmdLookup As Data.OleDb.OleDbCommand
        Dim drLookup As Data.OleDb.OleDbDataReader
        Dim service As String = ""
        cmdLookup = New Data.OleDb.OleDbCommand("select SimSms from cominfo where channel=? ", con)
        AddParams(cmdLookup, inbox_channel_no)
        drLookup = cmdLookup.ExecuteReader
        If drLookup.Read Then
            service = drLookup("SimSms")
        End If
        drLookup.Close()
        If service = "Sim" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Sim")
        ElseIf service = "Sms" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Sms")
        ElseIf service = "Ussd" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Ussd")
        ElseIf service = "UssdStk" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "UssdStk")
        ElseIf service = "Coupon" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Coupon")
        ElseIf service = "Gtalk" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Gtalk")
        ElseIf service = "Yahoo" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Yahoo")
        ElseIf service = "Fb" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "Fb")
        ElseIf service = "HttpApi" Then
            Load2DictDb(inboxMobNo, inboxMsg, MsgType, "HttpApi")
        End If

        PnlMsgParser.Hide()
        ObjMsgParser = New frmMessageParser()
        ObjMsgParser.LoadDictionary()
    End Function

    ''' <summary>
    ''' Resolves the application name exactly as Load2Dic_Click does, reads the MsgType column from
    ''' that application's MessageParser row, and appends inboxMsg to it. MsgType is inserted into
    ''' the SQL text because a column name cannot be passed as a parameter. btnSub_Click passes only
    ''' its nine fixed column names.
    ''' </summary>
    Public Function Load2DictDb(ByVal inboxMobNo As String, ByVal inboxMsg As String, ByVal MsgType As String, ByVal SimOrSms As String)
        Dim cmdLookup As Data.OleDb.OleDbCommand
        Dim drLookup As Data.OleDb.OleDbDataReader
        Dim serApp As String
        If SimOrSms = "Sim" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SimApp from cominfo where channel=?  ", con)
            AddParams(cmdLookup, inbox_channel_no)
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SimApp")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "Sms" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from SmsSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SmsApplication")
            End If

            drLookup.Close()
        ElseIf SimOrSms = "Ussd" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select UssdApplication from UssdSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("UssdApplication")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "UssdStk" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select UssdApplication from UssdStkSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("UssdApplication")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "Coupon" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select Service from CouponSetting where  CFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("Service")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "Gtalk" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from GtalkSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SmsApplication")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "Yahoo" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from YahooSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SmsApplication")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "Fb" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from FbSetting where  SmsFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SmsApplication")
            End If
            drLookup.Close()
        ElseIf SimOrSms = "HttpApi" Then
            cmdLookup = New Data.OleDb.OleDbCommand("select SmsApplication from RechargeApiSetting where  ApiFrom like ?", con)
            AddParams(cmdLookup, "%" & inboxMobNo & "%")
            drLookup = cmdLookup.ExecuteReader
            If drLookup.Read Then
                serApp = drLookup("SmsApplication")
            End If
            drLookup.Close()
        End If

        Dim cmd As Data.OleDb.OleDbCommand
        Dim dr As Data.OleDb.OleDbDataReader

        ' serApp is the key. When no settings row matched, the value sent is an empty string, and
        ' the usual result is the "Add Service" message.
        cmd = New Data.OleDb.OleDbCommand("select " & MsgType & " from MessageParser where Service=? ", con)
        AddParams(cmd, serApp)

        dr = cmd.ExecuteReader
        Dim OldMessage, NewMessage As String
        If dr.Read Then
            OldMessage = dr(MsgType)
            ' Entries are separated by "||". An old value "A||B" plus "C" becomes "A||B||C", and
            ' an empty old value becomes just "C".
            If OldMessage = "" Then
                NewMessage = inboxMsg
            Else
                NewMessage = OldMessage + "||" + inboxMsg
            End If
            com = New OleDbCommand("update MessageParser set " & MsgType & "=? where Service=?", con)
            ' The new text and then the service, in the order of the two markers.
            AddParams(com, NewMessage, serApp)
            com.ExecuteNonQuery()
            MsgBox("Message Loaded To Dictionary", , "Update Record")
        Else
            MsgBox("Please Add Service to Message Parse Setting.", , "Update Record")
        End If
        dr.Close()
        UnCheckRadio()
        ' Clears the radio choice and reloads the list, which also drops the checkmark on the item
        ' just used.
        ReadFolder()
    End Function
   
    Private Sub cmdclse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclse.Click
        ' Reloading also clears the checkmarks left from choosing the message.
        PnlMsgParser.Hide()
        ReadFolder()
    End Sub

    ''' <summary>
    ''' Each radio button maps to one fixed MessageParser column. Nothing is written unless exactly
    ''' one item is checked. The text sent is the content of txtDictMess, which the user may have
    ''' edited, not the list item's message.
    ''' </summary>
    Private Sub btnSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSub.Click
        If rdbSuccGram.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "SuccessGrammer")
            End If
        ElseIf rdbSuccMess.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "SuccessMessage")
            End If
        ElseIf rdbSuccPhrs.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "SuccessPhrase")
            End If
        ElseIf rdbFailGram.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "FailGrammer")
            End If
        ElseIf rdbFailMess.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "FailMessage")
            End If
        ElseIf rdbFailPhrs.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "FailPhrase")
            End If
        ElseIf rdbSerDwnGram.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "ServiceDownGrammer")
            End If
        ElseIf rdbSerDwnMess.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "ServiceDownMessage")
            End If
        ElseIf rdbSerDwnPhrs.Checked = True Then
            If lsvinbox.CheckedItems.Count = 1 Then
                Dim mobile As String = lsvinbox.CheckedItems(0).SubItems(2).Text
                Load2Dict(mobile, txtDictMess.Text, "ServiceDownPhrase")
            End If
        Else
            MsgBox("Please select atleast one option")
        End If

    End Sub
    ''' <summary>
    ''' With no button checked, btnSub_Click falls through to the "select at least one option"
    ''' prompt.
    ''' </summary>
    Private Sub UnCheckRadio()
        rdbSuccGram.Checked = False
        rdbSuccMess.Checked = False
        rdbSuccPhrs.Checked = False
        rdbFailGram.Checked = False
        rdbFailMess.Checked = False
        rdbFailPhrs.Checked = False
        rdbSerDwnGram.Checked = False
        rdbSerDwnMess.Checked = False
        rdbSerDwnPhrs.Checked = False
    End Sub
End Class

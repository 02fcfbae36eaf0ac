' Shows messages from the Received table in a checkable list, limited to today's rows at first,
' and lets the user sort, search, delete, mark as read, count per mobile number and export them.
' Two shared query strings drive everything: query feeds the on-screen list through ReadFolder,
' and expquery, built alongside it with the same conditions, feeds the text and Excel exports.
' Every filter handler therefore sets both before reloading. Row actions find their records by the
' hidden auto number and the mobile number held in each list item, and all database work goes
' through the shared com and dr fields on con.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Public Class frmInboxRecharge
    ''' <summary>
    ''' str holds the chosen export path and is reused by WriteText for the line being built;
    ''' filename keeps that path for the writers, and ext records xls or xlsx for WriteExcel.
    ''' </summary>
    Dim str, filename, query, expquery, ext As String
    ''' <summary>
    ''' Holds one export row; only indexes 0 to 4 are filled, since expquery selects five columns.
    ''' </summary>
    Dim a(5) As String
    Dim mobile As String
    ''' <summary>
    ''' Loop counters shared across methods; in WriteExcel k is the worksheet row and j the
    ''' character code of the column letter.
    ''' </summary>
    Dim i, j, k, no As Integer
    ''' <summary>
    ''' Last header made by CreateColumn or CreateCountColumn, and afterwards the sorted column;
    ''' SortRecord reads it to pick the direction and to clear the old arrow.
    ''' </summary>
    Dim col As ColumnHeader
    Dim li As ListViewItem
    ''' <summary>
    ''' ReadFolder sets first, so the first sort after a reload leaves the last created header's
    ''' image alone; flag tracks whether cmdsearch has already added a condition.
    ''' </summary>
    Dim first, flag As Boolean
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader
    Private Sub frmInbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both queries compare Jet's Short Date text of createddttime with Now.Date turned into a
        ' string, so rows match only when the two formats agree; the list shows at most 1000 rows,
        ' while the export query has no limit.
        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "'  order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "'  order by autono desc"
        ' Both the search panel and the count panel start hidden.
        ReadFolder()
        Me.Panel1.Hide()
        Me.Panel2.Hide()
    End Sub

    ''' <summary>
    ''' Adds a left-aligned header to lsvinbox and leaves it in col, which SortRecord later uses.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        Me.lsvinbox.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Rebuilds lsvinbox from query: first the headers, then one item per row, with the row count
    ''' shown in lblRecords.
    ''' </summary>
    Private Sub ReadFolder()
        Try

            first = True
            Dim cnt
            cnt = 0

            Me.lsvinbox.View = View.Details
            Me.lsvinbox.Clear()

            ' The first header has no field behind it because each item's own text stays empty, so
            ' field 0 lands in SubItems(1) under the zero-width Auto No column, field 1 in
            ' SubItems(2) and so on. The delete, mark-read and checked handlers rely on the
            ' table's columns coming back in that order.
            Me.CreateColumn("", 50)
            Me.CreateColumn("Auto No", 0)
            Me.CreateColumn("Mobile No", 130)
            Me.CreateColumn("Message", 250)
            Me.CreateColumn("Created Date Time", 170)
            Me.CreateColumn("Channel", 100)
            Me.CreateColumn("Read", 70)

            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader

            While (dr.Read())

                li = New ListViewItem
                li.Checked = False

                For i = 0 To dr.FieldCount - 1

                    ' Comparing a string to Nothing treats empty as equal, so DBNull, whose text
                    ' is empty, and blank fields both become a single space.
                    If dr(i).ToString <> Nothing Then
                        li.SubItems.Add(dr(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                Next

                Me.lsvinbox.Items.Add(li)
                cnt = cnt + 1
            End While
            dr.Close()
            Me.lblRecords.Text = cnt & " Record(s)"

        Catch ex As Exception

            ' Items added before the error stay in the list.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the column already sorted flips its direction by reading its arrow image, and any
    ''' other column starts ascending. For example, clicking Mobile No once sorts ascending and sets
    ''' arrow-up.gif; clicking it again finds that image and sorts descending.
    ''' </summary>
    Private Sub SortRecord(ByVal c As Integer)
        Dim clickcol As ColumnHeader
        clickcol = Me.lsvinbox.Columns(c)
        Dim sort As SortOrder
        If col Is Nothing Then
            sort = SortOrder.Ascending
        Else
            If clickcol.Equals(col) Then
                If col.ImageKey = "arrow-up.gif" Then
                    sort = SortOrder.Descending
                Else
                    sort = SortOrder.Ascending
                End If
            Else
                sort = SortOrder.Ascending
            End If
            ' After a reload col is the last header CreateColumn made, or one from lsvcount after
            ' counttool, so its image is cleared only once a sort has happened since the reload.
            If Not first Then
                col.ImageKey = ""
            End If
            first = False
        End If
        col = clickcol

        If sort = SortOrder.Ascending Then

            col.ImageKey = "arrow-up.gif"
        Else

            col.ImageKey = "arrow-down.gif"
        End If
        ' The comparer receives the column index and the direction, and Sort reorders the items
        ' with it.
        Me.lsvinbox.ListViewItemSorter = New ListViewComparer(c, sort)
        Me.lsvinbox.Sort()
    End Sub

    Private Sub lsvinbox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvinbox.ColumnClick

        Me.SortRecord(e.Column)
    End Sub

    Private Sub lsvinbox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvinbox.ItemChecked

        ' Setting Checked on many items, as chkall does, fires this once per item, so the box ends
        ' empty whenever more than one item is checked.
        If Me.lsvinbox.CheckedItems.Count = 1 Then
            Me.txtmessage.Text = Me.lsvinbox.CheckedItems(0).SubItems(3).Text
        Else
            Me.txtmessage.Text = ""
        End If
    End Sub

    Private Sub deletetool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deletetool.Click

        DeleteRecords()
    End Sub

    Private Sub DeleteRecords()
        Try

            ' Only a Yes answer deletes; the list is reloaded either way, which also clears every
            ' check mark.
            Dim result As String = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = vbYes Then

                Dim checkeditems As ListView.CheckedListViewItemCollection = Me.lsvinbox.CheckedItems
                For Each li In checkeditems

                    no = CInt(li.SubItems(1).Text)
                    mobile = li.SubItems(2).Text
                    ' Each checked row is deleted by its own command; OLE DB parameters bind by
                    ' position, so they must be added in the order of the ? marks.
                    com = New OleDbCommand("delete from Received where mobileno=? and autono=?", con)
                    com.Parameters.AddWithValue("@mobileno", mobile)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()

                Next

            End If
            Call ReadFolder()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")

        End Try

    End Sub

    Private Sub markreadtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles markreadtool.Click

        Dim checkeditems As ListView.CheckedListViewItemCollection = Me.lsvinbox.CheckedItems
        ' With chkall checked, every row in Received is marked read, including rows outside the
        ' current filter and beyond the 1000 shown; the loop below then repeats the update for
        ' each checked item.
        If chkall.Checked Then
            com = New OleDbCommand("update received set ReadMsg=True ", con)
            com.ExecuteNonQuery()
        End If
        For Each li In checkeditems

            no = CInt(li.SubItems(1).Text)
            mobile = li.SubItems(2).Text

            com = New OleDbCommand("update received set ReadMsg=True where mobileno=? and autono=?", con)
            com.Parameters.AddWithValue("@mobileno", mobile)
            com.Parameters.AddWithValue("@autono", no)
            com.ExecuteNonQuery()

        Next
        Call ReadFolder()
    End Sub

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try

            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)

            ' The filter only guides the dialog; the branch below picks the writer from the text
            ' after the last dot.
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""

            ' Cancelling leaves FileName empty because it was cleared above, and the check below
            ' then does nothing.
            SaveFileDialog1.ShowDialog()

            str = Me.SaveFileDialog1.FileName

            filename = str

            If str <> "" Then

                Try

                    ' LastIndexOf returns -1 when there is no dot, so the whole name is compared;
                    ' for example report.CSV gives csv after ToLower and takes the text path,
                    ' while a name with no extension is rejected.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then

                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower

                        Call WriteExcel()
                        MsgBox("Export Completed")


                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then

                        ' A .txt file and a .csv file get the same comma-separated output.
                        Call WriteText()
                        MsgBox("Export Completed")

                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then

                        Call WriteText()
                        MsgBox("Export Completed")

                    Else

                        MsgBox("Invalid File Type", , "Invalid Type")

                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString & vbCrLf & ex.Message)
                End Try

            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Writes a header line, then one comma-joined line per row of expquery with each field passed
    ''' through CsvField; StreamWriter overwrites any existing file.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As StreamWriter
        sw = New StreamWriter(filename)
        sw.WriteLine("Mobile No" & "," & "Message" & "," & "Created Date Time" & "," & "Channel" & "," & "Read")
        com = New OleDbCommand(expquery, con)
        dr = com.ExecuteReader
        While (dr.Read())
            For i = 0 To dr.FieldCount - 1

                ' Here DBNull and blank fields become empty strings, not the single space the list
                ' uses.
                If dr(i).ToString <> Nothing Then
                    a(i) = dr(i)
                Else
                    a(i) = ""
                End If
            Next
            ' str is the form's shared field, so the export path it held is replaced here;
            ' filename still keeps that path.
            str = CsvField(a(0))
            For i = 1 To dr.FieldCount - 1
                str += "," + CsvField(a(i))
            Next
            sw.WriteLine(str)
        End While
        dr.Close()
        sw.Close()

    End Sub

    ''' <summary>
    ''' Copies a template workbook over the chosen path, opens the copy in Excel and fills it from
    ''' expquery, starting at row 2 in columns A to E.
    ''' </summary>
    Private Sub WriteExcel()
        Dim xls As New Excel.Application
        ' Removes \bin\debug from the startup path without regard to case, so a build running from
        ' bin\Debug finds the Excel folder beside the project; any other path is used unchanged.
        Dim str As String = Replace(Application.StartupPath, "\bin\debug", "", 1, -1, CompareMethod.Text)
        If ext = "xlsx" Then
            str = str + "\Excel\DummyInbox.xlsx"
        Else
            str = str + "\Excel\DummyInbox.xls"
        End If

        Dim f As FileInfo = New FileInfo(str)
        f.CopyTo(filename, True)
        Dim wb As Excel.Workbook
        Dim ws As Excel.Worksheet
        wb = xls.Workbooks.Open(filename)
        ws = wb.ActiveSheet
        com = New OleDbCommand(expquery, con)
        dr = com.ExecuteReader
        ' Row 1 stays as the template has it. j starts at 65, the code of A, so for the third
        ' record the five fields go to A4 through E4.
        k = 2
        While (dr.Read())

            j = 65
            For i = 0 To 4
                ws.Range(Chr(j) & k).Value = dr(i)
                j = j + 1
            Next
            k = k + 1
        End While
        dr.Close()

        ' The copy is saved in place at filename, then the workbook and Excel are closed.
        wb.Save()
        wb.Close()
        xls.Quit()
        ws = Nothing
        wb = Nothing
        xls = Nothing

    End Sub

    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged

        If chkall.Checked Then
            ' Each change fires lsvinbox_ItemChecked, so the message box follows the final check
            ' count.
            For Each li In Me.lsvinbox.Items
                li.Checked = True
            Next

        Else
            For Each li In Me.lsvinbox.Items
                li.Checked = False
            Next

        End If
    End Sub

    Private Sub lsvinbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvinbox.KeyUp
        If e.KeyCode = Keys.Delete Then
            Call DeleteRecords()
        End If
    End Sub

    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' Fields are reset only when the panel opens, so a second click keeps what was typed. The
        ' pickers are set first because their ValueChanged handlers fill the text boxes, and
        ' clearing afterwards leaves the dates empty.
        If Me.Panel1.Visible = False Then

            dtpfrom.Value = Now
            dtpto.Value = Now
            Me.txtdtfrom.Clear()
            Me.txtdtto.Clear()
            Me.txtmobile.Clear()
            Me.txtmes.Clear()
            Me.txtdtfrom.Focus()
            Me.Panel1.Show()
        End If

    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores today's filter, the same pair of queries the form loads with.
        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        Call ReadFolder()
        Me.Panel1.Hide()
    End Sub


    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' The search needs a full date range, a mobile number or message text. For example a from
        ' date alone is refused, but a from date with a mobile number passes and the date is
        ' ignored, because the range needs both ends.
        If (Me.txtdtfrom.Text = "" Or Me.txtdtto.Text = "") And Me.txtmobile.Text = "" And Me.txtmes.Text = "" Then

            MsgBox("Enter Details for Proper Search.", , "Enter Details")
        ElseIf Me.txtdtfrom.Text <> "" And Me.txtdtto.Text <> "" And (Not IsDate(Me.txtdtfrom.Text) Or Not IsDate(Me.txtdtto.Text)) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
        Else
            ' Validation guarantees that at least one condition follows the where.
            flag = False
            query = "select top 1000 * from Received where"
            expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where"

            If Me.txtdtfrom.Text <> "" And Me.txtdtto.Text <> "" Then

                If flag Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If

                ' The upper bound is one day after the "to" date, so times on the last day are
                ' included. For example, a "to" date of 18/06/2011 becomes #06/19/2011#, month first
                ' as a date literal is read. Between is inclusive, so a row stamped exactly at that
                ' midnight also matches.
                Dim dtfrom As String = JetDate(CDate(Me.txtdtfrom.Text))
                expquery = expquery + " CreateddtTime between #" + dtfrom + "# and  #" + JetDate(DateAdd(DateInterval.Day, 1, (CDate(Me.txtdtto.Text)))) + "# "
                query = query + " CreateddtTime between #" + dtfrom + "# and  #" + JetDate(DateAdd(DateInterval.Day, 1, (CDate(Me.txtdtto.Text)))) + "# "
                flag = True

            End If

            ' Single quotes are doubled so the text stays inside the SQL string literal, and % on
            ' both sides matches anywhere in the number.
            If Me.txtmobile.Text <> "" Then
                If flag Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If
                query = query + " mobileno like '%" + Replace(Me.txtmobile.Text, "'", "''") + "%' "
                expquery = expquery + " mobileno like '%" + Replace(Me.txtmobile.Text, "'", "''") + "%' "
                flag = True
            End If

            If Me.txtmes.Text <> "" Then
                If flag Then
                    query = query + " and "
                    expquery = expquery + " and "
                End If
                ' Both sides are lowercased so the match ignores case. For example a mobile of 98
                ' and a message of Hi give where mobileno like '%98%' and lcase(message) like
                ' '%hi%' order by autono desc.
                query = query + " lcase(message) like '%" + Replace(LCase(Me.txtmes.Text), "'", "''") + "%' "
                expquery = expquery + " lcase(message) like '%" + Replace(LCase(Me.txtmes.Text), "'", "''") + "%' "
            End If

            query = query + " order by autono desc"
            expquery = expquery + " order by autono desc"

            Call ReadFolder()
            Me.Panel1.Hide()
        End If

    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click

        query = "select top 1000 * from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received where Format (createddttime, 'Short Date') ='" & Now.Date & "' order by autono desc"
        Call ReadFolder()
        Me.Panel1.Hide()
    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        Me.Panel2.Hide()
    End Sub

    ''' <summary>
    ''' Works like CreateColumn but for lsvcount; it also leaves its header in col, which SortRecord
    ''' compares against.
    ''' </summary>
    Private Sub CreateCountColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        Me.lsvcount.Columns.Add(col)
    End Sub


    ''' <summary>
    ''' Counts the rows for each mobile number across the whole Received table, ignoring the current
    ''' filter.
    ''' </summary>
    Private Sub counttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles counttool.Click
        Me.Panel2.Show()
        Me.lsvcount.View = View.Details
        Me.lsvcount.Clear()

        Me.CreateCountColumn("Mobile No", 200)
        Me.CreateCountColumn("No. of Time", 100)
        com = New OleDbCommand("select mobileno,count(*) from received group by mobileno ", con)
        dr = com.ExecuteReader

        While (dr.Read())

            li = New ListViewItem
            ' The mobile number becomes the item text and the count its single subitem, matching
            ' the two headers.
            li.Text = dr(0)
            For i = 1 To dr.FieldCount - 1

                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
            Next

            Me.lsvcount.Items.Add(li)
        End While
        dr.Close()
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    Private Sub alltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alltool.Click
        ' Drops the date filter: the list still stops at 1000 rows, but the export takes every
        ' row.
        query = "select top 1000 * from Received   order by autono desc"
        expquery = "select MobileNo,Message,CreateddtTime,Channel,ReadMsg from Received   order by autono desc"
        Call ReadFolder()
    End Sub

    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        dtpfrom.Value = Now
        dtpto.Value = Now
        Me.txtdtfrom.Clear()
        Me.txtdtto.Clear()
        Me.txtmobile.Clear()
        Me.txtmes.Clear()
        Me.txtdtfrom.Focus()
    End Sub

    ''' <summary>
    ''' Runs on close, value change and drop down, so the text box shows the picker's date in the
    ''' current culture's short format, which CDate reads back in cmdsearch.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        Me.txtdtfrom.Text = Me.dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        Me.txtdtto.Text = Me.dtpto.Value.ToShortDateString
    End Sub
End Class

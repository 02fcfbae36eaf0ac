''' <summary>
''' Shows recharge amounts from rechargetable totalled per user, channel, day, service and service
''' type, with one column for each of five statuses, plus a second list holding the grand totals of
''' those columns. The query and LiQueryTally fields describe the same filter: the load and
''' canceltool handlers set them to today, and cmdsearch sets them to a date range with an optional
''' user. Each of these setters then calls ReadFolder and ReadFolderLsvTally to rebuild both lists.
''' Export reruns query rather than reading the list, and writes either comma-separated text or a
''' filled copy of an Excel template. The command, reader, column and item fields are shared working
''' state reused by each step in turn.
''' </summary>
Public Class frmDailyUsageByUser
    ''' <summary>
    ''' str holds the save path chosen in exporttool and is then overwritten by WriteText with each
    ''' output line, which is why the path is also kept in filename.
    ''' </summary>
    Dim str, filename As String
    Dim query As String
    Dim LiQueryTally As String
    ''' <summary>
    ''' Ten slots, indexes 0 to 9, one for each of the ten columns query returns; WriteText refills
    ''' it for every row.
    ''' </summary>
    Dim a(9) As String
    Dim ext As String
    ''' <summary>
    ''' Loop counters shared by all methods; in WriteExcel j walks the column letters and k the
    ''' worksheet row.
    ''' </summary>
    Dim i, j, k As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    Dim LiTally As ListViewItem

    Dim proc As System.Diagnostics.Process
    Dim com As OleDb.OleDbCommand
    Dim dr As OleDb.OleDbDataReader

    Private Sub frmDailyUsageByUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today's rows are matched by comparing the formatted CurTime with Now.Date as text.
        ' Grouping is on the formatted CurTime, so each user, channel and service gives one row
        ' for the day, as in the search query.
        query = "SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType"
        LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from (SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') = '" & Now.Date & "' group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType)"
        ' Each method closes its reader before returning, so the second can open its own reader on
        ' the shared con.
        ReadFolder()
        ReadFolderLsvTally()
    End Sub

    ''' <summary>
    ''' Appends a left-aligned header of the given width to lsvinbox; columns are only ever added,
    ''' so the list must be cleared first.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub CreateLsvTally(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvtally.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Rebuilds lsvtally from LiQueryTally, whose outer query sums the inner grouped rows, so its
    ''' five cells match the column totals of lsvinbox under the same filter. With no GROUP BY the
    ''' outer query returns one row even when nothing matches; each sum is then NULL and shows as a
    ''' blank cell.
    ''' </summary>
    Private Sub ReadFolderLsvTally()
        Try
            lsvtally.View = View.Details
            lsvtally.Clear()
            ' The narrow first column holds the item's own text, which stays empty; values added
            ' through SubItems land from the second column on.
            CreateLsvTally("", 5)
            CreateLsvTally("Pending", 130)
            CreateLsvTally("InProcess", 130)
            CreateLsvTally("Timeout", 130)
            CreateLsvTally("Success", 130)
            CreateLsvTally("Failed", 130)
            com = New OleDb.OleDbCommand(LiQueryTally, con)
            dr = com.ExecuteReader
            Do While dr.Read
                LiTally = New ListViewItem()
                LiTally.Checked = False
                For i = 0 To dr.FieldCount - 1
                    ' A NULL field arrives as DBNull, whose ToString is empty, and VB treats an
                    ' empty string as equal to Nothing, so such fields get a single space instead.
                    If dr(i).ToString <> Nothing Then
                        LiTally.SubItems.Add(dr(i))
                    Else : LiTally.SubItems.Add(" ")
                    End If
                Next
                lsvtally.Items.Add(LiTally)
            Loop
            dr.Close()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds lsvinbox from query. Clear removes columns as well as items, so the headers are
    ''' recreated on every call, following query's column order after the blank first one.
    ''' </summary>
    Private Sub ReadFolder()
        Try
            Dim total = 0
            lsvinbox.View = View.Details
            lsvinbox.Clear()
            CreateColumn("", 6)
            CreateColumn("UserName", 100)
            CreateColumn("Channel", 100)
            CreateColumn("Date", 100)
            CreateColumn("Service", 80)
            CreateColumn("SerType", 80)
            CreateColumn("Pending", 80)
            CreateColumn("InProcess", 80)
            CreateColumn("Timeout", 80)
            CreateColumn("Success", 80)
            CreateColumn("Failed", 80)
            com = New OleDb.OleDbCommand(query, con)
            dr = com.ExecuteReader
            Do While dr.Read
                li = New ListViewItem()
                li.Checked = False
                For i = 0 To dr.FieldCount - 1
                    If dr(i).ToString <> Nothing Then
                        li.SubItems.Add(dr(i))
                    Else : li.SubItems.Add(" ")
                    End If
                Next
                lsvinbox.Items.Add(li)
                ' total counts grouped rows, not recharge records: three successful and one failed
                ' recharge for the same user, channel, day, service and type make one row and "1
                ' Record(s)".
                total += 1

            Loop
            dr.Close()
            lblRecords.Text = total & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' The fields are reset only when the panel is opened; clicking while it is shown keeps
        ' what was typed.
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            ' The boxes are cleared after the pickers are set, because setting Value can raise
            ' ValueChanged, whose handler copies the date into the box.
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtuname.Clear()
            txtdtfrom.Focus()
            Panel1.Show()
            Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
        End If
    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' A search is refused unless both date boxes hold dates.
        If txtdtfrom.Text = "" Or txtdtto.Text = "" Then
            MsgBox("Enter Date to Search.", , "Enter Details")
            Exit Sub
        ElseIf Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        Else
            ' The '#' is stripped because the date is placed between # delimiters. JetDate rewrites
            ' it month first, as a # literal is read whatever the machine's date format.
            Dim dtfrom As String = JetDate(CDate(txtdtfrom.Text.Replace("#", "")))
            ' The upper bound is the To date plus one day, so the whole To day is covered. For
            ' example, From 1 June and To 3 June become between #06/01# and #06/04#.
            query = "SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where CurTime between #" & dtfrom & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from (SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where CurTime between #" & dtfrom & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            If txtuname.Text <> "" Then
                ' Quotes are doubled so that a name containing an apostrophe stays inside the SQL
                ' string literal.
                Dim uname As String = txtuname.Text.Replace("'", "''")
                query = query & " and Username = '" & uname & "' "
                LiQueryTally = LiQueryTally & "and UserName='" & uname & "'"
            End If
            ' The user condition has to be in place before GROUP BY is appended; the tally version
            ' also adds the ")" that closes its subquery.
            query = query & "group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType"
            LiQueryTally = LiQueryTally & "group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType)"
            ReadFolder()
            ReadFolderLsvTally()
            ' The search fields are cleared and the panel hidden only after both lists have been
            ' rebuilt.
            SrchClear()
            Panel1.Hide()
        End If
    End Sub

    Sub SrchClear()
        dtpfrom.Value = Now
        dtpto.Value = Now
        txtdtfrom.Clear()
        txtdtto.Clear()
        txtuname.Clear()
        txtdtfrom.Focus()
    End Sub

    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        SrchClear()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ' Hiding keeps the typed values, but serachtool clears them the next time it opens the
        ' panel.
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Because DropDown is handled too, merely opening the calendar copies the picker's current
    ''' date into the box. ToShortDateString uses the current culture, the same one CDate in
    ''' cmdsearch reads it back with.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' The list and its totals go back to today's view.
        query = "SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType"
        LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from (SELECT UserName,channel, Format(CurTime,'Short Date') as [Date],Service,SerType,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') = '" & Now.Date & "' group by UserName,Channel,Format(CurTime,'Short Date'),Service,SerType)"
        ReadFolder()
        ReadFolderLsvTally()
    End Sub

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            ' FileName is blanked first, so a cancelled dialog leaves "" and the export is
            ' skipped.
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str

            If str <> "" Then
                Try
                    ' The extension is the text after the last dot, compared in lower case, so
                    ' "Report.XLSX" gives "xlsx". A name with no dot yields the whole name, which
                    ' normally falls through to Invalid File Type.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ' ext is set only on this branch; WriteExcel reads it to pick the matching
                        ' template.
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                        WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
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
    ''' Reruns query instead of reading lsvinbox. The file therefore holds the rows of the last
    ''' load, search or canceltool, one line per row under a fixed header whose ten names follow
    ''' query's column order.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As New IO.StreamWriter(filename)
        sw.WriteLine("UserName,Channel,Date,Service,SerType,Pending,InProcess,Timeout,Success,Failed")
        com = New OleDb.OleDbCommand(query, con)
        dr = com.ExecuteReader
        Do While dr.Read
            For i = 0 To dr.FieldCount - 1
                If dr(i).ToString <> Nothing Then
                    a(i) = dr(i)
                Else : a(i) = ""
                End If
            Next
            ' Fields are joined with commas, quoted where they hold one. The .txt and .csv exports
            ' share this format.
            str = CsvField(a(0))
            For i = 1 To dr.FieldCount - 1
                str = str & "," & CsvField(a(i))
            Next

            sw.WriteLine(str)
        Loop
        dr.Close()

        sw.Close()
        MsgBox("Export Completed")
    End Sub

    ''' <summary>
    ''' excelBefore is captured before the Application is created, so the instance started here
    ''' counts among those started since.
    ''' </summary>
    Private Sub WriteExcel()
        Dim excelBefore As Integer() = ExcelIds()
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        Try
            Dim path As String
            If ext = "xlsx" Then
                path = AppPath & "\Excel\DummyDailyUsageByUser.xlsx"
            Else : path = AppPath & "\Excel\DummyDailyUsageByUser.xls"
            End If

            Dim fi As New System.IO.FileInfo(path)
            ' The template is copied over the chosen file, replacing any existing one, and only
            ' the copy is opened, so the template itself is not changed.
            fi.CopyTo(filename, True)

            Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Open(filename)
            Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
            xlSheet = xlBook.ActiveSheet

            If query <> "" Then
                com = New OleDb.OleDbCommand(query, con)
                dr = com.ExecuteReader
                ' Data starts at row 2, leaving row 1 as the template has it.
                k = 2
                Do While dr.Read
                    ' j runs from 65 to 74, which Chr turns into column letters A to J, while j -
                    ' 65 gives fields 0 to 9. For example, the third record's UserName goes to A4.
                    For j = 65 To 65 + 9
                        xlSheet.Range(Chr(j) & k).Value() = dr(j - 65)
                    Next
                    k = k + 1
                Loop
                dr.Close()

                xlBook.Save()
                xlBook.Close()
                xlApp.Quit()
                xlSheet = Nothing
                xlBook = Nothing
                xlApp = Nothing
                MsgBox("Export Completed")
                ' The EXCEL processes started since this export began are ended after Quit;
                ' those opened outside this form are left running.
                Dim procs() As System.Diagnostics.Process = ExcelStartedSince(excelBefore)
                For Each proc In procs
                    proc.Kill()
                Next

            Else
                MsgBox("No Data To Export")
                ' On this branch the copied template stays under the chosen name without any data
                ' written into it.
                Dim procs() As System.Diagnostics.Process = ExcelStartedSince(excelBefore)
                For Each proc In procs
                    proc.Kill()
                Next

            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
        End Try

    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
End Class

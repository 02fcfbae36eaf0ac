' Shows a per-channel, per-day tally of successful recharges from rechargetable over the shared
' connection con, and exports the same rows to a CSV/text file or to a copy of an Excel template.
' The form-level query string is the shared state. Load and the cancel tool set it to today, and
' the search panel replaces it with a date range. ReadFolder, WriteText and WriteExcel each re-run
' whatever query holds at that moment, so an export always writes the view that was last set.
Imports System.Data.OleDb
Imports System.IO
Imports dao
Public Class frmSimTally
    Dim str As String, filename As String
    Dim query As String
    ''' <summary>
    ''' Ten slots (0 to 9), of which WriteText fills one per result column; the query returns seven
    ''' columns, so only 0 to 6 are used.
    ''' </summary>
    Dim a(9) As String
    Dim ext As String
    Dim i As Integer, j As Integer, k As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    Dim proc As Process

    Private Sub frmSimTally_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opening balance is the first SimBalance plus the first Amount, and Net is Total minus
        ' the summed successful amounts. For example, a first row of 900 and 100 gives an opening
        ' of 1000. A last balance of 400 then gives a total of 600, and successes summing to 550
        ' give a net of 50. Because WHERE already keeps only Success rows, the Iif always adds
        ' Amount.
        query = "SELECT channel, Format(CurTime,'Short Date') as [Date], first(SimBalance)+first(Amount)as [OpenBalance], last(SimBalance) as [LastBalance], first(SimBalance)+first(Amount)-last(SimBalance) as [Total Recharge],Sum(Amount) as SuccessAmount, first(SimBalance)+first(Amount)-last(SimBalance)- Sum(Iif ([Status]='Success',Amount ,0)) as [Net Amount] from rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and Status='Success' group by  Format (CurTime, 'Short Date') ,Channel"
        ReadFolder()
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
            Dim cmd As OleDbCommand
            Dim count = 0
            lsvinbox.View = View.Details
            ' Clear drops the columns as well as the items, which is why every call rebuilds all
            ' eight headers.
            lsvinbox.Clear()
            ' Item Text is never set, so this narrow first column stays empty. Field i of the
            ' reader lands in SubItems(i + 1), which puts the Net Amount field (index 6) in
            ' SubItems(7).
            CreateColumn("", 6)
            CreateColumn("Channel", 130)
            CreateColumn("Date", 130)
            CreateColumn("Opening Bal", 130)
            CreateColumn("Closing Bal", 130)
            CreateColumn("Total Amnt", 130)
            CreateColumn("Success Amnt", 130)
            CreateColumn("Net Amnt", 130)

            cmd = New OleDbCommand(query, con)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()

            While reader.Read()
                li = New ListViewItem
                li.Checked = False
                For i = 0 To reader.FieldCount - 1
                    ' A DBNull field turns into an empty string here and is shown as a single
                    ' space.
                    If reader(i).ToString() <> vbNullString Then
                        li.SubItems.Add(reader.Item(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                    If i = 6 And Not IsDBNull(reader(i)) Then
                        ' Positive net is blue, negative is red and zero is black; a null net stays blank.
                        If reader(i) > 0 Then
                            ' Without turning off the item-wide style, the subitem ForeColor would
                            ' be ignored.
                            li.UseItemStyleForSubItems = False
                            li.SubItems(7).ForeColor = Color.Blue
                        ElseIf reader(i) < 0 Then
                            li.UseItemStyleForSubItems = False
                            li.SubItems(7).ForeColor = Color.Red
                        Else
                            li.UseItemStyleForSubItems = False
                            li.SubItems(7).ForeColor = Color.Black
                        End If
                    End If

                Next
                lsvinbox.Items.Add(li)
                count += 1
            End While
            reader.Close()
            lblRecords.Text = count & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Setting the pickers to now may fire their ValueChanged handlers, which fill the text boxes.
    ''' The boxes are then cleared, so the panel always opens with empty dates.
    ''' </summary>
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        If Not Panel1.Visible Then
            dtpfrom.Value = Now()
            dtpto.Value = Now()
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtdtfrom.Focus()
            Panel1.Show()
            Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
        End If

    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        If txtdtfrom.Text = "" Or txtdtto.Text = "" Then
            MsgBox("Enter Date to Search.", , "Enter Details")
            Exit Sub
        ElseIf Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        Else
            ' The upper bound is the day after the to-date, so the whole last day is included. For
            ' example, a search from day 3 to day 5 becomes BETWEEN day 3 and day 6. Because
            ' BETWEEN is inclusive, a row stamped exactly at midnight of day 6 also matches.
            query = "SELECT channel, Format(CurTime,'Short Date') as [Date], first(SimBalance)+first(Amount)as [OpenBalance], last(SimBalance) as [LastBalance], first(SimBalance)+first(Amount)-last(SimBalance) as [Total Recharge],Sum(Amount) as SuccessAmount, first(SimBalance)+first(Amount)-last(SimBalance)- Sum(Iif ([Status]='Success',Amount ,0)) as [Net Amount] from rechargetable where CurTime between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "
            query = query & "and Status='Success' group by  Format (CurTime, 'Short Date') ,Channel"
            ReadFolder()
            ' The query is rebuilt and shown before the inputs are reset and the panel is hidden.
            SrchClear()
            Panel1.Hide()

        End If
    End Sub
    ''' <summary>
    ''' Resets the search inputs the same way as opening the panel does, so the picker handlers may
    ''' refill the boxes before Clear empties them.
    ''' </summary>
    Public Sub SrchClear()
        dtpfrom.Value = Now()
        dtpto.Value = Now()
        txtdtfrom.Clear()
        txtdtto.Clear()
        txtdtfrom.Focus()
    End Sub
    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        SrchClear()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ' Only hides the panel; the current query and list stay as they were.
        Panel1.Visible = False
    End Sub

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            ' A cancelled dialog leaves FileName empty, so nothing is exported.
            str = SaveFileDialog1.FileName
            ' WriteText and WriteExcel read the target path from this field, not from a parameter.
            filename = str
            If str <> "" Then
                Try
                    ' The extension is the text after the last dot. A name with no dot yields the
                    ' whole name and falls to "Invalid File Type". Only xls/xlsx records ext,
                    ' which WriteExcel uses to pick its template.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower()
                        WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        WriteText()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        ' CSV and TXT both get the same comma-separated output.
                        WriteText()
                    Else
                        MsgBox("Invalid File Type", , "Invalid Type")
                    End If
                Catch ex1 As Exception
                    MsgBox(ex1.ToString & vbNewLine & ex1.Message)
                End Try
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try
    End Sub
    Private Sub WriteText()
        Dim sw As New StreamWriter(filename)
        ' The seven header names line up with the seven query columns. Null fields become empty
        ' values between commas.
        sw.WriteLine("Channel,Date,Opening Bal,Closing Bal,Total Bal,Success Amount,Net Amount")
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand(query, con)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()

        While reader.Read()
            For i = 0 To reader.FieldCount - 1
                If reader(i).ToString() <> vbNullString Then
                    a(i) = CStr(reader.Item(i))
                Else
                    a(i) = ""
                End If
            Next
            ' Joins the fields with commas. This reuses the form-level str, overwriting the path
            ' that exporttool_Click stored there.
            str = a(0)
            For i = 1 To reader.FieldCount - 1
                str = str & "," & a(i)
            Next
            sw.WriteLine(str)
        End While
        reader.Close()
        sw.Close()
        MsgBox("Export Completed")
    End Sub
    ''' <summary>
    ''' Records the Excel process ids before starting Excel. It then copies the template over the
    ''' chosen file, fills it, saves and quits, and finally kills each process that
    ''' ExcelStartedSince returns for that snapshot.
    ''' </summary>
    Private Sub WriteExcel()
        Dim excelBefore As Integer() = ExcelIds()
        Dim xlapp As New Microsoft.Office.Interop.Excel.Application
        Try
            Dim DirPath As String 'This Variable is For Storing the Path
            If ext = "xlsx" Then
                DirPath = AppPath & "\Excel\DummySimTally.xlsx"
            Else
                DirPath = AppPath & "\Excel\DummySimTally.xls"
            End If


            Dim fi As New System.IO.FileInfo(DirPath)
            ' CopyTo with overwrite True replaces any existing file at the chosen path with the
            ' template.
            fi.CopyTo(filename, True)

            Dim xlbook As Microsoft.Office.Interop.Excel.Workbook
            Dim xlsheet As Microsoft.Office.Interop.Excel.Worksheet

            xlbook = xlapp.Workbooks.Open(filename)
            xlsheet = xlbook.ActiveSheet()

            If query <> "" Then

                Dim cmd As OleDbCommand
                cmd = New OleDbCommand(query, con)
                Dim reader As OleDbDataReader = cmd.ExecuteReader()

                ' Rows start at sheet row 2, leaving row 1 as the template has it.
                k = 2
                While reader.Read()
                    ' Column letters come from Chr(65 + offset), so fields 0 to 6 go to A through
                    ' G. For example, the third record writes A4 to G4.
                    j = 65
                    For i = 0 To 6
                        xlsheet.Range(Chr(j) & k).Value = reader(i)
                        j += 1
                    Next
                    k += 1
                End While

                reader.Close()

                xlbook.Save()
                xlbook.Close()
                ' Quit and the dropped references come first, then any Excel process newer than
                ' the snapshot is killed.
                xlapp.Quit()
                xlsheet = Nothing
                xlbook = Nothing
                xlapp = Nothing

                MsgBox("Export Completed")

                Dim prs() As Process   'get from processes only the desired process
                prs = ExcelStartedSince(excelBefore)
                For count As Integer = 0 To prs.Length - 1 'kill processes one by one
                    proc = prs(count)
                    proc.Kill()
                Next
            Else
                MsgBox("No Data To Export")
                Dim prs() As Process   'get from processes only the desired process

                ' This branch also kills the Excel started above, even though no workbook was
                ' opened.
                prs = ExcelStartedSince(excelBefore)
                For count As Integer = 0 To prs.Length - 1 'kill processes one by one
                    proc = prs(count)
                    proc.Kill()
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try
    End Sub


    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores today's tally after a search and reloads the list.
        query = "SELECT channel, Format(CurTime,'Short Date') as [Date], first(SimBalance)+first(Amount)as [OpenBalance], last(SimBalance) as [LastBalance], first(SimBalance)+first(Amount)-last(SimBalance) as [Total Recharge],Sum(Amount) as SuccessAmount, first(SimBalance)+first(Amount)-last(SimBalance)- Sum(Iif ([Status]='Success',Amount ,0)) as [Net Amount] from rechargetable where Format (CurTime, 'Short Date') ='" & Now.Date & "' and Status='Success' group by  Format (CurTime, 'Short Date') ,Channel"
        ReadFolder()
    End Sub



    ''' <summary>
    ''' Handles CloseUp, ValueChanged and DropDown so that the text box always mirrors the picked
    ''' date as a short date string, which cmdsearch_Click then checks with IsDate and converts with
    ''' CDate.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

End Class

' Shows recharge amounts from rechargetable, totalled per channel and day and split into one
' column per status, with a second list holding a single row of totals across all channels. On
' load and on cancel, both views cover today's date. A search rebuilds both SQL strings with a
' date range and an optional user name as "?" markers, and fills the matching parameter lists.
' ReadFolder and ReadFolderLsvTally run whatever query and list are current, and export reruns the
' same query into a text file or a copy of an Excel template. Each query string and its parameter
' list are form-level state that must change together, since OleDb binds "?" markers by position.
Imports System.IO
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Public Class frmDailyUsageDateWise
    ''' <summary>
    ''' str is reused for the chosen save path and for each row's text in WriteText; filename keeps
    ''' the path for the writers.
    ''' </summary>
    Dim str, filename As String
    Dim query As String
    Dim LiQueryTally As String
    ''' <summary>
    ''' Holds one row's field values in WriteText; the query returns seven fields, so slots 0 to 6
    ''' are used.
    ''' </summary>
    Dim a(9) As String
    Dim ext As String
    ''' <summary>
    ''' Loop counters shared by several methods; j and k carry the column code and row number in
    ''' WriteExcel.
    ''' </summary>
    Dim i, j, k As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    Dim LiTally As ListViewItem
    Dim com As OleDbCommand
    ''' <summary>
    ''' One reader shared by every query method; each closes it before another command opens a new
    ''' one on the same connection.
    ''' </summary>
    Dim dr As OleDbDataReader
    ''' <summary>
    ''' Values for the "?" markers in query, in marker order; empty while the query embeds today's
    ''' date as text.
    ''' </summary>
    Dim queryParams As New List(Of Object)
    Dim tallyParams As New List(Of Object)

    Private Sub frmDailyUsageDateWise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today's date is written into the SQL text rather than bound, so the still-empty
        ' parameter lists add nothing.
        query = "SELECT channel, Format(CurTime,'Short Date') as [Date],Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" + Now.Date + "' group by Channel,Format(CurTime,'Short Date')"
        ' The inner select groups per channel like query, and the outer select sums those columns
        ' into one row of five totals; with no matching records the sums come back null and show
        ' as blank cells.
        LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from(SELECT channel,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" + Now.Date + "' group by Channel,Format(CurTime,'Short Date'))"
        ReadFolder()
        ReadFolderLsvTally()
    End Sub

    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub CreateLsvTally(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvtally.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' OleDb ignores parameter names and binds by position, so values are added in list order; an
    ''' empty list adds nothing.
    ''' </summary>
    Private Sub AddParams(ByVal cmd As OleDbCommand, ByVal values As List(Of Object))
        For Each v As Object In values
            ' Dates get an explicit Date type, while other values let AddWithValue infer theirs.
            If TypeOf v Is Date Then
                cmd.Parameters.Add("?", OleDbType.Date).Value = v
            Else
                cmd.Parameters.AddWithValue("?", v)
            End If
        Next
    End Sub

    Private Sub ReadFolderLsvTally()
        Try
            lsvtally.View = View.Details
            ' Clear removes the columns as well as the items, so rebuilding them here keeps
            ' headers from piling up on repeat calls.
            lsvtally.Clear()

            ' A new ListViewItem's own text fills the first column and stays empty, so field i
            ' lands in column i+1; this narrow spacer keeps each total under its header.
            CreateLsvTally("", 5)
            CreateLsvTally("Pending", 100)
            CreateLsvTally("InProcess", 100)
            CreateLsvTally("Timeout", 100)
            CreateLsvTally("Success", 100)
            CreateLsvTally("Failed", 100)

            com = New OleDbCommand(LiQueryTally, con)
            AddParams(com, tallyParams)
            dr = com.ExecuteReader()

            While dr.Read()
                LiTally = New ListViewItem()
                LiTally.Checked = False
                For i = 0 To dr.FieldCount - 1
                    ' DBNull converts to empty text, and VB compares a string with Nothing as with
                    ' "", so null or empty fields get a single space.
                    If (dr(i).ToString() <> Nothing) Then
                        LiTally.SubItems.Add(dr(i))
                    Else
                        LiTally.SubItems.Add(" ")
                    End If
                Next
                lsvtally.Items.Add(LiTally)
            End While

            dr.Close()

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, , "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Runs query and adds one row per channel and day; for example, two channels active on each of
    ''' three days give six rows and "6 Record(s)".
    ''' </summary>
    Private Sub ReadFolder()
        Try
            Dim count = 0
            lsvinbox.View = View.Details
            lsvinbox.Clear()

            CreateColumn("", 6)
            CreateColumn("Channel", 70)
            CreateColumn("Date", 100)
            CreateColumn("Pending", 100)
            CreateColumn("InProcess", 100)
            CreateColumn("Timeout", 100)
            CreateColumn("Success", 100)
            CreateColumn("Failed", 100)

            com = New OleDbCommand(query, con)
            AddParams(com, queryParams)
            dr = com.ExecuteReader()

            While dr.Read()
                li = New ListViewItem()
                li.Checked = False
                For i = 0 To dr.FieldCount - 1
                    If (dr(i).ToString() <> Nothing) Then
                        li.SubItems.Add(dr(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                Next
                lsvinbox.Items.Add(li)
                count += 1
            End While

            dr.Close()
            lblRecords.Text = count & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, , "Error")
        End Try
    End Sub


    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' The reset runs only when the panel is hidden, so clicking again while it is open keeps
        ' what was typed.
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            ' Setting the pickers first fires their ValueChanged handlers, which fill the text
            ' boxes; clearing afterwards leaves them empty until a date is picked or typed.
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtuname.Clear()
            txtdtfrom.Focus()
            Panel1.Show()
            Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
        End If
    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' Only the text boxes are checked and used. The pickers reach the search only through
        ' their CloseUp/ValueChanged handlers.
        If Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter Date to Search.", , "Enter Details")
            Exit Sub
        End If
        ' The date range and optional user name are bound through "?" markers, and both queries
        ' are left open so the user filter and group by can be appended.
        query = "SELECT channel, Format(CurTime,'Short Date') as [Date],Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where CurTime between ? and  ? "
        LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from (SELECT channel,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where CurTime between ? and  ? "
        ' CDate of a date-only text gives midnight, so the upper bound is the start of the day
        ' after "to": from 01/03 to 05/03 binds 01/03 00:00 and 06/03 00:00, so records during
        ' 05/03 are included.
        queryParams = New List(Of Object) From {CDate(txtdtfrom.Text), DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))}
        ' Copied before the user name is added, then the name is appended to both lists, so each
        ' matches its markers: two dates, then the name.
        tallyParams = New List(Of Object)(queryParams)
        If txtuname.Text <> "" Then
            query += " and Username = ? "
            LiQueryTally += "and UserName=? "
            queryParams.Add(txtuname.Text)
            tallyParams.Add(txtuname.Text)
        End If
        query += "group by Channel,Format(CurTime,'Short Date')"
        ' The extra ")" closes the subquery opened after "from".
        LiQueryTally += "group by Channel,Format(CurTime,'Short Date'))"
        ReadFolder()
        ReadFolderLsvTally()
        ' The inputs are cleared, but query and the parameter lists stay set, so a later export
        ' uses this search.
        SrchClear()
        Panel1.Hide()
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
        Panel1.Visible = False
    End Sub

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            ' Resetting the name means a cancelled dialog leaves it empty and the export stops.
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str
            If str = "" Then Exit Sub
            Try
                ' The extension is the text after the last dot, lowercased; with no dot
                ' LastIndexOf gives -1, so the whole name is compared and ends as an invalid type.
                ' ext is set only here and picks WriteExcel's template.
                If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                    ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                    WriteExcel()
                ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                    WriteText()
                ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                    ' CSV and text exports share one comma-separated format.
                    WriteText()
                Else
                    MsgBox("Invalid File Type", , "Invalid Type")
                    Return
                End If
            Catch exInner As Exception
                MsgBox(exInner.ToString + vbCrLf + exInner.Message)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, , "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reruns query with queryParams, so the file follows the same filter as the list view, writing
    ''' a header and then each row's fields joined by commas in column order.
    ''' </summary>
    Private Sub WriteText()
        Dim objTextStream As StreamWriter
        ' StreamWriter replaces any existing file at this path.
        objTextStream = New StreamWriter(filename)
        objTextStream.WriteLine("Channel,Date,Pending,InProcess,Timeout,Success,Failed")
        com = New OleDbCommand(query, con)
        AddParams(com, queryParams)
        dr = com.ExecuteReader()
        While dr.Read()
            For i = 0 To dr.FieldCount - 1
                If (dr(i).ToString() <> Nothing) Then
                    a(i) = CStr(dr(i))
                Else
                    a(i) = ""
                End If
            Next
            str = a(0)
            For i = 1 To dr.FieldCount - 1
                str = str & "," & a(i)
            Next
            objTextStream.WriteLine(str)
        End While
        dr.Close()
        objTextStream.Close()
        MsgBox("Export Completed")
    End Sub

    Private Sub WriteExcel()
        ' Taken before this method creates its Excel Application, so ExcelStartedSince can be
        ' compared against it at the end.
        Dim excelBefore As Integer() = ExcelIds()
        Dim oExcel As New Excel.Application
        Try
            Dim path As String
            If ext = "xlsx" Then
                path = AppPath & "\Excel\DummyDailyUsageDateWise.xlsx"
            Else
                path = AppPath & "\Excel\DummyDailyUsageDateWise.xls"
            End If
            Dim f = New FileInfo(path)
            ' The template is copied over the chosen path and the copy is filled, leaving the
            ' template itself unchanged.
            f.CopyTo(filename, True)
            Dim obook As Excel.Workbook = oExcel.Workbooks.Open(filename)
            Dim oSheet As Excel.Worksheet = obook.ActiveSheet
            If query <> "" Then
                com = New OleDbCommand(query, con)
                AddParams(com, queryParams)
                dr = com.ExecuteReader()
                ' Data starts at row 2, leaving row 1 as the template has it.
                k = 2
                While dr.Read()
                    ' 65 is the character code of "A", so fields 0 to 6 go to columns A to G; the
                    ' second data row, k = 3, fills A3 to G3.
                    j = 65
                    For i = 0 To 6
                        oSheet.Range(Chr(j) & k).Value = dr(i)
                        j = j + 1
                    Next i
                    k = k + 1
                End While
                dr.Close()
                ' The workbook is saved and Excel quit before the leftover processes are killed,
                ' so the written data is already on disk.
                obook.Save()
                obook.Close()
                oExcel.Quit()
                oSheet = Nothing
                obook = Nothing
                oExcel = Nothing
                MsgBox("Export Completed")
                ' Kills the processes ExcelStartedSince returns for the snapshot taken before
                ' Excel was started here.
                Dim procs As Process() = ExcelStartedSince(excelBefore)
                For Each proc As Process In procs
                    proc.Kill()
                Next
            Else
                MsgBox("No Data To Export")
                Dim procs As Process() = ExcelStartedSince(excelBefore)
                For Each proc As Process In procs
                    proc.Kill()
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message + Chr(13) + ex.StackTrace, , "Error")
        End Try
    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores the same today-only queries as the load handler, so both lists and later
        ' exports go back to the current day.
        query = "SELECT channel, Format(CurTime,'Short Date') as [Date],Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" + Now.Date + "' group by Channel,Format(CurTime,'Short Date')"
        LiQueryTally = "select sum([Pending]),sum([InProcess]),sum([Timeout]),sum([Success]),sum([Failed]) from(SELECT channel,Sum ( Iif ([Status]='Pending',Amount ,0)) as [Pending],Sum ( Iif ([Status]='InProcess',Amount ,0)) as [InProcess],Sum ( Iif ([Status]='Timeout',Amount ,0)) as [Timeout],Sum ( Iif ([Status]='Success',Amount ,0)) as [Success],Sum ( Iif ([Status]='Failed',Amount ,0)) as [Failed] from rechargetable where Format (CurTime, 'Short Date') ='" + Now.Date + "' group by Channel,Format(CurTime,'Short Date'))"
        ' The restored queries have no "?" markers, so the search parameters must be dropped to avoid
        ' binding stale values.
        queryParams.Clear()
        tallyParams.Clear()
        ReadFolder()
        ReadFolderLsvTally()
    End Sub

    ''' <summary>
    ''' DropDown is handled too, so opening the calendar fills the text box with the shown date even
    ''' when no other date is chosen.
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

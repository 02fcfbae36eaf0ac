''' <summary>
''' Shows a per-day account statement from the dailystatement table in the lsvinbox list, optionally
''' filtered by user name and a date range, and exports the same rows to text/CSV or to an Excel
''' copy of a template. The query string is built once by Load or by the search panel, and
''' ReadFolder, WriteText and WriteExcel all re-run that same stored query, so an export always
''' matches the last statement shown. ReadFolder1 shows the range totals from AmntQuery, which only
''' the search button builds. The shared command and reader fields are reused by every method, so
''' each reader is closed before the next command runs on the shared connection. Highlight runs
''' after each load and marks days whose stored closing balance differs from the one recomputed from
''' the day's transactions.
''' </summary>
Public Class frmDailyStatement
    Dim str As String
    Dim filename As String
    Dim query As String
    Dim AmntQuery As String
    ''' <summary>
    ''' Holds one result row for WriteText: indexes 0 to 10 give 11 slots, one for each of the 11
    ''' fields the statement query returns.
    ''' </summary>
    Dim a(10) As String
    ''' <summary>
    ''' Lowercase extension of the chosen export file, set only for xls or xlsx so WriteExcel can
    ''' pick the matching template.
    ''' </summary>
    Dim ext As String
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    Dim li1 As ListViewItem
    Dim proc As Process
    ''' <summary>
    ''' Shared by ReadFolder, ReadFolder1, WriteText and WriteExcel; each replaces it with a new
    ''' command before running.
    ''' </summary>
    Private com As OleDb.OleDbCommand
    Private com1 As OleDb.OleDbCommand
    Private dr As OleDb.OleDbDataReader
    Private dr1 As OleDb.OleDbDataReader

    ''' <summary>
    ''' The query groups rows by the short-date text, takes the first opening balance and the last
    ''' closing balance of each day, and sums Amnt for each TransType/Type pair. Actual Closing is
    ''' opening minus recharge, plus payment in, minus payment out, and so on for revert and refund.
    ''' For example, opening 1000, recharge 200 and payment in 500 give 1300.
    ''' </summary>
    Private Sub frmDailyStatement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If StatementUserName <> "" Then
            ' The window covers the last 30 days through tomorrow, computed from Now. The name is
            ' quote-doubled so a name like O'Neil stays a single SQL string.
            query = "SELECT  Format (Date, 'Short Date') as [Date Wise], first(OpeningBalance) as OpenBalance,Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) as [Recharge (-)] ,sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) as [PayMent (+)] ,sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) as [Payment(-)],sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) as [Revert(+)],sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 )) as [Revert(-)], sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) as [Refund(+)],sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Refund(-)] ,last(ClosingBalance)as CloseBalance,first(OpeningBalance) - Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) + sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) + sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 ))  + sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) - sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Actual Closing] from dailystatement where Name='" & Replace(StatementUserName, "'", "''") & "' and Date between #" & JetDate(DateAdd(DateInterval.Day, 1, Now)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, -30, Now)) & "# group by Format (Date, 'Short Date')"
            query = query + " order by format(Date,'Short Date') desc"
            ' Cleared after use so the next opening of the form, unless the caller sets it again,
            ' shows every user.
            StatementUserName = ""

        Else
            query = "SELECT  Format (Date, 'Short Date') as [Date Wise], first(OpeningBalance) as OpenBalance,Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) as [Recharge (-)] ,sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) as [PayMent (+)] ,sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) as [Payment(-)],sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) as [Revert(+)],sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 )) as [Revert(-)], sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) as [Refund(+)],sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Refund(-)] ,last(ClosingBalance)as CloseBalance,first(OpeningBalance) - Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) + sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) + sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 ))  + sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) - sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Actual Closing] from dailystatement where  Date between #" & JetDate(DateAdd(DateInterval.Day, 1, Now)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, -30, Now)) & "# group by Format (Date, 'Short Date')"
            query = query + " order by format(Date,'Short Date') desc"
        End If
        ' Panels start hidden; the search panel is shown only from serachtool.
        ReadFolder()
        Panel1.Hide()
        Panel2.Hide()
    End Sub

    ''' <summary>
    ''' CreateColumn and CreateColumn1 differ only in the target list; the shared col field is
    ''' replaced on each call.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub
    Private Sub CreateColumn1(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvtally.Columns.Add(col)
    End Sub
    ''' <summary>
    ''' Rebuilds the statement list from scratch. The 5-wide blank first column exists because each
    ''' item is created with no text, so query field 0 lands in SubItem 1 under "Date". Field 9
    ''' (CloseBalance) lands in SubItem 10 and field 10 (Actual Closing) in SubItem 11, which
    ''' Highlight relies on.
    ''' </summary>
    Private Sub ReadFolder()
        Try
            Dim rowCount = 0
            lsvinbox.View = View.Details
            lsvinbox.Clear()
            CreateColumn("", 5)
            CreateColumn("Date", 90)
            CreateColumn("Opening Balance", 90)
            CreateColumn("ReCharge(-)", 90)
            CreateColumn("PaymentIn(+)", 90)
            CreateColumn("PaymentOut(-)", 90)
            CreateColumn("RevertIn(+)", 90)
            CreateColumn("RevertOut(-)", 90)
            CreateColumn("RefundIn(+)", 90)
            CreateColumn("RefundOut(-)", 90)
            CreateColumn("Closing Balance", 90)
            CreateColumn("Actual Closing Balance", 90)
            com = New OleDb.OleDbCommand(query, con)
            dr = com.ExecuteReader()
            Do While dr.Read()
                li = New ListViewItem
                li.Checked = False
                For i = 0 To dr.FieldCount() - 1
                    ' A DBNull field gives an empty ToString, which compares equal to
                    ' vbNullString, so null amounts are shown as a single space.
                    If (dr.Item(i).ToString <> vbNullString) Then
                        li.SubItems.Add(dr.Item(i))
                    Else
                        li.SubItems.Add(" ")
                    End If
                Next
                lsvinbox.Items.Add(li)
                rowCount += 1
            Loop
            dr.Close()
            lblRecords.Text = rowCount & " Record(s)"
            ' Highlight runs inside the Try, so a balance text that cannot be converted is
            ' reported by the same error box.
            Highlight()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Fills lsvtally with the one row of range totals from AmntQuery, again offset by a blank
    ''' first column. It is called only after cmdsearch has built AmntQuery.
    ''' </summary>
    Private Sub ReadFolder1()
        Try
            lsvtally.View = View.Details
            lsvtally.Clear()
            CreateColumn1("", 5)
            CreateColumn1("ReCharge(-)", 90)
            CreateColumn1("PaymentIn(+)", 90)
            CreateColumn1("PaymentOut(-)", 90)
            CreateColumn1("RevertIn(+)", 90)
            CreateColumn1("RevertOut(-)", 90)
            CreateColumn1("RefundIn(+)", 90)
            CreateColumn1("RefundOut(-)", 90)
            com = New OleDb.OleDbCommand(AmntQuery, con)
            dr = com.ExecuteReader()
            Do While dr.Read()
                li1 = New ListViewItem
                li1.Checked = False
                For i = 0 To dr.FieldCount() - 1
                    If (dr.Item(i).ToString <> vbNullString) Then
                        li1.SubItems.Add(dr.Item(i))
                    Else
                        li1.SubItems.Add(" ")
                    End If
                Next
                lsvtally.Items.Add(li1)
            Loop
            dr.Close()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' The fields are reset only when the panel is not already open, so clicking again keeps
        ' the half-filled search.
        If Panel1.Visible = False Then
            dtpfrom.Value = Now
            dtpto.Value = Now
            txtdtfrom.Clear()
            txtdtto.Clear()
            txtuname.Clear()
            txtmobile.Clear()
            txtdtfrom.Focus()
            Panel1.Show()
            Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
        End If
    End Sub


    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' Both date boxes are required, and both must parse as dates before any query is built.
        If txtdtfrom.Text = "" Or txtdtto.Text = "" Then
            MsgBox("Enter Date to Search.", MsgBoxStyle.OkOnly, "Enter Details")
        ElseIf Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", MsgBoxStyle.OkOnly, "Enter Details")
        Else
            ' The from date has any "#" stripped because "#" delimits Jet date literals in the
            ' SQL. The to date is moved one day forward so entries later in the final day still
            ' fall inside BETWEEN. For example, a to date of 5 Jan gives an upper bound of 6 Jan.
            query = "SELECT  Format (Date, 'Short Date') as [Date Wise], first(OpeningBalance) as OpenBalance,Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) as [Recharge (-)] ,sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) as [PayMent (+)] ,sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) as [Payment(-)],sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) as [Revert(+)],sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 )) as [Revert(-)], sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) as [Refund(+)],sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Refund(-)] ,last(ClosingBalance)as CloseBalance,first(OpeningBalance) - Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) + sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) + sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) - sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 ))  + sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) - sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Actual Closing] from dailystatement where Name='" & Replace(txtuname.Text, "'", "''") & "' and Date between #" & JetDate(CDate(Replace(txtdtfrom.Text, "#", ""))) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# group by Format (Date, 'Short Date')"
            query = query + " order by format(Date,'Short Date') desc"
            ' Wraps the same per-day grouping in an outer query that sums each daily column,
            ' giving one row of totals for the whole range and name.
            AmntQuery = "select sum([Recharge (-)]) as [Recharge M], sum([Payment (+)])  as [Payment P] , sum([Payment(-)]) as [Payment M],sum ([Revert(+)]) as [Revert P] ,sum([Revert(-)]) as [Revert M] , sum([Refund(+)]) as [Refund P],sum([Refund(-)]) as [Refund M] from (SELECT  Sum ( Iif ([TransType]='Dr' and [Type]='Recharge' ,[Amnt],0)) as [Recharge (-)] ,sum (Iif ( [TransType]='Cr' and [Type]='Balance',[Amnt],0)) as [PayMent (+)] ,sum (Iif ([TransType]='Dr' and [Type]='Balance',[Amnt],0)) as [Payment(-)],sum (Iif ([TransType]='Cr' and [Type]='Revert',[Amnt],0)) as [Revert(+)],sum (Iif ([TransType]='Dr' and [Type]='Revert',[Amnt],0 )) as [Revert(-)], sum ( Iif ( [TransType]='Cr' and [Type]='Refund',[Amnt],0 )) as [Refund(+)],sum (Iif ([TransType]='Dr' and [Type]='Refund',[Amnt],0)) as [Refund(-)] from dailystatement where Name='" & Replace(txtuname.Text, "'", "''") & "' and Date between #" & JetDate(CDate(Replace(txtdtfrom.Text, "#", ""))) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# group by Format (Date, 'Short Date'))"
            ' The list is refilled first, then the totals, and only then is the search form
            ' cleared and hidden.
            ReadFolder()
            ReadFolder1()
            SrchClear()
            Panel1.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Any pick in the calendar, including opening its drop-down, copies that date into the text
    ''' box that the search reads.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub txtmobile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.Leave
        ' OleDb binds "?" by position, not by the "@MobileNo" name, so parameter order is what
        ' matters here.
        com1 = New OleDb.OleDbCommand("select UName from Userinfo where MobileNo=?", con)
        com1.Parameters.AddWithValue("@MobileNo", txtmobile.Text)
        dr1 = com1.ExecuteReader()
        ' Only the first matching user's name is used; if no user has that number, txtuname keeps
        ' whatever was typed.
        If dr1.Read() Then
            txtuname.Text = dr1.GetString(0)
        End If
        dr1.Close()
    End Sub

    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        SrchClear()
    End Sub
    ''' <summary>
    ''' Setting the pickers to Now can fire ValueChanged, which writes today's date into the text
    ''' boxes, so the Clear calls must come after those assignments to leave the boxes empty.
    ''' </summary>
    Public Sub SrchClear()
        dtpfrom.Value = Now
        dtpto.Value = Now
        txtdtfrom.Clear()
        txtdtto.Clear()
        txtmobile.Clear()
        txtuname.Clear()
        txtdtfrom.Focus()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Panel1.Visible = False
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            ' A cancelled dialog leaves FileName empty, so nothing is written. filename keeps the
            ' path because str is reused later by WriteText.
            str = SaveFileDialog1.FileName
            filename = str
            If str <> "" Then
                Try
                    ' The extension is whatever follows the last dot; a name without a dot makes
                    ' LastIndexOf return -1 and compares the whole name, which ends in the
                    ' invalid-type message.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                        WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        ' Both txt and csv get the same comma-separated output.
                        WriteText()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        WriteText()
                    Else
                        MsgBox("Invalid File Type", MsgBoxStyle.OkOnly, "Invalid Type")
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
    ''' Re-runs the stored statement query rather than reading the list, writing a header and then
    ''' one line per day. Nulls become empty fields, and values are joined with commas exactly as
    ''' their text appears.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As New IO.StreamWriter(filename)
        sw.WriteLine("Date,Opening Balance,ReCharge(-),PaymentIn(+),PaymentOut(-),RevertIn(+),RevertOut(-),RefundIn(+),RefundOut(-),Closing Balance,Actual Closing Balance")
        com = New OleDb.OleDbCommand(query, con)
        dr = com.ExecuteReader()
        Do While dr.Read()
            For i = 0 To dr.FieldCount() - 1
                If Not dr.Item(i).ToString = vbNullString Then
                    a(i) = dr.Item(i)
                Else
                    a(i) = ""
                End If
            Next
            str = a(0)
            For i = 1 To dr.FieldCount() - 1
                str = str + "," + a(i)
            Next
            sw.WriteLine(str)
        Loop
        dr.Close()
        sw.Close()
        MsgBox("Export Completed")
    End Sub
    ''' <summary>
    ''' Excel processes already running are captured before the Application is created. After
    ''' saving, every process that ExcelStartedSince returns for that snapshot is killed, so the
    ''' instance started here is closed even if Quit leaves it running.
    ''' </summary>
    Private Sub WriteExcel()
        Dim excelBefore As Integer() = ExcelIds()
        Dim objApp As New Microsoft.Office.Interop.Excel.Application
        Try
            Dim workpath As String
            If ext = "xlsx" Then
                workpath = AppPath + "\Excel\DummyDailyStatement.xlsx"
            Else
                workpath = AppPath + "\Excel\DummyDailyStatement.xls"
            End If
            Dim f As New IO.FileInfo(workpath)
            ' The chosen file is overwritten by a copy of the template matching the extension, and
            ' the data is written into that copy.
            f.CopyTo(filename, True)

            Dim ObjBooks As Microsoft.Office.Interop.Excel.Workbook = objApp.Workbooks.Open(filename)
            Dim objSheet As Microsoft.Office.Interop.Excel.Worksheet = ObjBooks.ActiveSheet
            If query <> "" Then
                com = New OleDb.OleDbCommand(query, con)
                dr = com.ExecuteReader()
                k = 2
                Do While dr.Read()
                    ' Chr(65) is "A", so fields 0 to 9 fill columns A to J of row k, starting at
                    ' row 2. For example, the first day's CloseBalance goes to J2.
                    j = 65
                    For i = 0 To 9
                        objSheet.Range(Chr(j) & k).Value = dr.Item(i)
                        j += 1
                    Next
                    k += 1
                Loop
                dr.Close()
                ObjBooks.Save()
                ObjBooks.Close()
                objApp.Quit()
                objSheet = Nothing
                ObjBooks = Nothing
                objApp = Nothing
                MsgBox("Export Completed")

                Dim processes As Process() = ExcelStartedSince(excelBefore)

                For Each proc In processes
                    proc.Kill()
                Next
            Else
                MsgBox("No Data To Export")
                Dim processes As Process() = ExcelStartedSince(excelBefore)

                For Each proc In processes
                    proc.Kill()
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' The Integer conversion of each text rounds fractional amounts before comparing. For example,
    ''' opening 1000 with a recharge of 200 gives an Actual Closing of 800; a stored CloseBalance of
    ''' 750 turns that row Firebrick.
    ''' </summary>
    Private Sub Highlight()
        Dim ClosingBalance, ActualClosingBalance As Integer
        For i = 0 To lsvinbox.Items.Count - 1
            li = lsvinbox.Items(i)
            ClosingBalance = li.SubItems(10).Text
            ActualClosingBalance = li.SubItems(11).Text
            If ClosingBalance <> ActualClosingBalance Then
                li.BackColor = Color.Firebrick
            End If
        Next
    End Sub
End Class

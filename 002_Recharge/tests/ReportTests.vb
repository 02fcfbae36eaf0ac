Imports System.Reflection
Imports NPOI.SS.UserModel

''' <summary>
''' What the report, coupon, backup and delete tests share: the rows a list shows, and the rows of an exported file.
''' </summary>
Module ReportHelp
    ''' <summary>A control of a form by its name (for the few that a designer keeps private).</summary>
    Public Function Box(ByVal form As Form, ByVal name As String) As Control
        ' Single throws when no control has the name, or when more than one does.
        Return form.Controls.Find(name, True).Single()
    End Function

    ''' <summary>The first row of a query on the program's connection, each field as text.</summary>
    Public Function Fields(ByVal sql As String) As String()
        ' Take(1) keeps the first row only. A query with no rows gives an empty array.
        Return Rows(sql).Take(1).SelectMany(Function(r) r.Select(Function(v) v.ToString())).ToArray()
    End Function

    ''' <summary>The cells of each list row after the blank first column, as shown.</summary>
    Public Function ListRows(ByVal list As ListView) As List(Of String())
        ' Skip(1) drops the first subitem. Each cell goes through Cell so list dates compare equal
        ' to file dates.
        Return list.Items.Cast(Of ListViewItem)().Select(Function(li) li.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) Cell(s.Text)).ToArray()).ToList()
    End Function

    ''' <summary>An exported file's rows after its header row, read as a spreadsheet (NPOI) or as text.</summary>
    Public Function FileRows(ByVal path As String) As List(Of String())
        Dim all As New List(Of String())
        ' Both extensions go through TextFieldParser with quoted fields, so a cell such as "du, a"
        ' stays one field in .txt files too.
        If path.EndsWith(".csv") Or path.EndsWith(".txt") Then
            Using csv As New FileIO.TextFieldParser(path) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}
                While Not csv.EndOfData
                    all.Add(csv.ReadFields().Select(AddressOf Cell).ToArray())
                End While
            End Using
        Else
            Using file = IO.File.OpenRead(path)
                ' Only the first sheet is read. DataFormatter gives each cell the text Excel would
                ' display.
                Dim sheet = WorkbookFactory.Create(file).GetSheetAt(0)
                Dim show As New DataFormatter()
                For r = 0 To sheet.LastRowNum
                    Dim row = sheet.GetRow(r)
                    ' LastCellNum is one past the last cell index, so every column is visited.
                    ' Undefined cells become "".
                    all.Add(Enumerable.Range(0, row.LastCellNum).Select(Function(c) Cell(If(row.GetCell(c) Is Nothing, "", show.FormatCellValue(row.GetCell(c))))).ToArray())
                Next
            End Using
        End If
        ' The header row is dropped for both kinds, matching ListRows, which has none.
        Return all.Skip(1).ToList()
    End Function

    ''' <summary>Starts a process named EXCEL, as a spreadsheet the user has open elsewhere; the caller ends it.</summary>
    Public Function OtherExcel() As Diagnostics.Process
        ' A copy of /bin/sleep named EXCEL gives a process by that name. The copy is made once and
        ' reused, and the argument 600 keeps the process alive for ten minutes unless it is
        ' killed.
        Dim exe = IO.Path.Combine(IO.Path.GetTempPath(), "EXCEL")
        If Not IO.File.Exists(exe) Then IO.File.Copy("/bin/sleep", exe)
        Return Diagnostics.Process.Start(exe, "600")
    End Function

    ''' <summary>A cell to compare: dates in one form (a list shows 09:00, Excel 9:00), blanks as "".</summary>
    Private Function Cell(ByVal s As String) As String
        Dim d As Date
        ' Only text with a slash that parses as a date is rewritten to the "s" form. For example,
        ' "04/03/2025 09:00" and "04/03/2025 9:00:00" end up identical. Everything else is just
        ' trimmed.
        If s.Contains("/") AndAlso Date.TryParse(s, d) Then Return d.ToString("s")
        Return s.Trim()
    End Function

    ''' <summary>
    ''' Runs a report's export (the routines its Export button calls after the file dialog) into a file
    ''' of each kind, and checks every file holds the rows the list shows, the first n cells of each.
    ''' </summary>
    Public Sub ExportsMatch(ByVal form As Object, ByVal list As ListView, ByVal n As Integer)
        ' Each list row becomes its first n cells joined by "|", the form each file row is
        ' compared in.
        Dim shown = ListRows(list).Select(Function(r) String.Join("|", r.Take(n))).ToList()
        Assert.NotEmpty(shown)
        ' The EXCEL process runs through all four exports, none of which may depend on it being
        ' absent.
        Dim other = OtherExcel()
        Try
            ' Each kind writes to a temp path named after the form's type, for example
            ' frmDailyStatementExport.csv, which the daily statement test reads back afterwards.
            For Each ext In {"csv", "txt", "xls", "xlsx"}
                Dim path = IO.Path.Combine(IO.Path.GetTempPath(), form.GetType().Name & "Export." & ext)
                ' Deleting first means the file read below can only come from this export.
                IO.File.Delete(path)
                ' filename and ext are the fields the export routines read; they are set here
                ' instead of by the file dialog.
                SetField(form, "filename", path)
                SetField(form, "ext", ext)
                ' xls and xlsx go through WriteExcel; csv and txt go through WriteText.
                Invoke(form, If(ext.StartsWith("xls"), "WriteExcel", "WriteText"))
                Assert.Equal(shown, FileRows(path).Select(Function(r) String.Join("|", r.Take(n))).ToList())
            Next
            ' False here means the EXCEL process outlived every export.
            Assert.False(other.WaitForExit(500))
        Finally
            ' Runs even when an assert failed, so the sleep process never outlives the test.
            If Not other.HasExited Then other.Kill()
        End Try
        ' Each of the four exports shows exactly one "Export Completed".
        Assert.Equal("Export Completed | Export Completed | Export Completed | Export Completed", Answered())
    End Sub
End Module

''' <summary>
''' The report screens, opened from the main window's Reports menu on rows of their own.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Hides VB's Today inside this class. It is fixed once, so inserted times and expected dates
    ''' share one day across all tests.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Now.Date

    ''' <summary>A day as ListRows gives it.</summary>
    Private Shared Function Iso(ByVal d As Date) As String
        ' Gives the form Cell produces for a parsed date; for example, 4 March 2025 becomes
        ' 2025-03-04T00:00:00.
        Return d.ToString("s")
    End Function

    ''' <summary>
    ''' Main() comes first so the main window and its connection exist before Exec runs. Answered()
    ''' is called so that later checks see only this test's messages.
    ''' </summary>
    Private Shared Sub Clean()
        Main()
        For Each t In {"rechargetable", "CreditDetail", "DebitDetail", "dailystatement", "baltally", "UserInfo"}
            Exec("delete from " & t)
        Next
        Answered()
    End Sub

    Private Shared Sub Recharge(ByVal no As Integer, ByVal service As String, ByVal amount As Double, ByVal channel As String, ByVal status As String, ByVal simBalance As Object, ByVal time As Date, ByVal user As String)
        ' SerType is always "Rr", and RechargeMobileNo is "98" followed by no; for example, 22
        ' gives 9822, as the cross-check rows show.
        Exec("insert into rechargetable (AutoNo, Service, SerType, Amount, Channel, Status, SimBalance, CurTime, UserName, RechargeMobileNo) values (?,?,'Rr',?,?,?,?,?,?,?)", no, service, amount, channel, status, simBalance, time, user, "98" & no)
    End Sub

    <Fact>
    Public Sub StatementListsTheLedgerFrmFunctionWritesWithTotalsAndExportsIt()
        Clean()
        Exec("insert into UserInfo (UName, MobileNo, Balance) values ('st_user', '9700000001', 1000)")
        Dim fn As New frmFunction
        ' From a balance of 1000, this "Cr" call of 100 leaves 900 and the "Dr" call of 40 brings
        ' it to 940. Those are the balances the list must show.
        fn.CreditDebitWithBalance("Cr", "st_user", "Recharge", "Cash, counter", 100, "9811*Airtel*100", 11)
        fn.CreditDebitWithBalance("Dr", "st_user", "Refund", "", 40, "9811*40*Airtel", 11)
        ' This row is 40 days old, outside the searched range, so it must not be listed.
        Exec("insert into DebitDetail values (?, 'old', '', 5, 0, 'Recharge', '', 3, 'st_user')", Today.AddDays(-40))
        Main().mnuStatement.PerformClick()
        Dim s = ObjStatement
        Click(s, "serachtool_Click")
        Assert.True(s.Panel1.Visible)
        ' Setting a picker's Value fills its text box, as the from date shows.
        s.dtpfrom.Value = Today.AddDays(-1)
        s.dtpto.Value = Today
        Assert.Equal(Today.AddDays(-1).ToShortDateString, s.txtdtfrom.Text)
        s.txtmobile.Text = "9700000001"
        ' Leaving the mobile box looks up its user, filling txtuname.
        Invoke(s, "txtmobile_Leave", Nothing, EventArgs.Empty)
        Assert.Equal("st_user", s.txtuname.Text)
        Click(s, "cmdsearch_Click")

        ' Ordering by the type column (Recharge before Refund) fixes the row positions, whatever
        ' order the list uses.
        Dim rows = ListRows(s.lsvinbox).OrderBy(Function(r) r(6)).ToList()
        Assert.Equal(2, rows.Count)
        Assert.Equal({"9811*Airtel*100", "Cash, counter", "100", "900", "Recharge", "", "11"}, {rows(0)(1), rows(0)(2), rows(0)(3), rows(0)(5), rows(0)(6), rows(0)(7), rows(0)(8)})
        Assert.Equal({"9811*40*Airtel", "-", "40", "940", "Refund", "11"}, {rows(1)(1), rows(1)(3), rows(1)(4), rows(1)(5), rows(1)(6), rows(1)(8)})
        Assert.Equal("-", rows(0)(4))
        ' lblDr1 totals the 100 and lblCr totals the 40, as the asserts expect.
        Assert.Equal("100", s.lblDr1.Text)
        Assert.Equal("40", s.lblCr.Text)
        ' After a search, the from date and user name boxes are empty again.
        Assert.Equal("", s.txtdtfrom.Text & s.txtuname.Text)
        ExportsMatch(s, s.lsvinbox, 9)
        s.Close()
    End Sub

    <Fact>
    Public Sub StatementOpenedForAUserListsTheirLedger()
        Clean()
        Exec("insert into UserInfo (UName, Balance) values ('st_open', 500)")
        Call New frmFunction().CreditDebitWithBalance("Cr", "st_open", "Recharge", "", 20, "x", 1)
        Exec("insert into CreditDetail values (?, 'old', '', 5, 0, 'Balance', '', 0, 'st_open')", Today.AddDays(-40))
        ' With StatementUserName set, the screen lists that user's ledger on opening, without the
        ' 40-day-old row. It then clears the name.
        StatementUserName = "st_open"
        Main().mnuStatement.PerformClick()
        Assert.Equal("20", ListRows(ObjStatement.lsvinbox).Single()(3))
        Assert.Equal("", StatementUserName)
        ObjStatement.Close()
    End Sub

    <Fact>
    Public Sub DailyStatementSumsEachDayHighlightsWrongClosingsAndExports()
        Clean()
        Dim day = Today.AddDays(-3)
        ' ds_user has two rows three days ago and one the next day; ds_other has one now. The
        ' default view lists three rows, one per user and day.
        Exec("insert into dailystatement values (?, 'ds_user', 1000, 900, 'Dr', 'Recharge', 100)", day.AddHours(9))
        Exec("insert into dailystatement values (?, 'ds_user', 900, 1100, 'Cr', 'Balance', 200)", day.AddHours(10))
        Exec("insert into dailystatement values (?, 'ds_user', 1100, 1000, 'Dr', 'Recharge', 50)", day.AddDays(1).AddHours(9))
        Exec("insert into dailystatement values (?, 'ds_other', 500, 480, 'Dr', 'Recharge', 20)", Now)
        Main().mnuDailyStatement.PerformClick()
        Dim s = ObjDailyStatement
        Assert.Equal(3, s.lsvinbox.Items.Count)

        Click(s, "serachtool_Click")
        s.txtdtfrom.Text = day.ToShortDateString
        s.txtdtto.Text = Today.ToShortDateString
        s.txtuname.Text = "ds_user"
        Click(s, "cmdsearch_Click")
        Dim first = s.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = day.ToShortDateString)
        Dim second = s.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = day.AddDays(1).ToShortDateString)
        ' The actual closing is opening minus debits plus credits. Day one: 1000-100+200 = 1100,
        ' equal to the stored 1100. Day two: 1100-50 = 1050, against a stored 1000, so only the
        ' second row is Firebrick.
        Assert.Equal({"1000", "100", "200", "1100", "1100"}, {first.SubItems(2).Text, first.SubItems(3).Text, first.SubItems(4).Text, first.SubItems(10).Text, first.SubItems(11).Text})
        Assert.Equal({"1100", "50", "0", "1000", "1050"}, {second.SubItems(2).Text, second.SubItems(3).Text, second.SubItems(4).Text, second.SubItems(10).Text, second.SubItems(11).Text})
        Assert.NotEqual(System.Drawing.Color.Firebrick, first.BackColor)
        Assert.Equal(System.Drawing.Color.Firebrick, second.BackColor)
        ' The tally adds both days: recharges 100+50 = 150 and payments in 200.
        Assert.Equal({"150", "200", "0", "0", "0", "0", "0"}, ListRows(s.lsvtally).Single())
        ' The Excel template has no column for the last one, Actual Closing.
        ExportsMatch(s, s.lsvinbox, 10)
        ' The csv header names eleven columns, and the first data row splits into exactly eleven
        ' fields on commas.
        Dim text = IO.Path.Combine(IO.Path.GetTempPath(), "frmDailyStatementExport.csv")
        Assert.Equal("Date,Opening Balance,ReCharge(-),PaymentIn(+),PaymentOut(-),RevertIn(+),RevertOut(-),RefundIn(+),RefundOut(-),Closing Balance,Actual Closing Balance", IO.File.ReadAllLines(text)(0))
        Assert.Equal(11, IO.File.ReadAllLines(text)(1).Split(","c).Length)
        s.Close()
    End Sub

    <Fact>
    Public Sub SearchWithOneDateAsksForBoth()
        Clean()
        Main().mnuStatement.PerformClick()
        Main().mnuDailyStatement.PerformClick()
        Main().mnuDailyUsageByUser.PerformClick()
        For Each s As Form In {ObjStatement, ObjDailyStatement, ObjDailyUsageByUser}
            Click(s, "serachtool_Click")
            ' From date alone, to date alone, then an unparseable from date: each search must show
            ' one message.
            s.Controls.Find("txtdtfrom", True)(0).Text = Today.ToShortDateString
            Click(s, "cmdsearch_Click")
            s.Controls.Find("txtdtfrom", True)(0).Text = ""
            s.Controls.Find("txtdtto", True)(0).Text = Today.ToShortDateString
            Click(s, "cmdsearch_Click")
            s.Controls.Find("txtdtfrom", True)(0).Text = "x"
            Click(s, "cmdsearch_Click")
            ' Checked per screen, so each of the three must show all three messages, in this
            ' order.
            Assert.Equal("Enter Date to Search. | Enter Date to Search. | Enter a valid Date.", Answered())
            s.Close()
        Next
    End Sub

    <Fact>
    Public Sub DailyUsageByUserTotalsEachStatusPerUserAndDayAndExports()
        Clean()
        ' The comma in "du, a" tests the text exports. The rows from two days ago lie outside the
        ' default view.
        Recharge(1, "Airtel", 100, "Channel1", "Success", 900, Today.AddHours(1), "du, a")
        Recharge(2, "Airtel", 20, "Channel1", "Pending", 880, Today.AddHours(2), "du_b")
        Recharge(3, "Idea", 30, "Channel2", "Failed", 500, Today.AddDays(-2), "du, a")
        Recharge(4, "Idea", 40, "Channel2", "Success", 460, Today.AddDays(-2).AddHours(1), "du, a")
        Recharge(5, "Airtel", 10, "Channel1", "Failed", 880, Today.AddHours(3), "du, a")
        Main().mnuDailyUsageByUser.PerformClick()
        Dim s = ObjDailyUsageByUser
        ' The default view shows today only: one row per user. Its tally adds 20 pending, 100
        ' success and 10 failed.
        Assert.Equal(2, s.lsvinbox.Items.Count)
        Assert.Equal({"20", "0", "0", "100", "10"}, ListRows(s.lsvtally).Single())

        Click(s, "serachtool_Click")
        s.txtdtfrom.Text = Today.AddDays(-2).ToShortDateString
        s.txtdtto.Text = Today.ToShortDateString
        s.txtuname.Text = "du, a"
        Click(s, "cmdsearch_Click")
        ' Joined and ordered, the rows compare regardless of list order. Filtering on "du, a"
        ' drops du_b's pending 20, and each of its days gets its own row.
        Assert.Equal({"du, a|Channel1|" & Iso(Today) & "|Airtel|Rr|0|0|0|100|10", "du, a|Channel2|" & Iso(Today.AddDays(-2)) & "|Idea|Rr|0|0|0|40|30"},
                     ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)).OrderBy(Function(r) r))
        Assert.Equal({"0", "0", "0", "140", "40"}, ListRows(s.lsvtally).Single())
        ExportsMatch(s, s.lsvinbox, 10)
        ' Cancel brings back the default view and tally.
        Click(s, "canceltool_Click")
        Assert.Equal(2, s.lsvinbox.Items.Count)
        Assert.Equal({"20", "0", "0", "100", "10"}, ListRows(s.lsvtally).Single())
        s.Close()
    End Sub

    <Fact>
    Public Sub DailyUsageDateWiseTotalsEachChannelPerDayAndExports()
        Clean()
        Recharge(1, "Airtel", 100, "Channel1", "Success", 900, Today.AddHours(1), "dw_a")
        Recharge(2, "Airtel", 20, "Channel1", "Timeout", 880, Today.AddHours(2), "dw_b")
        Recharge(3, "Idea", 30, "Channel2", "InProcess", 500, Today.AddDays(-1), "dw_a")
        Main().mnuDailyUsageDateWise.PerformClick()
        Dim s = ObjDailyUsageDateWise
        ' Only today's Channel1 row shows by default, with Timeout 20 and Success 100 in separate
        ' columns.
        Assert.Equal({"Channel1|" & Iso(Today) & "|0|0|20|100|0"}, ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)))

        Click(s, "serachtool_Click")
        s.txtdtfrom.Text = Today.AddDays(-1).ToShortDateString
        s.txtdtto.Text = Today.ToShortDateString
        s.txtuname.Text = "dw_a"
        Click(s, "cmdsearch_Click")
        ' Filtering on dw_a drops dw_b's Timeout 20. Yesterday's InProcess 30 appears on Channel2.
        Assert.Equal({"Channel1|" & Iso(Today) & "|0|0|0|100|0", "Channel2|" & Iso(Today.AddDays(-1)) & "|0|30|0|0|0"},
                     ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)).OrderBy(Function(r) r))
        Assert.Equal({"0", "30", "0", "100", "0"}, ListRows(s.lsvtally).Single())
        ExportsMatch(s, s.lsvinbox, 7)
        Click(s, "canceltool_Click")
        Assert.Equal({"Channel1|" & Iso(Today) & "|0|0|20|100|0"}, ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)))
        Assert.Equal({"0", "0", "20", "100", "0"}, ListRows(s.lsvtally).Single())
        s.Close()
    End Sub

    <Fact>
    Public Sub SimTallyComparesSimBalancesWithSuccessAndColoursTheNetAndExports()
        Clean()
        Recharge(1, "Airtel", 100, "Channel1", "Success", 900, Today.AddHours(1), "u")
        Recharge(2, "Airtel", 50, "Channel1", "Success", 840, Today.AddHours(2), "u")
        Recharge(3, "Idea", 30, "Channel2", "Success", 470, Today.AddDays(-1), "u")
        Recharge(4, "Idea", 20, "Channel2", "Success", 450, Today.AddDays(-1).AddHours(1), "u")
        Recharge(5, "Idea", 10, "Channel3", "Success", Nothing, Today.AddDays(-1).AddHours(2), "u")
        Main().mnuSimTally.PerformClick()
        Dim s = ObjSimTally
        ' Channel1 today: 1000 agrees with 900 plus the first recharge's 100, and 840 is the last
        ' balance. Their difference is 160, success totals 150, and the net of 10 shows in Blue.
        Assert.Equal({"Channel1|" & Iso(Today) & "|1000|840|160|150|10"}, ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)))
        Assert.Equal(System.Drawing.Color.Blue, s.lsvinbox.Items(0).SubItems(7).ForeColor)

        Click(s, "serachtool_Click")
        s.txtdtfrom.Text = Today.AddDays(-1).ToShortDateString
        s.txtdtto.Text = Today.ToShortDateString
        Click(s, "cmdsearch_Click")
        Dim day = s.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = "Channel2")
        ' Channel2: 500 is 470+30, the closing is 450, used and success are both 50, and the net
        ' of 0 shows in Black.
        Assert.Equal("500|450|50|50|0", String.Join("|", ListRows(s.lsvinbox)(day.Index).Skip(2)))
        Assert.Equal(System.Drawing.Color.Black, day.SubItems(7).ForeColor)
        ' Channel3's only row has no SimBalance, so its balance cells are blank and only the
        ' success of 10 shows.
        Assert.Contains("Channel3|" & Iso(Today.AddDays(-1)) & "||||10|", ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r)))
        ExportsMatch(s, s.lsvinbox, 7)
        s.Close()
    End Sub

    <Fact>
    Public Sub SearchesReadDayFirstDatesAsTheMachineWritesThem()
        Clean()
        Dim day = New Date(2025, 3, 4)
        ' The two dates swap day and month (4 March, 3 April). Each recharge is numbered by its
        ' month, so the AutoNos differ.
        For Each d In {day, New Date(2025, 4, 3)}
            Exec("insert into CreditDetail values (?, 'x', '', 5, 0, 'Balance', '', 0, 'dm_user')", d.AddHours(10))
            Exec("insert into dailystatement values (?, 'dm_user', 100, 95, 'Dr', 'Recharge', 5)", d.AddHours(10))
            Recharge(d.Month, "Airtel", 5, "Channel1", "Success", 95, d.AddHours(10), "dm_user")
        Next
        Main().mnuStatement.PerformClick()
        Main().mnuDailyStatement.PerformClick()
        Main().mnuDailyUsageByUser.PerformClick()
        Main().mnuSimTally.PerformClick()
        ' "04/03/2025" must be read day-first as 4 March. Single() needs exactly one row, and one
        ' of its cells must start with 2025-03-04.
        DayFirst(Sub()
            For Each s As Form In {ObjStatement, ObjDailyStatement, ObjDailyUsageByUser, ObjSimTally}
                Click(s, "serachtool_Click")
                Box(s, "txtdtfrom").Text = "04/03/2025"
                Box(s, "txtdtto").Text = "04/03/2025"
                ' The SimTally screen has no user box.
                If s IsNot ObjSimTally Then Box(s, "txtuname").Text = "dm_user"
                Click(s, "cmdsearch_Click")
                Assert.Contains(ListRows(CType(Box(s, "lsvinbox"), ListView)).Single(), Function(c) c.StartsWith(Iso(day).Substring(0, 10)))
                s.Close()
            Next
        End Sub)
        Assert.Equal("", Answered())
    End Sub

    <Fact>
    Public Sub BalanceTallyShowsTodayOrAllAndDeletesCheckedRows()
        Clean()
        Exec("insert into baltally values (1, 5000, 200, 3000, 1800, 0, 5200, ?)", Today.AddHours(8))
        Exec("insert into baltally values (2, 5200, 0, 2900, 2100, 50, 5150, ?)", Today.AddHours(18))
        Exec("insert into baltally values (3, 4000, 1000, 2000, 2000, 0, 5000, ?)", Today.AddDays(-5))
        Main().mnuBalanceTallyView.PerformClick()
        Dim s = ObjViewAdminBal
        ' The default view lists today's rows newest first; All adds the one from five days ago.
        Assert.Equal({"2", "1"}, ListRows(s.lsvinbox).Select(Function(r) r(0)))
        Click(s, "alltool_Click")
        Assert.Equal({"3", "2", "1"}, ListRows(s.lsvinbox).Select(Function(r) r(0)))
        ' chkall checks every row, and unchecking it clears them all. Then only Items(1), the row
        ' with id 2, is checked.
        s.chkall.Checked = True
        Assert.Equal(3, s.lsvinbox.CheckedItems.Count)
        s.chkall.Checked = False
        s.lsvinbox.Items(1).Checked = True
        Yes(Sub() Click(s, "deletetool_Click"))
        ' The expected text, double space included, must match exactly.
        Assert.Equal("Really  want to Delete Checked Records?", Answered())
        Assert.Equal({"1", "3"}, ListRows(s.lsvinbox).Select(Function(r) r(0)).OrderBy(Function(r) r))
        Click(s, "canceltool_Click")
        Assert.Equal({"1"}, ListRows(s.lsvinbox).Select(Function(r) r(0)))
        s.Close()
    End Sub

    <Fact>
    Public Sub CrossSuccessCheckChargesRechargesWithNoDebit()
        Clean()
        Exec("insert into UserInfo (UName, Balance) values ('cc_user', 1000)")
        ' Only 22 is due: 21 already has a debit, 23 failed, and 24 is tomorrow.
        Recharge(21, "Airtel", 100, "Channel1", "Success", 900, Today.AddHours(1), "cc_user")
        Recharge(22, "Airtel", 50, "Channel1", "Success", 850, Today.AddHours(2), "cc_user")
        Recharge(23, "Airtel", 70, "Channel1", "Failed", 850, Today.AddHours(3), "cc_user")
        Recharge(24, "Airtel", 60, "Channel1", "Success", 790, Today.AddDays(1).AddHours(1), "cc_user")
        Exec("insert into DebitDetail values (?, 'x', '', 100, 900, 'Recharge', '', 21, 'cc_user')", Today.AddHours(1))
        Main().mnuCrossCreditCheck.PerformClick()
        Dim s = ObjCreditCrossCheck
        Assert.Equal(Today.ToShortDateString, s.txtdtfrom.Text)
        Click(s, "btnSrch_Click")
        Assert.Equal({"22|9822|Airtel|Rr|50|Channel1|Success"}, ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r.Take(7))))
        ' Column 19 holds the user the charge is made against.
        Assert.Equal("cc_user", s.lsvinbox.Items(0).SubItems(19).Text)
        Assert.Equal("50", s.lblAmnt.Text)

        s.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(s, "counttool_Click"))
        Assert.Equal("Do you really want to Credit checked Item(s) | Completed", Answered())
        Assert.Equal(0, s.lsvinbox.Items.Count)
        Assert.Equal("", s.lblAmnt.Text)
        ' Charging 22 takes cc_user from 1000 to 950. It adds a DebitDetail row with remark
        ' "9822*Airtel*50" and a Dr row in dailystatement.
        Assert.Equal({"950"}, Fields("select Balance from UserInfo where UName='cc_user'"))
        Assert.Equal({"9822*Airtel*50", "50", "950", "Recharge", "cc_user"}, Fields("select Remark, Amount, CurrentBalance, DebitType, UserName from DebitDetail where RechargeId=22"))
        Assert.Equal({"Dr", "Recharge", "50", "1000", "950"}, Fields("select TransType, Type, Amnt, OpeningBalance, ClosingBalance from dailystatement where Name='cc_user'"))
        s.txtdtfrom.Text = ""
        Click(s, "btnSrch_Click")
        Click(s, "canceltool_Click")
        ' With an empty date, both the search and Cancel show "Enter a valid Date.".
        Assert.Equal("Enter a valid Date. | Enter a valid Date.", Answered())
        s.Close()
    End Sub

    <Fact>
    Public Sub CrossFailedCheckRefundsDebitedFailedRecharges()
        Clean()
        Exec("insert into UserInfo (UName, Balance) values ('cf_user', 500)")
        Recharge(31, "Idea", 40, "Channel2", "Failed", 900, Today.AddDays(-1), "cf_user")
        Recharge(32, "Idea", 30, "Channel2", "Failed", 900, Today.AddHours(1), "cf_user")
        Recharge(33, "Idea", 20, "Channel2", "Failed", 900, Today.AddHours(2), "cf_user")
        Recharge(34, "Idea", 10, "Channel2", "Failed", 900, Today.AddDays(1).AddHours(1), "cf_user")
        ' 31 and 34 are debited, 32 is debited and already refunded, and 33 was never debited.
        ' From yesterday to today, only 31 is due.
        For Each no In {31, 32, 34}
            Exec("insert into DebitDetail values (?, 'x', '', 1, 0, 'Recharge', '', ?, 'cf_user')", Today, no)
        Next
        Exec("insert into CreditDetail values (?, 'x', '', 30, 0, 'Refund', '', 32, 'cf_user')", Today.AddHours(1))
        Main().mnuCrossDebitCheck.PerformClick()
        Dim s = ObjDebitCrossCheck
        s.dtpfrom.Value = Today.AddDays(-1)
        Click(s, "cmdsearch_Click")
        Assert.Equal({"31|9831|Idea|Rr|40|Channel2|Failed"}, ListRows(s.lsvinbox).Select(Function(r) String.Join("|", r.Take(7))))
        Assert.Equal("40", s.lblAmnt.Text)

        s.lsvinbox.Items(0).Checked = True
        Yes(Sub() Click(s, "counttool_Click"))
        Assert.Equal("Do you really want to Debit checked item | Complete", Answered())
        Assert.Equal(0, s.lsvinbox.Items.Count)
        ' The refund credits 40, taking 500 to 540. Its remark puts the amount before the service,
        ' unlike the debit remark.
        Assert.Equal({"540"}, Fields("select Balance from UserInfo where UName='cf_user'"))
        Assert.Equal({"9831*40*Idea", "40", "540", "Refund", "cf_user"}, Fields("select Remark, Amount, CurrentBalance, CreditType, UserName from CreditDetail where RechargeId=31"))
        Assert.Equal({"Cr", "Refund", "40", "500", "540"}, Fields("select TransType, Type, Amnt, OpeningBalance, ClosingBalance from dailystatement where Name='cf_user'"))
        s.txtdtfrom.Text = ""
        Click(s, "cmdsearch_Click")
        Click(s, "canceltool_Click")
        ' An empty date is refused by the search and by Cancel alike.
        Assert.Equal("Enter a valid Date. | Enter a valid Date.", Answered())
        s.Close()
    End Sub
End Class

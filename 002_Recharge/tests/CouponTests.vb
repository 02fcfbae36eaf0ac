Imports NPOI.SS.UserModel

''' <summary>
''' The circle series, coupon entry and coupon detail screens, opened from the Settings menu.
''' </summary>
Public Class CouponTests
    ''' <summary>
    ''' Midnight of the day the class is first used. The detail tests build coupon use times as
    ''' offsets from it, so their date searches have fixed bounds.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Now.Date

    <Fact>
    Public Sub CircleSeriesAddsEditsAndDeletesACircleAndItsLookup()
        Main()
        ' Empties mobilecircle so that the count label and the lookup checks start from zero rows.
        Exec("delete from mobilecircle")
        ' The result is dropped so that later Answered checks hold only the messages this test
        ' causes.
        Answered()
        Main().mnuCircleSeries.PerformClick()
        Dim c = ObjCircleSeries
        ' With no rows the grid starts disabled. The last check expects it disabled again once the
        ' only row is deleted.
        Assert.False(c.dgsim.Enabled)
        Click(c, "cmdadd_Click")
        Box(c, "txtcircle").Text = "Delhi"
        Box(c, "txtSeries").Text = "9811,9812"
        Click(c, "cmdsave_Click")
        ' A second add with the same circle name, and no series typed, is refused. Its message
        ' arrives after the first save's, joined by " | ".
        Click(c, "cmdadd_Click")
        Box(c, "txtcircle").Text = "Delhi"
        Click(c, "cmdsave_Click")
        Assert.Equal("Record Saved | Record Already Exist.", Answered())
        Assert.Equal("1 Records", c.lblcount.Text)
        ' The lookup is updated by the save itself and keyed in lower case: "Delhi" is read back
        ' under "delhi", with the series string as typed.
        Assert.Equal("9811,9812", CType(CircleDictionary("delhi"), DictCircle).Seriess)

        ' Clicking the grid loads the current row back into the text boxes, and edit and delete
        ' then act on that loaded record.
        Click(c, "dgsim_Click")
        Assert.Equal("Delhi", Box(c, "txtcircle").Text)
        Click(c, "cmdedit_Click")
        Box(c, "txtSeries").Text = "9899"
        Click(c, "cmdsave_Click")
        Assert.Equal("Record Updated", Answered())
        ' select * gives just two fields, circle then series. The edit replaced the series in
        ' place rather than adding a row.
        Assert.Equal({"Delhi", "9899"}, Fields("select * from mobilecircle"))
        Assert.Equal("9899", CType(CircleDictionary("delhi"), DictCircle).Seriess)

        Click(c, "dgsim_Click")
        Click(c, "cmddelete_Click")
        Assert.Equal("Record Deleted", Answered())
        ' Delete removes both the table row and the dictionary entry.
        Assert.Equal(0, Scalar("select count(*) from mobilecircle"))
        Assert.False(CircleDictionary.ContainsKey("delhi"))
        Assert.False(c.dgsim.Enabled)
        c.Close()
    End Sub

    ''' <summary>
    ''' Opens the coupon entry screen over an empty CouponEntry table, with exactly one CpServ row
    ''' in GlobalService. Deleting before inserting keeps reruns from adding a second CpServ row.
    ''' The form is then read from ObjCouponEntry after the menu click.
    ''' </summary>
    Private Shared Function OpenCouponEntry() As frmCouponEntry
        Main()
        Exec("delete from CouponEntry")
        Exec("delete from GlobalService where Service='CpServ'")
        Exec("insert into GlobalService values ('CpServ')")
        Answered()
        Main().mnuCouponEntry.PerformClick()
        Return ObjCouponEntry
    End Function

    <Fact>
    Public Sub CouponEntryAddsEditsAndDeletesCoupons()
        Dim c = OpenCouponEntry()
        Click(c, "cmdadd_Click")
        ' The service list holds the CpServ row inserted by OpenCouponEntry, so FindStringExact
        ' finds it by its exact text.
        c.cmbsimapp.SelectedIndex = c.cmbsimapp.FindStringExact("CpServ")
        c.cmbapptype.SelectedItem = "PP"
        c.txtAmnt.Text = "100"
        ' The trailing space is trimmed on save, and the row holds "V1".
        c.txtVno.Text = "V1 "
        c.txtSrNo.Text = "S1"
        Click(c, "cmdsave_Click")
        Assert.Equal("Record Saved", Answered())
        ' The full row holds AutoNo, the five entered values and status UnUsed. After them come
        ' CDateTime (empty), RechargeID 0, and "-" for CouponRemark and Remark.
        Assert.Equal({"1", "CpServ", "PP", "100", "V1", "S1", "UnUsed", "", "0", "-", "-"}, Fields("select * from CouponEntry"))
        Assert.True(c.dgsim.Enabled)

        Click(c, "dgsim_Click")
        ' Clicking the grid copies every field, status included, back into the controls.
        Assert.Equal({"CpServ", "PP", "100", "V1", "S1", "UnUsed"}, {c.cmbsimapp.Text, c.cmbapptype.Text, c.txtAmnt.Text, c.txtVno.Text, c.txtSrNo.Text, c.cmbStatus.Text})
        Click(c, "cmdedit_Click")
        c.txtAmnt.Text = "150"
        c.cmbStatus.SelectedItem = "Suspense"
        Click(c, "cmdsave_Click")
        Assert.Equal("Record Updated", Answered())
        ' The edit changed amount and status in place, and the table still holds one row.
        Assert.Equal({"CpServ", "PP", "150", "V1", "S1", "Suspense"}, Fields("select Service, Type, Amount, Vno, SrNo, Status from CouponEntry"))

        Click(c, "dgsim_Click")
        Click(c, "cmddelete_Click")
        Assert.Equal("Record Deleted", Answered())
        Assert.Equal(0, Scalar("select count(*) from CouponEntry"))
        c.Close()
    End Sub

    ''' <summary>
    ''' The import reads Service, type, amount, voucher and serial number from row 2 on, from a workbook's
    ''' Sheet1 or a text file's only sheet, and skips coupons already there.
    ''' </summary>
    <Fact>
    Public Sub CouponImportReadsEachFileKindOnce()
        Dim c = OpenCouponEntry()
        ' CreateDirectory does nothing when the folder exists, so reruns reuse it and overwrite
        ' the four files.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "CouponImport")
        IO.Directory.CreateDirectory(dir)
        ' Each file kind gets its own voucher, so each pass finds only its own rows: V10 and V101
        ' for csv, V20 and V201 for txt, and so on.
        Dim files As New Dictionary(Of String, String) From {{"csv", "V10"}, {"txt", "V20"}, {"xls", "V30"}, {"xlsx", "V40"}}
        For Each kv In files
            Dim path = IO.Path.Combine(dir, "coupons." & kv.Key)
            ' A header row, then two coupons. The second voucher is the first with "1" appended,
            ' e.g. V10 and V101.
            Dim rows = {"Service,Type,Amount,Vno,SrNo", "CpServ,Rr,50," & kv.Value & ",S1", "CpServ,PP,70," & kv.Value & "1,S2"}
            If kv.Key.StartsWith("xls") Then
                ' HSSFWorkbook writes the older .xls format and XSSFWorkbook writes .xlsx.
                Dim book As IWorkbook = If(kv.Key = "xls", New NPOI.HSSF.UserModel.HSSFWorkbook(), New NPOI.XSSF.UserModel.XSSFWorkbook())
                Dim sheet = book.CreateSheet("Sheet1")
                For r = 0 To rows.Length - 1
                    Dim row = sheet.CreateRow(r)
                    Dim cells = rows(r).Split(","c)
                    For k = 0 To cells.Length - 1
                        ' Amount cells in data rows are written as numbers and every other cell as
                        ' text. The import must therefore read a numeric cell and still store
                        ' "50".
                        If r > 0 And k = 2 Then row.CreateCell(k).SetCellValue(CDbl(cells(k))) Else row.CreateCell(k).SetCellValue(cells(k))
                    Next
                Next
                Using file = IO.File.Create(path)
                    book.Write(file)
                End Using
            Else
                IO.File.WriteAllLines(path, rows)
            End If
            ' What the file dialog's handler sets, then Start Import.
            SetField(c, "str", path)
            c.txtfile.Text = path
            ' stype chooses the reader: "Excel" for both xls and xlsx, "Text" for csv and txt.
            SetField(c, "stype", If(kv.Key.StartsWith("xls"), "Excel", "Text"))
            Click(c, "cmdstart_Click")
            ' Imported coupons get status UnUsed, as entered ones do.
            Assert.Equal({"CpServ", "Rr", "50", kv.Value, "S1", "UnUsed"}, Fields("select Service, Type, Amount, Vno, SrNo, Status from CouponEntry where Vno='" & kv.Value & "'"))
            Assert.Equal({"70", "S2"}, Fields("select Amount, SrNo from CouponEntry where Vno='" & kv.Value & "1'"))
            ' Importing the same file again must add nothing. The count of 8 after the loop, two
            ' per file kind, depends on it.
            Click(c, "cmdstart_Click")
        Next
        ' A spreadsheet the user has open elsewhere stays open through an import.
        Dim other = OtherExcel()
        Try
            ' str still points at the xlsx file from the last pass. So this is a repeat import run
            ' while another Excel process is alive, and WaitForExit returning False means that
            ' process survived it.
            Click(c, "cmdstart_Click")
            Assert.False(other.WaitForExit(1000))
        Finally
            ' Kill sits in Finally so the extra process ends even when the assertion fails.
            other.Kill()
        End Try
        ' 4 file kinds times 2 coupons gives 8, so none of the repeat imports added a row.
        Assert.Equal(8, Scalar("select count(*) from CouponEntry"))
        Assert.Equal("8 Records", c.lblcount.Text)
        ' No message was raised by any of the imports above, repeats included.
        Assert.Equal("", Answered())
        ' A workbook without Sheet1 is not imported, and the import says so.
        Dim bad = IO.Path.Combine(dir, "nosheet1.xls")
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
        ' The only sheet is named Coupons, so the lookup of Sheet1 has nothing to find.
        wb.CreateSheet("Coupons")
        Using file = IO.File.Create(bad)
            wb.Write(file)
        End Using
        SetField(c, "str", bad)
        c.txtfile.Text = bad
        SetField(c, "stype", "Excel")
        Click(c, "cmdstart_Click")
        Assert.Equal("Invalid index.", Answered())
        c.Close()
    End Sub

    <Fact>
    Public Sub CouponDetailsSearchesAndSetsTheStatusOfCheckedCoupons()
        Main()
        Exec("delete from CouponEntry")
        Exec("delete from rechargetable")
        ' Two recharge rows give the service list its names. The two ? parameters are bound in
        ' order to the two Now values.
        Exec("insert into rechargetable (AutoNo, Service, CurTime) values (1, 'CdAir', ?), (2, 'CdIdea', ?)", Now, Now)
        ' Coupon 1 is CdAir PP, UnUsed, with no use time. Coupon 2 is used today at 10:00. Coupons
        ' 3 (Used) and 4 (Suspense) are dated three days back.
        Exec("insert into CouponEntry values (1, 'CdAir', 'PP', 100, 'V1', 'S1', 'UnUsed', NULL, 0, '-', '-')")
        Exec("insert into CouponEntry values (2, 'CdAir', 'Bp', 200, 'V2', 'S2', 'Used', ?, 5, 'ok', 'done')", Today.AddHours(10))
        Exec("insert into CouponEntry values (3, 'CdIdea', 'Rr', 50, 'V3', 'S3', 'Used', ?, 6, 'ok', 'done')", Today.AddDays(-3))
        Exec("insert into CouponEntry values (4, 'CdIdea', 'PP', 70, 'V4', 'S4', 'Suspense', ?, 0, '-', '-')", Today.AddDays(-3))
        Answered()
        Main().mnuCouponEntryDetails.PerformClick()
        Dim d = ObjCouponView
        Dim ids = Function() String.Join(",", ListRows(d.lsvinbox).Select(Function(r) r(0)))
        ' The opening list holds coupons 2 and 1, but not 3 and 4, which are dated three days
        ' back. Lists here run in descending AutoNo.
        Assert.Equal("2,1", ids())
        ' The service combo starts with "---All---", then lists each service once.
        Assert.Equal({"---All---", "CdAir", "CdIdea"}, d.cmbservice.Items.Cast(Of Object)().Select(Function(o) CStr(o)))

        ' Opens the search panel and fills every criterion. An empty from date leaves the to date
        ' empty; otherwise the to date is today. A blank type leaves the type combo as the panel
        ' opened it.
        Dim search = Sub(from As String, service As String, type As String, status As String, vno As String)
                         Click(d, "serachtool_Click")
                         d.txtdtfrom.Text = from
                         d.txtdtto.Text = If(from = "", "", Today.ToShortDateString)
                         d.cmbservice.Text = service
                         If type <> "" Then d.cmbsertype.SelectedItem = type
                         d.cmbStatus.Text = status
                         d.txtVno.Text = vno
                         Click(d, "cmdsearch_Click")
                     End Sub
        ' Type PP alone matches coupons 4 and 1 whatever their dates.
        search("", "", "PP", "", "")
        Assert.Equal("4,1", ids())
        search("", "", "Bp", "", "")
        Assert.Equal("2", ids())
        ' "---All---" as the service counts as a criterion and returns every coupon.
        search("", "---All---", "", "", "")
        Assert.Equal("4,3,2,1", ids())
        ' The range runs from three days ago to today, for CdIdea only: coupons 4 and 3, both
        ' dated Today minus 3.
        search(Today.AddDays(-3).ToShortDateString, "CdIdea", "", "", "")
        Assert.Equal("4,3", ids())
        search("", "", "", "Used", "V3")
        Assert.Equal("3", ids())
        search("", "", "", "", "V1")
        Assert.Equal("1", ids())
        ' With every criterion blank no search runs, and a prompt is shown instead.
        search("", "", "", "", "")
        Assert.Equal("Enter Details for Proper Search.", Answered())
        d.txtdtfrom.Text = Today.ToShortDateString
        ' A to date that does not parse stops the search with its own message.
        d.txtdtto.Text = "not a date"
        Click(d, "cmdsearch_Click")
        Assert.Equal("Enter a valid Date.", Answered())
        Click(d, "alltool_Click")
        Assert.Equal("4,3,2,1", ids())

        ' Checks the one row whose SubItems(1) text is the given AutoNo, then clicks the button
        ' while Yes answers the confirmation. Single throws if that row is missing or listed
        ' twice.
        Dim mark = Sub(id As String, button As String)
                       d.lsvinbox.Items.Cast(Of ListViewItem)().Single(Function(li) li.SubItems(1).Text = id).Checked = True
                       Yes(Sub() Click(d, button))
                   End Sub
        mark("1", "btnUsed_Click")
        Assert.Equal({"Used"}, Fields("select Status from CouponEntry where Autono=1"))
        ' All is clicked between marks so the next coupon is listed whatever the previous action
        ' left on screen.
        Click(d, "alltool_Click")
        mark("2", "btnUnUsed_Click")
        ' Setting UnUsed also clears the use time, sets RechargeID to 0 and sets both remarks to
        ' "-".
        Assert.Equal({"UnUsed", "", "0", "-", "-"}, Fields("select Status, CDateTime, RechargeID, CouponRemark, Remark from CouponEntry where Autono=2"))
        Click(d, "alltool_Click")
        mark("3", "btnSuspence_Click")
        Assert.Equal({"Suspense"}, Fields("select Status from CouponEntry where Autono=3"))
        Click(d, "alltool_Click")
        mark("4", "deletetool_Click")
        Assert.Equal(0, Scalar("select count(*) from CouponEntry where Autono=4"))
        ' One confirmation per action, in the order the buttons were clicked.
        Assert.Equal("Do you really want to change status to Used(s)? | Do you really want to change status to UnUsed(s)? | " &
                     "Do you really want to change status to Suspense(s)? | Really  want to Delete Checked Records?", Answered())
        ' Cancel returns to the opening view, which now lists only coupon 2.
        Click(d, "canceltool_Click")
        Assert.Equal("2", ids())
        d.Close()
    End Sub

    ''' <summary>A search on a machine that writes dates day first, with days that read as months too.</summary>
    <Fact>
    Public Sub CouponDetailsSearchesDayFirstDates()
        Main()
        Exec("delete from CouponEntry")
        ' The coupon was used on 5 March at 10:00. Written day first, 5/3, 4/3 and 6/3 could each
        ' also be read as a month and day.
        Exec("insert into CouponEntry values (5, 'CdAir', 'PP', 100, 'V5', 'S5', 'Used', ?, 5, 'ok', 'done')", New Date(2026, 3, 5, 10, 0, 0))
        Answered()
        ' The screen is opened and searched inside DayFirst, so the form is built and read under
        ' the day-first setting.
        DayFirst(Sub()
            Main().mnuCouponEntryDetails.PerformClick()
            Dim d = ObjCouponView
            Click(d, "serachtool_Click")
            ' Read month first, these dates would span 3 April to 3 June and miss the 5 March
            ' coupon. Only a day-first reading finds it.
            d.dtpfrom.Value = New Date(2026, 3, 4)
            d.dtpto.Value = New Date(2026, 3, 6)
            Click(d, "cmdsearch_Click")
            Assert.Equal({"5"}, ListRows(d.lsvinbox).Select(Function(r) r(0)))
            d.Close()
        End Sub)
        ' The search raised no message.
        Assert.Equal("", Answered())
    End Sub
End Class

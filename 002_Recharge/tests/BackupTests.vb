''' <summary>
''' The backup settings with the main window's user-information CSV timer, and the purge of old data,
''' opened from the Settings menu.
''' </summary>
Public Class BackupTests
    <Fact>
    Public Sub BackupSavesItsSettingsAndTheTimerWritesTheUserInfoCsv()
        Main()
        Exec("delete from backup")
        Exec("delete from UserInfo")
        Exec("insert into UserInfo values ('bk_user', '9700000009', 1234, 'Retailer', 'admin', 75)")
        ' Answered() is called here with its result ignored. Each later Answered() in the test is
        ' then compared with only the messages raised since the call before it.
        Answered()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "UserInfoCsv")
        ' The folder is emptied and made again so that the wait below can treat any file in it as
        ' the timer's output. A file left from an earlier run would end the wait at once.
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)

        Main().mnuBackup.PerformClick()
        Dim b = ObjBackupDb
        b.txtsfile1.Text = "/backups/"
        ' The handlers are run by name. This save writes the backup path and gives the first
        ' "Record Saved".
        Click(b, "btnSave_Click_1")
        ' The path keeps its trailing "/". The setting check below shows it is stored exactly as
        ' typed.
        b.txtCsv.Text = dir & "/"
        b.txtCsvMinute.Text = "2"
        b.checkActive.Checked = True
        Click(b, "btnCsv_Click")
        ' The two messages are joined with " | ", one for each save click.
        Assert.Equal("Record Saved | Record Saved", Answered())
        Assert.Equal({"/backups/"}, Fields("select * from backup"))
        ' The three GlobalSettings values are stored as text, so the ticked box comes back as
        ' "True".
        Assert.Equal({dir & "/", "2", "True"}, {"CsvPath", "UserInfoTime", "UserInfoTimerActive"}.Select(Function(k) CType(CheckGlobalSetting(k), DictCommonSettings).Value))
        Assert.True(MainForm.CsvTimer.Enabled)
        ' The interval is in milliseconds: 2 minutes × 60 000 = 120 000.
        Assert.Equal(120000, MainForm.CsvTimer.Interval)
        ' An interval that is not a number is refused before anything is saved.
        b.txtCsvMinute.Text = "two"
        Click(b, "btnCsv_Click")
        Assert.Equal("Please Enter valid Minutes for backup", Answered())
        ' The stored value is read straight from GlobalSettings, so this shows the refused "two"
        ' never replaced "2".
        Assert.Equal("2", Fields("select Val from GlobalSettings where KeyName='UserInfoTime'")(0))
        Assert.Equal(120000, MainForm.CsvTimer.Interval)
        b.Close()

        ' A short interval instead of two minutes.
        MainForm.CsvTimer.Interval = 200
        ' This waits at most 10 seconds. DoEvents pumps the message loop so the form timer's Tick
        ' can run on this thread and write the file.
        Dim until = Now.AddSeconds(10)
        While IO.Directory.GetFiles(dir).Length = 0 AndAlso Now < until
            Application.DoEvents()
        End While
        ' If no file appeared in time, First() throws here and the test fails.
        Dim csv = IO.File.ReadAllLines(IO.Directory.GetFiles(dir).First())
        ' The file holds a header and then one line per UserInfo row. With the single row inserted
        ' above, that gives exactly two lines in column order.
        Assert.Equal({"UName,MobileNo,PIN,TypeName,Parent,Balance", "bk_user,9700000009,1234,Retailer,admin,75"}, csv)

        Main().mnuBackup.PerformClick()
        b = ObjBackupDb
        Assert.Equal({"/backups/", dir & "/", "2"}, {b.txtsfile1.Text, b.txtCsv.Text, b.txtCsvMinute.Text})
        Assert.True(b.checkActive.Checked)
        ' After unticking and saving once, only one "Record Saved" is raised and the timer is
        ' switched off.
        b.checkActive.Checked = False
        Click(b, "btnCsv_Click")
        Assert.Equal("Record Saved", Answered())
        Assert.False(MainForm.CsvTimer.Enabled)
        b.Close()

        ' A folder as the Browse button writes it, with "\", opens again as it was saved.
        Main().mnuBackup.PerformClick()
        ObjBackupDb.txtCsv.Text = "C:\Backups\"
        Click(ObjBackupDb, "btnCsv_Click")
        ObjBackupDb.Close()
        Main().mnuBackup.PerformClick()
        ' The backslash path comes back unchanged when the form is opened again.
        Assert.Equal("C:\Backups\", ObjBackupDb.txtCsv.Text)
        ObjBackupDb.Close()
        Assert.Equal("Record Saved", Answered())
    End Sub

    Private Shared Sub AddRows(ByVal time As Date, ByVal no As Integer)
        ' All five tables get rows with the same date. The number becomes AutoNo in rechargetable,
        ' notify and Received.
        Exec("insert into rechargetable (AutoNo, Amount, Status, CurTime) values (?, 10, 'Success', ?)", no, time)
        Exec("insert into notify values (?, 1, 'ok', 0)", no)
        Exec("insert into CreditDetail (CreatedDate, Amount, UserName) values (?, 10, 'dd_user')", time)
        Exec("insert into DebitDetail (CreatedDate, Amount, UserName) values (?, 10, 'dd_user')", time)
        Exec("insert into Received (AutoNo, Message, CreatedDtTime) values (?, 'bal', ?)", no, time)
    End Sub

    Private Shared Function Counts() As String
        ' The counts are joined in the fixed table order, e.g. "1,1,1,1,1" after half the rows go.
        Return String.Join(",", {"rechargetable", "notify", "CreditDetail", "DebitDetail", "Received"}.Select(Function(t) Scalar("select count(*) from " & t).ToString()))
    End Function

    <Fact>
    Public Sub DeleteDataRemovesTheChosenKindsUpToADateOrAll()
        Main()
        ' The five tables are emptied, so the counts start from only the two sets of rows added
        ' next.
        For Each t In {"rechargetable", "notify", "CreditDetail", "DebitDetail", "Received"}
            Exec("delete from " & t)
        Next
        ' One set is dated 10 days back and one 1 day back. The cutoff of 5 days back, chosen
        ' later, falls between them.
        AddRows(Now.Date.AddDays(-10), 1)
        AddRows(Now.Date.AddDays(-1), 2)
        Answered()
        Main().mnuDeleteData.PerformClick()
        Dim d = ObjDeleteData
        Assert.Equal("", d.txtdate.Text)
        ' This ticks the given kinds and clicks Delete, answering Yes to the confirmation.
        Dim delete = Sub(kinds As CheckBox())
                         For Each k In kinds
                             k.Checked = True
                         Next
                         Yes(Sub() Click(d, "btnDelete_Click"))
                     End Sub

        delete({d.chkCredit})
        ' Without a date, the confirmation is still asked first and the delete is then refused.
        Assert.Equal("Really  want to Delete Checked Records? | Please Select Date to Delete Records.", Answered())
        d.dp1.Value = Now.Date.AddDays(-5)
        ' Choosing a date in the picker writes its short form into the text box.
        Assert.Equal(Now.Date.AddDays(-5).ToShortDateString, d.txtdate.Text)
        delete({d.chkRchgre, d.ChkNotify, d.chkCredit, d.chkDebit, d.chkInbox})
        ' Each table gets its own line with a count, and every line ends in CrLf.
        Assert.Equal("Really  want to Delete Checked Records? | 1 records deleted from RechargeTable." & vbCrLf & "1 records deleted from NotifyTable." & vbCrLf &
                     "1 records deleted from CreditTable." & vbCrLf & "1 records deleted from DebitTable." & vbCrLf & "1 records deleted from InboxTable." & vbCrLf, Answered())
        Assert.Equal("1,1,1,1,1", Counts())
        ' The row kept is AutoNo 2, the one dated after the cutoff.
        Assert.Equal({"2"}, Fields("select AutoNo from rechargetable"))

        ' A mistyped date is refused before anything is deleted.
        d.txtdate.Text = "2020-02-31"
        ' 31 February is not a date. Only one message is raised, so no confirmation is asked and
        ' nothing is deleted.
        delete({d.chkRchgre, d.chkCredit})
        Assert.Equal("Enter a valid Date.", Answered())
        Assert.Equal("1,1,1,1,1", Counts())

        ' With "all" ticked, the date box is disabled. The next delete ignores the date and
        ' empties every table.
        d.chkAll.Checked = True
        Assert.False(d.txtdate.Enabled)
        delete({d.chkRchgre, d.ChkNotify, d.chkCredit, d.chkDebit, d.chkInbox})
        ' Deleting all reports a single "Records Deleted" in place of per-table counts.
        Assert.Equal("Really  want to Delete Checked Records? | Records Deleted", Answered())
        Assert.Equal("0,0,0,0,0", Counts())
        d.Close()
    End Sub
End Class

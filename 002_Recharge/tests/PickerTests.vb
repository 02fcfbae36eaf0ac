Imports System.Drawing
Imports System.Reflection

''' <summary>
''' The search panels' date pickers, as the main window opens their screens: a day picked in a
''' calendar reaches the box the search reads, the day the picker already shows included.
''' </summary>
Public Class PickerTests
    ''' <summary>Opens the picker's calendar from its button and clicks the day in it, as a user does.</summary>
    Private Shared Sub PickInCalendar(ByVal picker As DateTimePicker, ByVal day As Date)
        ' The arrow's rectangle and the calendar are non-public members of DateTimePicker, read by
        ' these exact names through reflection. If a name is absent, GetProperty or GetField
        ' returns Nothing and the call fails.
        Dim button = CType(GetType(DateTimePicker).GetProperty("drop_down_arrow_rect", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(picker), Rectangle)
        ' The click goes to the centre of the arrow; for example, X 100 and Width 17 give x 108.
        ' DoEvents lets the calendar show before its Visible is read.
        Dim at = New MouseEventArgs(MouseButtons.Left, 1, button.X + button.Width \ 2, button.Y + button.Height \ 2, 0)
        Invoke(picker, "OnMouseDown", at)
        Invoke(picker, "OnMouseUp", at)
        Application.DoEvents()
        Dim calendar = CType(GetType(DateTimePicker).GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(picker), MonthCalendar)
        Assert.True(calendar.Visible, "the calendar did not open")
        ' Scans the calendar every 3 pixels until a hit test lands on the wanted day's cell. That
        ' point is clicked and the Sub returns at once.
        For y = 0 To calendar.Height - 1 Step 3
            For x = 0 To calendar.Width - 1 Step 3
                Dim hit = calendar.HitTest(x, y)
                If hit.HitArea = MonthCalendar.HitArea.Date AndAlso hit.Time.Date = day Then
                    Dim click = New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
                    Invoke(calendar, "OnMouseDown", click)
                    Invoke(calendar, "OnMouseUp", click)
                    Application.DoEvents()
                    Return
                End If
            Next
        Next
        ' Reached only when no scanned point hit the day, for example when it belongs to a month
        ' the calendar isn't showing.
        Throw New Exception(day & " is not in the calendar")
    End Sub

    <Fact>
    Public Sub PickingTodayInEachSearchCalendarFillsItsBox()
        Main().cmbChannel.SelectedItem = "Channel1"
        ' The newest entry in OpenForms is taken as the screen this menu just opened.
        Dim open = Function(menu As ToolStripMenuItem) As Form
                       menu.PerformClick()
                       Application.DoEvents()
                       Return Application.OpenForms(Application.OpenForms.Count - 1)
                   End Function
        For Each menu In {Main().mnuStatement, Main().mnuDailyStatement, Main().mnuDailyUsageByUser, Main().mnuDailyUsageDateWise, Main().mnuSimTally,
                          Main().mnuCouponEntryDetails, Main().mnuInbox, Main().mnuInboxRecharge, Main().mnuUpdateTran, Main().mnuDeleteData}
            Dim f = open(menu)
            Dim named = Function(name As String) f.Controls.Find(name, True)(0)
            ' The names come in pairs: a picker at an even index, then the box it fills.
            ' frmDeleteData has one pair and no search panel; every other screen first opens its
            ' panel with serachtool_Click.
            Dim pairs = {"dtpfrom", "txtdtfrom", "dtpto", "txtdtto"}
            If TypeOf f Is frmDeleteData Then
                pairs = {"dp1", "txtdate"}
            Else
                ' On frmUpdateTran, the recharge timer is stopped before the panel opens, so its
                ' ticks take no part in this screen's run.
                If TypeOf f Is frmUpdateTran Then ObjRecharge.TimerRechargeInfo.Stop()
                Click(f, "serachtool_Click")
            End If
            For i = 0 To pairs.Length - 1 Step 2
                Dim box = named(pairs(i + 1))
                ' The box starts empty, and Today is the day the picker already shows. Picking it
                ' must still write the box, even though the picker's value doesn't change.
                Assert.Equal("", box.Text)
                PickInCalendar(named(pairs(i)), Today)
                Assert.True(Today.ToShortDateString = box.Text, f.Name & "." & box.Name & " holds '" & box.Text & "'")
            Next
            f.Close()
        Next
        ' Answered() returns the messages shown, joined by " | ". Empty means none of the ten
        ' screens showed one.
        Assert.Equal("", Answered())
    End Sub
End Class

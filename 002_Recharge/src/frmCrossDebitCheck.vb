''' <summary>
''' Lists failed recharge records from a chosen date range that have a row in debitdetail but none
''' in CreditDetail, shows their summed amount, and lets the user debit the checked rows through
''' CreditDebitWithBalance. checkrecords builds the shared query text and fills the total, and
''' ReadFolder then runs that same query to fill the list, so checkrecords must run first on every
''' search or refresh. The two date text boxes carry the range into both queries and follow the date
''' pickers through the pickers' handlers. All commands run on the connection con, and the reader,
''' command and list item fields are reused across methods.
''' </summary>
Public Class frmCrossDebitCheck
    ''' <summary>
    ''' Set by checkrecords and read by ReadFolder; it is Nothing until checkrecords has run, so
    ''' ReadFolder must not be called before it.
    ''' </summary>
    Dim query As String
    Dim ans As String
    ''' <summary>
    ''' i is the reader column index in ReadFolder; no holds the auto number of the row being
    ''' debited.
    ''' </summary>
    Dim i, no As Integer
    Dim col As ColumnHeader
    ''' <summary>
    ''' Reused as the loop variable by the fill, check-all and debit code.
    ''' </summary>
    Dim li As ListViewItem
    Dim com, com1 As OleDb.OleDbCommand
    Dim dr, dr1 As OleDb.OleDbDataReader

    Private Sub frmCrossDebitCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The pickers get today's date, and through their handlers so do the text boxes that the
        ' queries read.
        dtpfrom.Value = Now
        dtpto.Value = Now

    End Sub

    ''' <summary>
    ''' Adds a left-aligned header; a width of 0 hides the column while its sub item text is still
    ''' kept and readable.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub

    Private Sub ReadFolder()
        Dim cnt = 0
        Try
            With lsvinbox
                .View = View.Details
                ' Clear removes the columns as well as the items, so the headers are rebuilt on
                ' every load.
                .Clear()
                ' The blank first header sits over the item's own text, which stays empty, leaving
                ' that cell for the check box.
                CreateColumn("", 50)
                ' Hidden column holding the auto number as sub item 1, read back by
                ' counttool_Click.
                CreateColumn("Auto No", 0)
                CreateColumn("Mobile", 100)
                CreateColumn("Service", 70)
                CreateColumn("Type", 40)
                CreateColumn("Amount", 70)
                CreateColumn("Channel", 70)
                CreateColumn("Status", 70)
                CreateColumn("ChannelBalance", 70)
                CreateColumn("SimBalance", 70)
                CreateColumn("RequestDuration", 70)
                CreateColumn("ResponseDuration", 70)
                CreateColumn("ProcessTime", 125)
                CreateColumn("SimTransID", 100)
                CreateColumn("TransID", 70)
                CreateColumn("ClientTransID", 70)
                CreateColumn("SMSText", 70)
                CreateColumn("SMSFrom", 70)
                CreateColumn("CurTime", 125)
                CreateColumn("Username", 70)
                CreateColumn("SimOrSMS", 70)
                CreateColumn("SendSMS", 70)
                CreateColumn("SMSTo", 70)
            End With

            ' Runs the query text from checkrecords, binding the from date and then the to date by
            ' position.
            com = New OleDb.OleDbCommand(query, con)
            com.Parameters.AddWithValue("?", CDate(txtdtfrom.Text))
            com.Parameters.AddWithValue("?", CDate(txtdtto.Text))
            dr = com.ExecuteReader
            While dr.Read()
                ' The item text stays empty, so SubItems(0) is that text and each Add below fills
                ' index 1 onward.
                li = New ListViewItem()
                li.Checked = False
                cnt = cnt + 1
                i = 0
                ' DBNull and empty fields give empty text, which VB compares as equal to Nothing,
                ' so those cells get a single space; reader column 0 goes to sub item 1, the Auto
                ' No.
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                ' Reader columns are placed out of order: column 21 goes to sub item 2 (Mobile),
                ' then columns 4 to 20 fill sub items 3 to 19, so column 6 lands in sub item 5
                ' (Amount) and column 20 in sub item 19 (Username).
                i = 21
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 4
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 5
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 6
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 7
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 8
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                i = 9
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 10
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 11
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 12
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 13
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 14
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 15
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 16
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 17
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 18
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 19
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 20
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                ' Columns 1, 2 and 3 fill the last three sub items, 20 to 22 (SimOrSMS, SendSMS,
                ' SMSTo).
                i = 1
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 2
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                i = 3
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                lsvinbox.Items.Add(li)
            End While
            ' cnt counts the rows added and is shown even when it is 0.
            lblRecords.Text = cnt & " Record(s)"
            dr.Close()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try
    End Sub

    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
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

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' Both boxes must parse as dates before either query runs, since both queries call CDate
        ' on them.
        If Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If
        ' checkrecords goes first because it sets the query text that ReadFolder runs.
        checkrecords()
        Panel1.Visible = False
        ReadFolder()
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ' Only hides the search panel; the list and total stay as they were.
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Handles both close-up and every value change, including changes made from code, so the text
    ''' box always holds the picker's date as a short date string.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub counttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles counttool.Click
        Try
            ' The result is stored as text and compared with vbYes, which has the same numeric
            ' value as DialogResult.Yes.
            ans = MessageBox.Show("Do you really want to Debit checked item", "Debit", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                ' Reads each checked row by the sub item indices ReadFolder set: 1 auto number, 2
                ' mobile, 3 service, 5 amount, 19 username.
                For Each li In lsvinbox.CheckedItems
                    no = li.SubItems.Item(1).Text
                    Dim amnt As Integer
                    ' Amount text is converted to Integer; text that is not numeric throws, the
                    ' Catch reports it, and rows handled before it stay processed.
                    amnt = li.SubItems.Item(5).Text
                    Dim username As String = li.SubItems.Item(19).Text
                    Dim mobile As String = li.SubItems.Item(2).Text
                    Dim service As String = li.SubItems.Item(3).Text
                    ObjFunction = New frmFunction
                    ' The description joins mobile, amount and service with asterisks, so mobile
                    ' 12345, amount 50 and service X give "12345*50*X"; the auto number is passed
                    ' as the last argument.
                    ObjFunction.CreditDebitWithBalance("Dr", username, "Refund", "", amnt, mobile & "*" & amnt & "*" & service, no)
                Next
                MsgBox("Complete")
                ' Reloads the total and then the list after all checked rows are handled.
                checkrecords()
                ReadFolder()

                ' Clearing the box runs its CheckedChanged handler, which unchecks every row.
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click

        ' Refreshes with the current dates under the same validation as the search, without
        ' touching the panel.
        If Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If
        checkrecords()
        ReadFolder()

    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    Private Sub dtpfrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpfrom.KeyDown

    End Sub

    ''' <summary>
    ''' Sets every row's check box to match the check-all box.
    ''' </summary>
    Private Sub chkall_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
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

    Sub checkrecords()
        ' Failed recharges whose CurTime, formatted as short date text, falls between the two
        ' dates, that appear in debitdetail and not in CreditDetail, newest auto number first.
        query = "select * from rechargetable where status='Failed' and Format (CurTime, 'Short Date') between ? and ? and autono not in (select RechargeId from CreditDetail) and autono in (select rechargeid from debitdetail) order by autono desc"
        ' Wraps the same filter as a subquery under SUM of Amount, so the total covers exactly the
        ' rows ReadFolder lists.
        com1 = New OleDb.OleDbCommand("select sum([Amount]) as amnt from (select * from rechargetable where status='Failed' and Format (CurTime, 'Short Date') between ? and ? and autono not in (select RechargeId from CreditDetail) and autono in (select rechargeid from debitdetail) order by autono desc)", con)
        ' OLE DB parameters bind by position, so the from date must be added before the to date.
        ' Both text boxes must hold text CDate can parse; a picker fills its box when its date
        ' changes.
        com1.Parameters.AddWithValue("?", CDate(txtdtfrom.Text))
        ' The upper bound is the chosen end date itself, compared inclusively with a date that has
        ' no time part.
        com1.Parameters.AddWithValue("?", CDate(txtdtto.Text))
        dr1 = com1.ExecuteReader
        ' SUM returns one row even when nothing matches; its null value turns into empty text, so
        ' an empty range shows a blank total rather than 0.
        If dr1.Read() Then
            lblAmnt.Text = dr1("amnt").ToString
        Else
            lblAmnt.Text = ""
        End If
        dr1.Close()
    End Sub
    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        ' Shows the search panel and resets both pickers to now, which refreshes the text boxes
        ' through the pickers' ValueChanged handlers.
        Panel1.Visible = True
        dtpfrom.Value = Now
        dtpto.Value = Now
    End Sub
End Class

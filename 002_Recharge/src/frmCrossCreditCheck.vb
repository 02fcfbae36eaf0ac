' Lists recharges with status 'Success' in a chosen date range that have no matching debit record
' created on or after the start date, and lets the user credit the checked rows. The search
' buttons first check the two date text boxes. checkrecords then builds the shared query, stores
' the parsed dates in fields and shows the total amount, and ReadFolder runs that query to rebuild
' the list view. Crediting reads values back from fixed sub-item positions of each checked row, so
' the column order in ReadFolder and the indexes in counttool_Click must change together. State
' passes between the methods through form-level fields rather than parameters.
Imports System.Data.OleDb
Imports agsXMPP
Imports System.Runtime.InteropServices

Public Class frmCrossCreditCheck
    ''' <summary>
    ''' Set by checkrecords and executed by ReadFolder, so it holds nothing until a search has run.
    ''' </summary>
    Dim query As String
    Dim i As Integer
    Dim no As Integer
    Dim col As ColumnHeader
    ''' <summary>
    ''' Shared by ReadFolder, chkall_CheckedChanged and the credit loop as their working item, and
    ''' each of them overwrites it.
    ''' </summary>
    Dim li As ListViewItem
    Dim com, com1 As System.Data.OleDb.OleDbCommand
    Dim dr, dr1 As System.Data.OleDb.OleDbDataReader
    ''' <summary>
    ''' Parsed from the text boxes in checkrecords and bound again by ReadFolder, so both commands
    ''' use the range of the last search.
    ''' </summary>
    Dim dtFromDate, dtToDate As Date


    ''' <summary>
    ''' The pickers are set to today here, and through their handlers so are the text boxes the
    ''' query reads.
    ''' </summary>
    Private Sub frmCrossCreditCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = Now
        DateTimePicker2.Value = Now
    End Sub
    ''' <summary>
    ''' Headers are added in call order, and that order fixes each column's index in the list.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        Me.lsvinbox.Columns.Add(col)
    End Sub

    Private Sub ReadFolder()

        Dim cnt = 0
        Try
            Me.lsvinbox.View = View.Details
            ' Clear removes the columns as well as the items, which is why every column is created
            ' again below.
            Me.lsvinbox.Clear()

            ' The first header sits over the item text, which is left empty and shows the check
            ' box. The rest line up with the sub-items added for each row. The zero-width Auto No
            ' column is hidden but still holds the key that the credit loop reads.
            Call CreateColumn("", 50)
            Call CreateColumn("Auto No", 0)
            Call CreateColumn("Mobile", 100)
            Call CreateColumn("Service", 70)
            Call CreateColumn("Type", 40)
            Call CreateColumn("Amount", 70)
            Call CreateColumn("Channel", 70)
            Call CreateColumn("Status", 70)
            Call CreateColumn("ChannelBalance", 70)
            Call CreateColumn("SimBalance", 70)
            Call CreateColumn("RequestDuration", 70)
            Call CreateColumn("ResponseDuration", 70)
            Call CreateColumn("ProcessTime", 125)
            Call CreateColumn("SimTransID", 100)
            Call CreateColumn("TransID", 70)
            Call CreateColumn("ClientTransID", 70)
            Call CreateColumn("SMSText", 70)
            Call CreateColumn("SMSFrom", 70)
            Call CreateColumn("CurTime", 125)
            Call CreateColumn("Username", 70)
            Call CreateColumn("SimOrSMS", 70)
            Call CreateColumn("SendSMS", 70)
            Call CreateColumn("SMSTo", 70)

            ' OleDb binds ? placeholders by position, not by name, so the three parameters must
            ' stay in the order from, to, from (the debit rows' bound). The query and the date
            ' fields come from checkrecords, which must run first.
            com = New OleDbCommand(query, con)
            com.Parameters.Add("@dtfrom", OleDbType.Date).Value = dtFromDate
            com.Parameters.Add("@dtto", OleDbType.Date).Value = dtToDate
            com.Parameters.Add("@dtfromtext", OleDbType.Date).Value = dtFromDate
            dr = com.ExecuteReader
            While (dr.Read() = True)
                li = New ListViewItem
                li.Checked = False
                cnt += 1
                i = 0
                ' A DBNull or empty field gives an empty string, which VB treats as equal to
                ' Nothing, so it shows as a single space. Any other value is added as read.
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If
                ' Fields are not taken in reader order. Field 0 goes to sub-item 1 and field 21 to
                ' sub-item 2. Fields 4 to 20 fill sub-items 3 to 19, so sub-item n holds field n+1
                ' there, and fields 1 to 3 come last.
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

                ' Fields 1 to 3 become sub-items 20 to 22, under the SimOrSMS, SendSMS and SMSTo
                ' headers.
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

                Me.lsvinbox.Items.Add(li)

            End While
            ' cnt counts the rows read, so three rows show as "3 Record(s)".
            lblRecords.Text = cnt & " Record(s)"
            dr.Close()
        Catch ex As Exception
            ' Any failure ends up here, including running before checkrecords has set the query.
            ' Rows added before the failure stay in the list.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, , "Error")
        End Try


    End Sub
    ''' <summary>
    ''' Sets every listed row's check box to match chkall. Rows loaded by a later search start
    ''' unchecked.
    ''' </summary>
    Private Sub chkall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        If Me.chkall.Checked = True Then
            For Each li In lsvinbox.Items
                li.Checked = True
            Next
        Else
            For Each li In lsvinbox.Items
                li.Checked = False
            Next
        End If

    End Sub


    Private Sub canceltool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Both boxes must parse as dates before checkrecords calls CDate on them, which would
        ' otherwise throw.
        If Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If
        checkrecords()
        Call ReadFolder()
    End Sub

    Private Sub counttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles counttool.Click
        Dim ans As String
        Try
            ' MessageBox returns DialogResult.Yes, whose value is 6. ans stores it as text, and it
            ' is compared with vbYes, which is also 6.
            ans = MessageBox.Show("Do you really want to Credit checked Item(s)", "Credit", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = vbYes Then
                For Each li In Me.lsvinbox.CheckedItems
                    Dim amount As Integer
                    Dim service, username, mobile As String
                    ' These indexes follow ReadFolder's layout: 1 is reader field 0, 2 is field
                    ' 21, 3 is field 4, 5 is field 6 and 19 is field 20. Text that doesn't convert
                    ' to Integer throws and stops the loop at that row, after the earlier rows
                    ' have already been credited.
                    no = li.SubItems.Item(1).Text
                    amount = li.SubItems.Item(5).Text
                    username = li.SubItems.Item(19).Text
                    mobile = li.SubItems.Item(2).Text
                    service = li.SubItems.Item(3).Text
                    ObjFunction = New frmFunction
                    ' The description joins mobile, service and amount with asterisks, so mobile
                    ' M, service S and amount 20 give "M*S*20". The hidden key no is passed last.
                    ObjFunction.CreditDebitWithBalance("Cr", username, "Recharge", "", amount, mobile & "*" & service & "*" & amount, no)
                Next
                MsgBox("Completed")
                ' Running the search again refreshes the total and the list after the credits, and
                ' clearing chkall resets the select-all box.
                Call checkrecords()
                Call ReadFolder()
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
    Private Sub btnSrch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSrch.Click
        If Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", , "Enter Details")
            Exit Sub
        End If
        checkrecords()
        Call ReadFolder()
        ' Works like canceltool_Click, but also hides the search panel.
        Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' DateTimePicker1 feeds the "to" box and DateTimePicker2 the "from" box, whenever a picker's
    ''' date changes (Mono's picker raises ValueChanged but never CloseUp).
    ''' </summary>
    Private Sub DateTimePicker1_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.CloseUp, DateTimePicker1.ValueChanged
        txtdtto.Text = DateTimePicker1.Value.ToShortDateString
    End Sub

    Private Sub DateTimePicker2_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.CloseUp, DateTimePicker2.ValueChanged
        txtdtfrom.Text = DateTimePicker2.Value.ToShortDateString
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Panel3.Visible = False
    End Sub


    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
        Panel3.Visible = True
        ' Setting the pickers resets both text boxes to today through their handlers, as on load.
        DateTimePicker1.Value = Now
        DateTimePicker2.Value = Now
    End Sub
    Sub checkrecords()
        ' The "to" date is bound as it is: the queries compare it, inclusively, with a date that has
        ' no time part.
        dtToDate = CDate(txtdtto.Text)
        dtFromDate = CDate(txtdtfrom.Text)
        ' Left-joins debit rows created on or after the from date to the successful recharges in
        ' range. Keeping only rows where the join found nothing leaves the recharges with no such
        ' debit, ordered by key.
        Me.query = "select rt.* from(select * from rechargetable where status='Success' and Format (CurTime, 'Short Date') between ? and  ?" _
            & ") rt left outer join (select *  from DebitDetail where  Format (CreatedDate, 'Short Date') >= ? )dd " _
            & " on  rt.autono= dd.rechargeid where dd.rechargeid  is null order by rt.autono"
        ' Sums the amounts of the same rows for lblAmnt. An aggregate without GROUP BY returns one
        ' row, and when nothing matches its value is null, so the label shows an empty string.
        Me.com1 = New OleDbCommand("select sum([rt.amount]) as amnt from(select * from rechargetable where status='Success' and Format (CurTime, 'Short Date') between ? and  ?" _
            & ") rt left outer join (select *  from DebitDetail where  Format (CreatedDate, 'Short Date') >= ? )dd " _
            & " on  rt.autono= dd.rechargeid where dd.rechargeid  is null", con)
        com1.Parameters.Add("@dtfrom", OleDbType.Date).Value = dtFromDate
        com1.Parameters.Add("@dtto", OleDbType.Date).Value = dtToDate
        com1.Parameters.Add("@dtfromtext", OleDbType.Date).Value = dtFromDate
        ' Runs as soon as the search starts, so the total is updated before ReadFolder refills the
        ' list.
        dr1 = com1.ExecuteReader
        If dr1.Read = True Then
            lblAmnt.Text = dr1("amnt").ToString
        Else
            lblAmnt.Text = ""

        End If
        dr1.Close()
    End Sub
End Class

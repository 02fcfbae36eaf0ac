' Shows the pending recharge rows for the services chosen in the main window, and lets the user
' sort them, delete or fail checked rows, and export them. Load turns the shared service string
' into a quoted In list and builds two queries. query fills the list view through ReadFolder, and
' expquery feeds the text and Excel exports. The toolbar buttons rewrite both queries and reload,
' and each delete or status change also calls ReadFolder again. All routines share the connection
' con and the fields com, dr and li.
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Public Class frmPendingRechInfo
    Inherits System.Windows.Forms.Form
    Dim str, filename, query, expquery, Service As String
    ''' <summary>
    ''' a starts with six slots; WriteText enlarges it to the export's field count.
    ''' </summary>
    Dim a(5), MultiServices() As String
    Dim chnl As String
    Dim f As System.IO.FileInfo
    Dim i, j, k, no As Integer
    ''' <summary>
    ''' Holds the header last made by CreateColumn and, after a sort, the sorted header; SortRecord
    ''' depends on both uses.
    ''' </summary>
    Dim col As ColumnHeader
    Dim li As ListViewItem
    ''' <summary>
    ''' Set True by each reload so that the first sort afterwards leaves col's image key alone,
    ''' since col then still points at the last created column.
    ''' </summary>
    Dim first As Boolean
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader

    Private Sub frmPendingRechInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quotes are removed because the names are pasted inside quoted SQL text.
        recharge_info_service = recharge_info_service.Replace("'", "")
        If recharge_info_service.Contains(",") Then
            MultiServices = recharge_info_service.Split(",")
            For Each service1 As String In MultiServices
                ' The name ends at the entry's last "(", where the main window adds its number; an
                ' entry without "(" (part of a name that holds a comma) is taken whole. For example,
                ' "A (1),B (2)" becomes "A,B,", then "A,B", then "A','B", which fits inside In ('...').
                Service &= Trim(If(service1.Contains("("), service1.Substring(0, service1.LastIndexOf("(")), service1)) & ","
            Next
            ' Drops the trailing comma left by the loop.
            Service = Service.Substring(0, Service.LastIndexOf(","))
            Service = Trim((Service.Replace(",", "','")))
        Else
            If recharge_info_service.Contains("(") Then
                ' A single entry follows the same rule: "A (1)" gives "A".
                Service &= Trim(recharge_info_service.Substring(0, recharge_info_service.LastIndexOf("(")))
            Else
                Service = recharge_info_service
            End If
        End If
        ' Shows today's pending rows, newest first, at most 1000. Now.Date becomes text in the
        ' local date format, and a row matches only if the database's Format(curtime, 'Short
        ' Date') gives the same text.
        query = "select top 1000 * from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status = 'Pending' order by autono desc"
        expquery = "select RechargeMobileNo,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,UserName,SimOrSMS,SendSMS,SMSTo from rechargetable where Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and Status = 'Pending' order by autono desc"
        Call ReadFolder()
    End Sub
    ''' <summary>
    ''' Adds a left-aligned header and leaves it in the shared col field, which SortRecord reads.
    ''' </summary>
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub
    Private Sub ReadFolder()
        Try
            first = True
            lsvinbox.View = View.Details
            ' Clear removes both items and columns, so the columns are rebuilt on every reload.
            lsvinbox.Clear()
            CreateColumn("", 50)
            ' Width 0 hides Auto No, but delete and fail still read its value as sub-item 1.
            CreateColumn("Auto No", 0)
            CreateColumn("Mobile", 100)
            CreateColumn("Service", 70)
            CreateColumn("Type", 40)
            CreateColumn("Amount", 70)
            CreateColumn("Channel", 70)
            CreateColumn("Status", 70)
            CreateColumn("ChannelBalanec", 70)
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
            ' query selects every column, and the loop reads indexes up to 21, so the table must
            ' have at least 22 columns.
            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader
            Do While dr.Read
                ' A new item already holds sub-item 0 with empty text under the blank first
                ' header, so the first Add lands at index 1 under Auto No. Each later Add lines up
                ' with the next header.
                li = New ListViewItem()
                li.Checked = False
                i = 0
                ' A database null gives "" from ToString, and VB compares Nothing as "", so null
                ' or empty values are shown as a single space.
                If dr(i).ToString <> Nothing Then
                    li.SubItems.Add(dr(i))
                Else
                    li.SubItems.Add(" ")
                End If

                ' Field 21 goes under Mobile, then fields 4 to 20 fill Service through Username,
                ' so the display order differs from the table order.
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
                ' Fields 1 to 3 go last, under SimOrSMS, SendSMS and SMSTo.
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
            Loop
            dr.Close()
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the order by comparing the clicked header with col and checking its arrow key. For
    ''' example, after a reload, clicking Mobile sorts ascending because col is still the SMSTo
    ''' header. Clicking Mobile again finds "arrow-up.gif" and sorts descending.
    ''' </summary>
    Private Sub SortRecord(ByVal c As Integer)
        Dim clickCol As ColumnHeader = lsvinbox.Columns(c)
        Dim order As SortOrder
        If col Is Nothing Then
            order = SortOrder.Ascending
        Else
            If clickCol.Equals(col) Then
                If col.ImageKey = "arrow-up.gif" Then
                    order = SortOrder.Descending
                Else
                    order = SortOrder.Ascending
                End If
            Else
                order = SortOrder.Ascending
            End If
            ' After the first sort, the previous header's arrow is cleared before the new one is
            ' set.
            If Not first Then
                col.ImageKey = ""
            End If
            first = False
        End If
        col = clickCol
        If order = SortOrder.Ascending Then
            col.ImageKey = "arrow-up.gif"
        Else
            col.ImageKey = "arrow-down.gif"
        End If
        ' The comparer receives the column index and the chosen order.
        lsvinbox.ListViewItemSorter = New ListViewComparer(c, order)
        lsvinbox.Sort()
    End Sub
    Private Sub lsvinbox_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvinbox.ColumnClick
        Call SortRecord(e.Column)
    End Sub
    Private Sub deletetool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deletetool.Click
        Call DeleteRecords()
    End Sub
    Private Sub DeleteRecords()
        Try
            Dim Result As String = MessageBox.Show("Really  want to Delete Checked Records?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Result = MsgBoxResult.Yes Then
                ' Each checked row is deleted by its Channel text (sub-item 6) and Auto No
                ' (sub-item 1). OleDb binds ? markers by position, so the AddWithValue calls must
                ' stay in this order.
                For Each li In lsvinbox.CheckedItems
                    no = li.SubItems(1).Text
                    chnl = li.SubItems(6).Text
                    com = New OleDbCommand("delete from rechargetable where channel=? and autono=?", con)
                    com.Parameters.AddWithValue("@channel", chnl)
                    com.Parameters.AddWithValue("@autono", no)
                    com.ExecuteNonQuery()
                Next
                ' The reload runs after the loop because ReadFolder clears the items being
                ' iterated.
                Call ReadFolder()
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    Private Sub exporttool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str
            If str <> "" Then
                Try
                    ' The extension is the text after the last "."; "out.XLSX" gives "xlsx". A
                    ' name without a dot is compared whole and falls to Invalid File Type.
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        Call WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        Call WriteText()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        ' CSV and text files get the same comma-separated output.
                        Call WriteText()
                    Else
                        MsgBox("Invalid File Type", , "Invalid Type")
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString & vbNewLine & ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    Private Sub WriteText()
        ' Writes a header line of field names, then one line per row of expquery, passing each
        ' value through CsvField.
        Dim sw As New StreamWriter(filename)
        com = New OleDbCommand(expquery, con)
        dr = com.ExecuteReader()
        ' ReDim drops the old contents, which is harmless because every slot is rewritten below.
        If a.Length < dr.FieldCount Then
            ReDim a(dr.FieldCount - 1)
        End If
        For i = 0 To dr.FieldCount - 1
            a(i) = dr.GetName(i)
        Next
        ' Passing FieldCount limits the join, so leftover slots from a larger array are not
        ' written.
        sw.WriteLine(String.Join(",", a, 0, dr.FieldCount))
        Do While (dr.Read())
            For i = 0 To dr.FieldCount - 1
                ' Null values become empty fields.
                If dr(i).ToString <> Nothing Then
                    a(i) = dr(i)
                Else
                    a(i) = ""
                End If
            Next

            str = CsvField(a(0))
            For i = 1 To dr.FieldCount - 1
                str = str & "," & CsvField(a(i))
            Next
            sw.WriteLine(str)
        Loop
        dr.Close()
        sw.Close()
    End Sub
    Private Sub WriteExcel()
        Dim objexcel As Excel.Application = New Excel.Application()
        Try
            ' The template is looked up beside the project folder: "\bin\debug" is removed from
            ' the startup path, ignoring case, before "\Data\DummyRecharge.xlsx" is added.
            Dim template As String = Replace(Application.StartupPath(), "\bin\debug", "", 1, -1, CompareMethod.Text)
            template &= "\Data\DummyRecharge.xlsx"
            f = New System.IO.FileInfo(template)
            ' The template overwrites any existing file at the chosen path, and rows are then
            ' written into that copy.
            f.CopyTo(filename, True)
            Dim objbook As Excel.Workbook = objexcel.Workbooks.Open(filename)
            Dim objsheet As Excel.Worksheet = objbook.ActiveSheet
            com = New OleDbCommand(expquery, con)
            dr = com.ExecuteReader()
            ' Rows start at sheet row 2, leaving row 1 as it is in the template.
            k = 2
            Do While (dr.Read())
                j = 65
                ' Only the first 15 fields go to the sheet. Chr(65) to Chr(79) gives columns A to
                ' O, so the second record's field 14 lands in O3.
                For i = 0 To 14
                    objsheet.Range(Chr(j) & k).Value = dr(i)
                    j = j + 1
                Next
                k = k + 1
            Loop
            dr.Close()
            objbook.Save()
            objbook.Close()
            objexcel.Quit()
            objsheet = Nothing
            objbook = Nothing
            objexcel = Nothing
        Catch ex As Exception
            ' A failure part way still closes the reader and ends the Excel started above.
            If dr IsNot Nothing Then dr.Close()
            objexcel.Quit()
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    Private Sub chkall_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkall.CheckedChanged
        ' Checks or unchecks every row to match the box.
        If chkall.Checked Then
            For Each li In lsvinbox.Items
                li.Checked = True
            Next
        Else
            For Each li In lsvinbox.Items
                li.Checked = False
            Next
        End If
    End Sub
    Private Sub lsvinbox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvinbox.KeyUp
        ' The Delete key goes through the same confirmation as the delete button.
        If e.KeyCode = Keys.Delete Then
            Call DeleteRecords()
        End If
    End Sub
    Private Sub canceltool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles canceltool.Click
        ' Restores today's pending view. This expquery leaves out UserName, so text exports then
        ' have 18 fields. The first 15, which Excel receives, are the same.
        query = "select top 1000 * from rechargetable where  Status = 'Pending' and " & "Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and " & "Status='Pending' order by autono  desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where " & "Format (curtime, 'Short Date') ='" & Now.Date & "' and Service In ('" & Service & "') and " & "Status = 'Pending' order by autono desc"

        Call ReadFolder()
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
    Private Sub alltool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles alltool.Click
        ' Drops the date filter and the 1000-row limit, so pending rows from every day are listed.
        query = "select * from rechargetable where  Service In ('" & Service & "') and Status = 'Pending' order by autono desc"
        expquery = "select RechargeMobileno,Service,SerType,Amount,Channel,Status,ChannelBalance,SimBalance,RequestDuration,ResponseDuration,SimTransID,TransID,SMSText,SMSFrom,CurTime,SimOrSMS,SendSMS,SMSTo from rechargetable where Service In ('" & Service & "') and Status = 'Pending' order by autono desc"
        Call ReadFolder()

    End Sub

    Private Sub btnPendingToFail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPendingToFail.Click
        Try
            ' Asks for confirmation, then marks the checked rows as failed.
            Dim Result As String = MessageBox.Show("Do you really want to change status to Failed(s)?", "Failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Result = MsgBoxResult.Yes Then
                For Each li In lsvinbox.CheckedItems
                    no = li.SubItems(1).Text
                    chnl = li.SubItems(6).Text
                    ' Sub-item 7 is the Status column. Rows whose status is not pending (in any
                    ' letter case) are skipped.
                    Dim status As String = li.SubItems(7).Text
                    If LCase(status) = "pending" Then
                        com = New OleDbCommand("update  rechargetable  set status='Failed' where channel=? and autono=?", con)
                        com.Parameters.AddWithValue("@channel", chnl)
                        com.Parameters.AddWithValue("@autono", no)
                        com.ExecuteNonQuery()
                        ' Adds a notify row keyed by the same Auto No, with the remaining values
                        ' fixed.
                        com = New OleDbCommand("insert into notify values (?, false, '',false )", con)
                        com.Parameters.AddWithValue("@autono", no)
                        com.ExecuteNonQuery()
                    End If
                Next
                ' query filters on Pending, so the reload drops the rows just failed.
                Call ReadFolder()
                chkall.Checked = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
End Class

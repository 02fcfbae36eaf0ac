' Shows a user's statement of credit and debit entries in a list view and exports it to a file. On
' load, or from the search panel, a UNION query over CreditDetail and DebitDetail is built and
' kept in the query field. ReadFolder runs that query to fill the list, and a search also sums
' debits and credits into two labels. Export runs the same stored query again, either to a
' comma-separated text file or into a copy of an Excel template, so the file matches whatever
' statement was last built.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports Microsoft.Office.Interop
Public Class frmStatement
    ''' <summary>
    ''' Shared scratch string: it holds the chosen export path and is then reused for each CSV line
    ''' in WriteText.
    ''' </summary>
    Dim str As String
    Dim filename As String
    ''' <summary>
    ''' Last statement query built by Load or cmdsearch_Click. ReadFolder, WriteText and WriteExcel
    ''' all run it, so it must be set before any of them is called.
    ''' </summary>
    Dim query As String
    ''' <summary>
    ''' Holds one row's field values in WriteText; the statement query returns nine fields, which
    ''' fit in these ten slots.
    ''' </summary>
    Dim a(9) As String
    Dim ext As String
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    Dim proc As Process
    Dim com As OleDbCommand
    Dim com1 As OleDbCommand
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Private Sub frmStatement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' StatementUserName is set outside this form. It is reset to empty once the statement has
        ' been loaded.
        If StatementUserName <> "" Then
            ' Both halves of the UNION select nine columns in the same order. Credit rows put '-'
            ' in Debit and debit rows put '-' in Credit, so each row fills only one amount column.
            ' The date bounds are 30 days back and one day ahead of now.
            query = "SELECT   CreatedDate as [Date] ,Remark,PaymentType as PaymentBY,'-' as Debit,Amount as Credit ,CurrentBalance as Balance ,CreditType as Type ,DebitFromUser as Against,RechargeId from CreditDetail where UserName='" & Replace(StatementUserName, "'", "''") & "' and CreatedDate between #" & JetDate(DateAdd(DateInterval.Day, 1, Date.Now)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, -30, Date.Now)) & "# UNION SELECT   CreatedDate as [Date] ,Remark,PaymentType as PaymentBY,Amount as Debit ,'-' as Credit,CurrentBalance as Balance ,DebitType as Type ,CreditToUser as Against,RechargeId from DebitDetail where UserName='" & Replace(StatementUserName, "'", "''") & "' and CreatedDate between #" & JetDate(DateAdd(DateInterval.Day, 1, Date.Now)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, -30, Date.Now)) & "# "

            query = query & " order by [Date] desc"
            ReadFolder()
            StatementUserName = ""
        End If

        Panel1.Hide()
        Panel2.Hide()
    End Sub
    Private Sub CreateColumn(ByVal s As String, ByVal w As Integer)
        col = New ColumnHeader()
        col.Text = s
        col.Width = w
        col.TextAlign = HorizontalAlignment.Left
        lsvinbox.Columns.Add(col)
    End Sub
    ''' <summary>
    ''' Rebuilds the columns, then reads every row of query into lsvinbox and shows the row count.
    ''' Any error is reported in a message box instead of being thrown.
    ''' </summary>
    Private Sub ReadFolder()
        Try
            Dim c = 0
            lsvinbox.View = View.Details
            lsvinbox.Clear()
            ' A new ListViewItem already holds its own empty text, so that text sits in this
            ' narrow blank column. The subitems added later then line up with Date onward.
            Call CreateColumn("", 5)
            Call CreateColumn("Date", 130)
            Call CreateColumn("Remark", 130)
            Call CreateColumn("PaymentBy", 130)
            Call CreateColumn("Debit", 130)
            Call CreateColumn("Credit", 130)
            Call CreateColumn("Balance", 130)
            Call CreateColumn("Type", 130)
            Call CreateColumn("Against", 100)
            Call CreateColumn("RechargeId", 100)

            com = New OleDbCommand(query, con)
            dr = com.ExecuteReader
            Do While dr.Read()
                li = New ListViewItem()
                li.Checked = False
                For i = 0 To dr.FieldCount - 1
                    ' DBNull.ToString gives "", and VB treats "" as equal to Nothing. So a null or
                    ' empty field becomes a single space, which keeps later values in their
                    ' columns.
                    If dr(i).ToString <> Nothing Then
                        li.SubItems.Add(dr(i))
                    Else
                        li.SubItems.Add(" ")
                    End If

                Next
                lsvinbox.Items.Add(li)
                c = c + 1
            Loop
            dr.Close()
            lblRecords.Text = c & " Record(s)"
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

    Private Sub cmdsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsearch.Click
        ' The text boxes are checked, not the pickers, because a user may also type dates straight
        ' into them.
        If txtdtfrom.Text = "" Or txtdtto.Text = "" Then
            MsgBox("Enter Date to Search.", MsgBoxStyle.OkOnly, "Enter Details")
        ElseIf Not IsDate(txtdtfrom.Text) Or Not IsDate(txtdtto.Text) Then
            MsgBox("Enter a valid Date.", MsgBoxStyle.OkOnly, "Enter Details")
        Else
            ' One day is added to the "to" date because CreatedDate can carry a time of day. For a
            ' "to" date of 5 March, the upper bound becomes 6 March, so entries made during 5
            ' March are included.
            query = "SELECT   CreatedDate as [Date] ,Remark,PaymentType as PaymentBY,'-' as Debit,Amount as Credit ,CurrentBalance as Balance ,CreditType as Type ,DebitFromUser as Against,RechargeId from CreditDetail where UserName='" & Replace(txtuname.Text, "'", "''") & "' and  CreatedDate between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "#    UNION SELECT   CreatedDate as [Date] ,Remark,PaymentType as PaymentBY,Amount as Debit ,'-' as Credit,CurrentBalance as Balance ,DebitType as Type ,CreditToUser as Against,RechargeId from DebitDetail where UserName='" & Replace(txtuname.Text, "'", "''") & "' and CreatedDate between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "# "

            query = query & " order by [Date] desc"

            ' This totals query uses UNION ALL, unlike the statement query's UNION. Equal rows are
            ' therefore not merged and each amount is counted. The missing side of each row is
            ' '0', so one SUM adds only debits and the other only credits.
            com1 = New OleDbCommand("select sum(Debit) as Debit, sum(Credit) as Credit from (SELECT   '0' as Debit,Amount as Credit from CreditDetail where UserName='" & Replace(txtuname.Text, "'", "''") & "' and  CreatedDate between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "#    UNION ALL SELECT  Amount as Debit,  '0' as Credit from DebitDetail where UserName='" & Replace(txtuname.Text, "'", "''") & "' and CreatedDate between #" & JetDate(CDate(txtdtfrom.Text)) & "# and  #" & JetDate(DateAdd(DateInterval.Day, 1, CDate(txtdtto.Text))) & "#  )", con)
            dr1 = com1.ExecuteReader
            ' A SUM with no GROUP BY yields one row. If nothing matches, the sums are null and the
            ' labels show empty text.
            If dr1.Read = True Then
                lblDr1.Text = dr1.Item("Debit").ToString
                lblCr.Text = dr1.Item("Credit").ToString
            Else
                lblDr1.Text = ""
                lblCr.Text = ""
            End If
            dr1.Close()

            ' ReadFolder runs only after query has been replaced above, so the list shows the new
            ' search.
            ReadFolder()
            Call SrchClear()
            Panel1.Hide()
        End If
    End Sub

    Private Sub serachtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serachtool.Click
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

    ''' <summary>
    ''' Handling CloseUp, ValueChanged and DropDown keeps txtdtfrom in step with the picker,
    ''' whichever way the picker is used.
    ''' </summary>
    Private Sub dtpfrom_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpfrom.CloseUp, dtpfrom.ValueChanged, dtpfrom.DropDown
        txtdtfrom.Text = dtpfrom.Value.ToShortDateString
    End Sub

    Private Sub dtpto_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpto.CloseUp, dtpto.ValueChanged, dtpto.DropDown
        txtdtto.Text = dtpto.Value.ToShortDateString
    End Sub

    Private Sub txtmobile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmobile.Leave
        ' Fills the user name from the first Userinfo row whose MobileNo matches. If nothing
        ' matches, txtuname keeps whatever it already held.
        com1 = New OleDbCommand("select UName from Userinfo where MobileNo='" & Replace(txtmobile.Text, "'", "''") & "'", con)
        dr1 = com1.ExecuteReader
        If dr1.Read = True Then
            txtuname.Text = dr1.GetString(0)
        End If
        dr1.Close()
    End Sub

    Private Sub cmdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdreset.Click
        SrchClear()
    End Sub
    ''' <summary>
    ''' Puts both pickers back to today and empties all four inputs. Setting the picker values first
    ''' may raise ValueChanged, which writes dates into the text boxes, so the Clear calls come
    ''' after.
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

    Private Sub exporttool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exporttool.Click
        Try
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

            SaveFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()
            str = SaveFileDialog1.FileName
            filename = str
            If str <> "" Then
                Try
                    ' The extension is the text after the last dot, compared in lower case.
                    ' "Report.XLSX" gives "xlsx". A name with no dot makes LastIndexOf return -1,
                    ' so the whole name is compared and lands in "Invalid File Type".
                    If str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                        ' ext is set only on this branch. WriteExcel uses it to pick the matching
                        ' template.
                        ext = str.Substring(str.LastIndexOf(".") + 1).ToLower
                        Call WriteExcel()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                        ' .txt and .csv both get the same comma-separated output.
                        Call WriteText()
                    ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Then
                        Call WriteText()
                    Else
                        MsgBox("Invalid File Type", MsgBoxStyle.OkOnly, "Invalid Type")
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString & vbNewLine & ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the stored query again rather than reading the list view, writing a header line and
    ''' then one comma-joined line per row. Null or empty fields are written as empty strings.
    ''' </summary>
    Private Sub WriteText()
        Dim sw As New StreamWriter(filename)
        sw.WriteLine("Date/Time,Remark,PaymentBy,Debit,Credit,Balance,Type,Against,RechargeId")
        com = New OleDbCommand(query, con)
        dr = com.ExecuteReader
        Do While dr.Read()
            For i = 0 To dr.FieldCount - 1
                If dr(i).ToString <> Nothing Then
                    a(i) = dr(i)
                Else
                    a(i) = ""
                End If
            Next
            str = CsvField(a(0))
            For i = 1 To dr.FieldCount - 1
                str = str + "," + CsvField(a(i))
            Next

            sw.WriteLine(str)
        Loop
        dr.Close()
        sw.Close()
        MsgBox("Export Completed")
    End Sub
    Private Sub WriteExcel()
        ' Process ids of Excel are recorded before the Application is created. ExcelStartedSince
        ' can then pick out the processes started after this point, and those are killed at the
        ' end.
        Dim excelBefore As Integer() = ExcelIds()
        Dim portApp As New Excel.Application
        Dim tempdoc As Excel.Workbook
        Dim sheet As Excel.Worksheet

        Try
            Dim path As String
            If ext = "xlsx" Then
                path = AppPath & "\Excel\DummyStatement.xlsx"
            Else
                path = AppPath & "\Excel\DummyStatement.xls"
            End If

            Dim f As FileInfo
            f = New FileInfo(path)
            ' The template is copied over the chosen file (overwrite is True) and then opened from
            ' there. The export therefore keeps the template's layout and saves in place.
            f.CopyTo(filename, True)
            tempdoc = portApp.Workbooks.Open(filename)
            sheet = tempdoc.ActiveSheet
            ' An unset query field is Nothing, which VB compares equal to "". In that case this
            ' goes to the "No Data To Export" branch.
            If query <> "" Then
                com = New OleDbCommand(query, con)
                dr = com.ExecuteReader
                ' Data starts at row 2, leaving row 1 of the template untouched.
                k = 2
                Do While dr.Read()
                    ' Chr(65) is "A", so fields 0 to 8 go to columns A through I. The second
                    ' record, with k = 3, fills A3 to I3.
                    j = 65
                    For i = 0 To 8
                        sheet.Range(Chr(j) & k).Value = dr(i)
                        j = j + 1
                    Next
                    k = k + 1
                Loop
                dr.Close()
                tempdoc.Save()
                tempdoc.Close()
                portApp.Quit()
                sheet = Nothing
                tempdoc = Nothing
                portApp = Nothing
                ' Quit alone may leave the Excel process running. The processes found since
                ' excelBefore are killed after the workbook has been saved and closed.
                Dim pr As Process() = ExcelStartedSince(excelBefore)
                Dim n As Integer
                For n = 0 To pr.Length - 1
                    proc = pr(n)
                    proc.Kill()
                Next
                MsgBox("Export Completed")
            Else
                Dim pr As Process() = ExcelStartedSince(excelBefore)
                ' This local j hides the class field j within this branch.
                Dim j As Integer
                For j = 0 To pr.Length - 1
                    proc = pr(j)
                    proc.Kill()
                Next
                MsgBox("No Data To Export")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub


    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
End Class

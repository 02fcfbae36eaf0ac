' Maintains the CouponEntry table through a grid-backed form: rows can be added, edited, deleted
' or bulk-imported from a spreadsheet or text file opened through Excel. Clicking a grid row
' copies its columns into the edit fields and remembers its Autono, which edit and delete then
' target. The form switches between a browse state and an entry state through EnableText and
' EnableButton, and the context field tells cmdsave_Click whether to insert or update. Manual and
' imported rows both skip duplicates, matched on Service, type, amount and Vno, before inserting
' with a key from FindNextNo. Each change ends by calling ShowGrid to reload the grid.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Public Class frmCouponEntry

    ''' <summary>
    ''' Set to True by checkAlready when a matching row exists; checkAlready never clears it, so
    ''' cmdsave_Click resets it to False before each check.
    ''' </summary>
    Dim flag As Boolean
    ''' <summary>
    ''' Set to True by checkAlreadyExcel for a duplicate import row; getXlFile resets it to False
    ''' before each row is checked.
    ''' </summary>
    Dim FlagExcel As Boolean
    Dim pos As Integer
    ''' <summary>
    ''' Autono of the grid row last clicked in browse state; the update and delete statements use
    ''' it, and it stays 0 until a row is clicked.
    ''' </summary>
    Dim GetCAutono As Integer
    ''' <summary>
    ''' Set to "Add" or "Edit" by the buttons; cmdsave_Click inserts only for "Add" and updates for
    ''' any other value.
    ''' </summary>
    Dim context As String
    ''' <summary>
    ''' Path chosen in cmdbrowse_Click; getXlFile opens this path, and it also requires txtfile.Text
    ''' to be non-empty.
    ''' </summary>
    Dim str As String

    ''' <summary>
    ''' "Text" for .csv and .txt files, "Excel" for .xls and .xlsx, deciding which sheet getXlFile
    ''' reads.
    ''' </summary>
    Dim stype As String
    Dim com As OleDbCommand
    Dim dr As OleDbDataReader
    ''' <summary>
    ''' Excel process IDs captured by cmdstart_Click before the import starts, the baseline
    ''' KillExcelProcess compares against.
    ''' </summary>
    Dim excelBefore As Integer()

    ''' <summary>
    ''' Starts in browse state with the grid loaded and every input locked.
    ''' </summary>
    Private Sub frmCouponEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ShowGrid()
            EnableText(False)
            EnableButton(True)
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    Public Sub EnableText(ByVal enable As Boolean)
        cmbapptype.Enabled = enable
        cmbsimapp.Enabled = enable
        cmbStatus.Enabled = enable
        txtAmnt.Enabled = enable
        txtVno.Enabled = enable
        txtSrNo.Enabled = enable
    End Sub

    ''' <summary>
    ''' Browse state turns add, edit and delete on and save and cancel off; entry state is the
    ''' reverse. dgsim_Click reads cmdsave.Enabled to tell which state is active.
    ''' </summary>
    Public Sub EnableButton(ByVal enable As Boolean)
        cmdadd.Enabled = enable
        cmdedit.Enabled = enable
        cmdsave.Enabled = Not enable
        cmddelete.Enabled = enable
        cmdcancel.Enabled = Not enable

    End Sub

    Public Sub ClearText()
        cmbapptype.Text = ""
        cmbsimapp.Text = ""
        cmbStatus.Text = ""
        txtAmnt.Clear()
        txtVno.Clear()
        txtSrNo.Clear()
    End Sub

    ''' <summary>
    ''' Reloads all CouponEntry rows, ordered by Autono, into the grid and refills the service list
    ''' from GlobalService; the grid's column order must match the indexes read in dgsim_Click.
    ''' </summary>
    Private Sub ShowGrid()
        Try
            Dim dt As New DataTable
            Dim dt1 As New DataTable
            da = New OleDb.OleDbDataAdapter("select * from CouponEntry order by Autono", con)
            da.Fill(dt)
            lblcount.Text = dt.Rows.Count & " Records"
            dgsim.DataSource = dt
            dgsim.Enabled = dt.Rows.Count > 0 ' Mono's read-only grid throws when an empty grid takes focus
            da = New OleDb.OleDbDataAdapter("select Service from GlobalService", con)
            da.Fill(dt1)
            cmbsimapp.DataSource = dt1
            cmbsimapp.ValueMember = "Service"


            ' Binding a data source selects its first item, so both combos are reset to show no
            ' choice.
            cmbsimapp.SelectedIndex = -1
            cmbapptype.SelectedIndex = -1
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enters entry state with empty fields so a new row can be typed; cmdsave_Click then inserts
    ''' it.
    ''' </summary>
    Private Sub cmdadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdadd.Click
        context = "Add"
        EnableText(True)
        EnableButton(False)
        ClearText()
        cmbsimapp.Focus()
    End Sub

    ''' <summary>
    ''' Service and type are locked in edit state because the update in cmdsave_Click writes only
    ''' amount, Vno, SrNo and status, locating the row by GetCAutono.
    ''' </summary>
    Private Sub cmdedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdedit.Click
        If cmbsimapp.Text <> "" Then
            context = "Edit"
            EnableText(True)
            EnableButton(False)
            cmbsimapp.Enabled = False
            cmbapptype.Enabled = False
            txtAmnt.Focus()
        End If
    End Sub

    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        Try
            ' With either combo empty nothing is written, but the form still returns to browse
            ' state below.
            If cmbsimapp.Text <> "" And cmbapptype.Text <> "" Then
                If context = "Add" Then
                    flag = False
                    ' SrNo is not part of the duplicate test, so two rows that differ only in SrNo
                    ' count as the same.
                    checkAlready(cmbsimapp.Text, cmbapptype.Text, txtAmnt.Text, txtVno.Text)
                    If flag = False Then
                        Dim id As Object
                        id = FindNextNo("CouponEntry")
                        ' OLE DB binds ? placeholders by position, not by name, so the
                        ' AddWithValue calls must follow column order: Service, type, amount, Vno,
                        ' SrNo. A new row starts with status 'UnUsed', then NULL, '0' and two '-'
                        ' values for the remaining columns.
                        com = New OleDbCommand("insert into CouponEntry values (" & id & ",?,?,?,?,?,'UnUsed',NULL,'0','" & "-" & "','" & "-" & "' ) ", con)
                        com.Parameters.AddWithValue("@Service", cmbsimapp.Text)
                        com.Parameters.AddWithValue("@type", cmbapptype.Text)
                        com.Parameters.AddWithValue("@amount", txtAmnt.Text)
                        com.Parameters.AddWithValue("@Vno", txtVno.Text.Trim)
                        com.Parameters.AddWithValue("@SrNo", txtSrNo.Text.Trim)
                        com.ExecuteNonQuery()
                        MsgBox("Record Saved", , "Insert Record")
                    End If
                Else
                    ' Same positional binding: amount, Vno, SrNo and status, in the order added
                    ' below.
                    com = New OleDbCommand("update CouponEntry set amount=?,Vno=?, SrNo=?,status = ? where autono=" & GetCAutono & " ", con)
                    com.Parameters.AddWithValue("@amount", txtAmnt.Text)
                    com.Parameters.AddWithValue("@Vno", txtVno.Text.Trim)
                    com.Parameters.AddWithValue("@SrNo", txtSrNo.Text.Trim)
                    com.Parameters.AddWithValue("@status", cmbStatus.Text)
                    com.ExecuteNonQuery()
                    MsgBox("Record Updated", , "Update Record")
                End If
            End If
            ClearText()
            EnableText(False)
            EnableButton(True)
            ShowGrid()
            cmdadd.Focus()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    Private Sub cmddelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddelete.Click
        Try
            ' Deletes the row whose Autono the last grid click stored; the form stays in browse
            ' state.
            com = New OleDbCommand("delete from CouponEntry where autono=" & GetCAutono & " ", con)
            com.ExecuteNonQuery()
            MsgBox("Record Deleted", , "Delete Record")
            ClearText()
            ShowGrid()
        Catch ex As Exception
            MsgBox(ex.Message, , "Error in Delete")
        End Try
    End Sub
    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ClearText()
        EnableText(False)
        EnableButton(True)
        ShowGrid()
        Label1.Focus()   ''last label
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    Private Sub dgsim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgsim.Click
        ' Only in browse state; during add or edit, a grid click would otherwise overwrite the
        ' values being typed.
        If cmdsave.Enabled = False Then
            pos = dgsim.CurrentRowIndex
            ' Column indexes follow the CouponEntry layout loaded by ShowGrid: 0 Autono, 1
            ' Service, 2 type, 3 amount, 4 Vno, 5 SrNo, 6 status.
            GetCAutono = CInt(dgsim.Item(pos, 0))
            cmbsimapp.Text = CStr(dgsim.Item(pos, 1))
            cmbapptype.Text = CStr(dgsim.Item(pos, 2))
            cmbStatus.Text = CStr(dgsim.Item(pos, 6))
            txtAmnt.Text = CStr(dgsim.Item(pos, 3))
            txtVno.Text = CStr(dgsim.Item(pos, 4))
            txtSrNo.Text = CStr(dgsim.Item(pos, 5))

        End If
    End Sub
    ''' <summary>
    ''' Looks for a row with the same four values and, if one is found, sets flag and tells the
    ''' user. The reader is closed before the caller runs its insert on the same connection.
    ''' </summary>
    Public Sub checkAlready(ByVal ser As String, ByVal type As String, ByVal amt As String, ByVal Vno As String)
        com = New OleDbCommand("select * from CouponEntry where Service=? and type=? and amount=? and Vno=?", con)
        com.Parameters.AddWithValue("@Service", ser)
        com.Parameters.AddWithValue("@type", type)
        com.Parameters.AddWithValue("@amount", amt)
        com.Parameters.AddWithValue("@Vno", Vno)
        dr = com.ExecuteReader()
        If dr.Read Then
            flag = True
            MsgBox("Record Already Exist.", , "Exist")

        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Same lookup as checkAlready but silent, setting FlagExcel so an import skips duplicates
    ''' without a message for each row.
    ''' </summary>
    Public Sub checkAlreadyExcel(ByVal ser As String, ByVal type As String, ByVal amt As String, ByVal Vno As String)
        com = New OleDbCommand("select * from CouponEntry where Service=? and type=? and amount=? and Vno=?", con)
        com.Parameters.AddWithValue("@Service", ser)
        com.Parameters.AddWithValue("@type", type)
        com.Parameters.AddWithValue("@amount", amt)
        com.Parameters.AddWithValue("@Vno", Vno)
        dr = com.ExecuteReader()
        If dr.Read Then
            FlagExcel = True
        End If
        dr.Close()
    End Sub
    Private Sub cmbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbImport.Click
        Panel1.Show()
        Panel1.BringToFront() ' Mono would leave a panel first shown late under later controls
    End Sub

    Private Sub cmdbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowse.Click

        OpenFileDialog1.InitialDirectory = System.Environment.GetFolderPath( _
                Environment.SpecialFolder.DesktopDirectory)
        OpenFileDialog1.Filter = "Excel,CSV & Text (*.xls;*.xlsx;*.csv;*.txt)|*.xls;*.xlsx;*.csv;*.txt"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        str = OpenFileDialog1.FileName
        txtfile.Text = str
        ' A cancelled dialog leaves FileName empty, so no file type is set.
        If str <> "" Then
            Try

                ' The extension is the text after the last dot, lowercased, so "list.CSV" gives
                ' "csv" and stype "Text". A name with no dot makes LastIndexOf return -1, so the
                ' whole path is compared and rejected as invalid.
                If str.Substring(str.LastIndexOf(".") + 1).ToLower = "csv" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "txt" Then
                    stype = "Text"
                ElseIf str.Substring(str.LastIndexOf(".") + 1).ToLower = "xls" Or str.Substring(str.LastIndexOf(".") + 1).ToLower = "xlsx" Then
                    stype = "Excel"
                Else
                    MsgBox("Invalid File Type", , "Invalid Type")
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox(ex.ToString & vbNewLine & ex.Message, , "Error")
            End Try
        End If

    End Sub
    Private Sub KillExcelProcess()
        'killing Excel process 
        Try
            ' This ends the Excel processes started since the import began, its own instance, not
            ' workbooks the user opened. Any error is ignored.
            Dim started As System.Diagnostics.Process() = ExcelStartedSince(excelBefore)
            Dim proc As System.Diagnostics.Process
            For Each proc In started
                proc.Kill()
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdstart.Click
        ' Excel processes already running are the user's and are left alone; KillExcelProcess ends
        ' only those started from here on.
        excelBefore = ExcelIds()
        KillExcelProcess()
        ' The snapshot is taken before getXlFile creates its Excel instance, so that instance
        ' counts as started since the import began and KillExcelProcess can end it.
        getXlFile()
        ' Reloads the grid so imported rows appear.
        ShowGrid()
        Panel1.Visible = False

    End Sub
    Private Sub getXlFile()
        ' Holds one sheet row, filled from index 1 to match Excel's column numbering; index 0 is
        ' unused.
        Dim s(100) As String
        If str <> "" And txtfile.Text <> "" Then
            Try
                Dim xlApp As New Excel.ApplicationClass    '' create a new applicaton instance
                Dim xlBook As Excel.Workbook = xlApp.Workbooks.Open(str)    ''open a selected  filepath e.a 'C:\Temp\Meter.xlsx'
                ' A workbook must have a sheet named Sheet1; a text file's only sheet is named after the file.
                Dim xlSheet1 As Excel.Worksheet = If(stype = "Text", xlBook.ActiveSheet, xlBook.Worksheets("Sheet1")) ''submit a sheet name
                Dim valueRange As Excel.Range = xlSheet1.UsedRange
                If valueRange.Columns.Count > 0 Then
                    If valueRange.Rows.Count > 0 Then
                        ' Row 1 is read but skipped as a header. Each later row maps columns 1 to
                        ' 5 to Service, type, amount, Vno and SrNo; for example, the row SvcA,
                        ' TypeB, 50, V1, S1 is inserted unless a row with SvcA, TypeB, 50 and V1
                        ' already exists.
                        For irow = 1 To valueRange.Rows.Count
                            For icol = 1 To valueRange.Columns.Count
                                ' The .text property gives the cell's displayed text, so numbers
                                ' arrive formatted as they appear in the sheet.
                                s(icol) = CStr(valueRange.Cells(irow, icol).text)
                            Next
                            If irow <> 1 Then
                                FlagExcel = False
                                checkAlreadyExcel(s(1), s(2), s(3), s(4))
                                If FlagExcel = False Then
                                    Dim id As Object
                                    ' FindNextNo is called again for each inserted row, after the
                                    ' previous row's insert has run.
                                    id = FindNextNo("CouponEntry")
                                    com = New OleDbCommand("insert into CouponEntry values (" & id & ",?,?,?,?,?,'UnUsed',NULL,'0','" & "-" & "','" & "-" & "' ) ", con)
                                    com.Parameters.AddWithValue("@Service", s(1))
                                    com.Parameters.AddWithValue("@type", s(2))
                                    com.Parameters.AddWithValue("@amount", s(3))
                                    com.Parameters.AddWithValue("@Vno", s(4))
                                    com.Parameters.AddWithValue("@SrNo", s(5))
                                    com.ExecuteNonQuery()
                                End If
                            End If
                        Next
                        ' After the workbook is closed and Excel is told to quit, KillExcelProcess
                        ' ends any Excel process started since the snapshot that is still running.
                        xlBook.Close()
                        xlApp.Quit()
                        KillExcelProcess()
                    End If
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
                ' A failed import ends its own Excel as well.
                KillExcelProcess()
            End Try
        End If
    End Sub

  
 
    ''' <summary>
    ''' Hides the import panel without importing anything.
    ''' </summary>
    Private Sub PnlClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PnlClose.Click
        Panel1.Visible = False

    End Sub

    Private Sub btnPnll2Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnll2Close.Click
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the second panel on top of the other controls.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Panel2.Visible = True
        Panel2.BringToFront() ' Mono would leave a panel first shown late under later controls
    End Sub
End Class

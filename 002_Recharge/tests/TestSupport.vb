Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main window once, on a new database, as the program itself starts, and
''' answers the message boxes the screens show.
''' </summary>
Module TestSupport
    ''' <summary>The text of every message box shown since the last Answered call.</summary>
    Public Shown As New List(Of String)
    Private WithEvents Closer As Timer
    ''' <summary>While True, a message box with a Yes button is answered Yes, as the operator does.</summary>
    Public AnswerYes As Boolean

    Public Function Main() As frmMain
        If MainForm Is Nothing Then
            IO.File.Delete(Application.StartupPath & "/data/RechargeData.accdb")
            Closer = New Timer With {.Interval = 100, .Enabled = True}
            Dim f As New frmMain
            f.Show()
            Application.DoEvents()
        End If
        Return MainForm
    End Function

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None Then
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Shown.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                If AnswerYes AndAlso f.Controls.OfType(Of Button)().Any(Function(b) b.Text.Contains("Yes")) Then f.DialogResult = DialogResult.Yes Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>Runs the action with the Yes/No boxes it shows answered Yes, as the operator does.</summary>
    Public Sub Yes(ByVal action As Action)
        AnswerYes = True
        Try
            action()
        Finally
            AnswerYes = False
        End Try
    End Sub

    ''' <summary>Runs the action on a machine that writes dates day first (en-GB).</summary>
    Public Sub DayFirst(ByVal action As Action)
        Dim was = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = was
        End Try
    End Sub

    ''' <summary>Returns and forgets the message boxes shown so far.</summary>
    Public Function Answered() As String
        Dim s = String.Join(" | ", Shown)
        Shown.Clear()
        Return s
    End Function

    ''' <summary>
    ''' A command of the program's own OleDb on its connection (reached late-bound: the framework's
    ''' OleDb types of the same names are visible here too).
    ''' </summary>
    Private Function Command(ByVal sql As String, ByVal values() As Object) As Object
        Dim cmd As Object = Activator.CreateInstance(con.GetType().Assembly.GetType("System.Data.OleDb.OleDbCommand"), sql, con)
        For Each v In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        Return cmd
    End Function

    ''' <summary>Runs SQL with ? values on the program's connection.</summary>
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Command(sql, values).ExecuteNonQuery()
    End Sub

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim r = Rows(sql, values)
        Return If(r.Count > 0, r(0)(0), Nothing)
    End Function

    ''' <summary>The rows of a query on the program's connection, each as its values.</summary>
    Public Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Object())
        Dim r As Object = Command(sql, values).ExecuteReader()
        Dim list As New List(Of Object())
        While r.Read()
            Dim row(r.FieldCount - 1) As Object
            For i = 0 To r.FieldCount - 1
                row(i) = r(i)
            Next
            list.Add(row)
        End While
        r.Close()
        Return list
    End Function

    ''' <summary>Sets a form's private field by name.</summary>
    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>Calls a form's private member, such as an event handler, by name.</summary>
    Public Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>Clicks a handler-style member (sender, EventArgs) by name.</summary>
    Public Sub Click(ByVal target As Object, ByVal name As String)
        Invoke(target, name, Nothing, EventArgs.Empty)
        Application.DoEvents()
    End Sub
End Module

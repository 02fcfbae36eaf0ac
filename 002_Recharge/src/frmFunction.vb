Imports System.Data.OleDb
Imports System.Text.RegularExpressions

''' <summary>
''' Dummy form to call different functions: it is created with New and never shown. It posts
''' wallet entries, reads operator replies with the trained parser, and reloads the settings
''' dictionaries of MainModule from their tables.
''' </summary>
Public Class frmFunction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves a user's UserInfo balance and writes the ledger rows. "Cr" charges the user (the
    ''' system is credited): the balance goes down and a DebitDetail row is written. "Dr" pays the
    ''' user back: the balance goes up and a CreditDetail row is written. Both carry RechargeId and
    ''' the balance after the move, and a dailystatement row records it from the user's side
    ''' ('Dr' down, 'Cr' up). A user with no UserInfo row is left alone.
    ''' </summary>
    Public Sub CreditDebitWithBalance(ByVal CrDr As String, ByVal UserName As String, ByVal Kind As String, ByVal PaymentBy As String, ByVal Amount As Integer, ByVal Remark As String, ByVal RechargeId As Integer)
        Dim charge As Boolean = (LCase(CrDr) = "cr")
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        SyncLock CrDrlocker
            cmd = New OleDbCommand("select Balance from UserInfo where UName=?", con)
            cmd.Parameters.AddWithValue("?", UserName)
            dr = cmd.ExecuteReader()
            If Not dr.Read() Then
                dr.Close()
                Return
            End If
            Dim opening As Double = 0
            If Not IsDBNull(dr("Balance")) Then opening = CDbl(dr("Balance"))
            dr.Close()
            Dim closing As Double = If(charge, opening - Amount, opening + Amount)

            cmd = New OleDbCommand("update UserInfo set Balance = Balance " & If(charge, "-", "+") & " ? where UName=?", con)
            cmd.Parameters.AddWithValue("?", Amount)
            cmd.Parameters.AddWithValue("?", UserName)
            cmd.ExecuteNonQuery()

            If charge Then
                cmd = New OleDbCommand("insert into DebitDetail (CreatedDate, Remark, PaymentType, Amount, CurrentBalance, DebitType, CreditToUser, RechargeId, UserName) values (?,?,?,?,?,?,?,?,?)", con)
            Else
                cmd = New OleDbCommand("insert into CreditDetail (CreatedDate, Remark, PaymentType, Amount, CurrentBalance, CreditType, DebitFromUser, RechargeId, UserName) values (?,?,?,?,?,?,?,?,?)", con)
            End If
            cmd.Parameters.AddWithValue("?", Now)
            cmd.Parameters.AddWithValue("?", Remark)
            cmd.Parameters.AddWithValue("?", PaymentBy)
            cmd.Parameters.AddWithValue("?", Amount)
            cmd.Parameters.AddWithValue("?", closing)
            cmd.Parameters.AddWithValue("?", Kind)
            cmd.Parameters.AddWithValue("?", "")
            cmd.Parameters.AddWithValue("?", RechargeId)
            cmd.Parameters.AddWithValue("?", UserName)
            cmd.ExecuteNonQuery()

            ' The daily statement counts a recharge only as money going out, so a recharge given
            ' back (Success changed to Failed) is booked there as a Revert.
            If Not charge And LCase(Kind) = "recharge" Then Kind = "Revert"
            cmd = New OleDbCommand("insert into dailystatement ([Date], Name, OpeningBalance, ClosingBalance, TransType, [Type], Amnt) values (?,?,?,?,?,?,?)", con)
            cmd.Parameters.AddWithValue("?", Now)
            cmd.Parameters.AddWithValue("?", UserName)
            cmd.Parameters.AddWithValue("?", opening)
            cmd.Parameters.AddWithValue("?", closing)
            cmd.Parameters.AddWithValue("?", If(charge, "Dr", "Cr"))
            cmd.Parameters.AddWithValue("?", Kind)
            cmd.Parameters.AddWithValue("?", Amount)
            cmd.ExecuteNonQuery()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Placeholders of the trained grammars (frmInbox's parser panel) and what each one matches.
    ''' The named groups are the fields of the reading.
    ''' </summary>
    Private Shared ReadOnly Holes As New Dictionary(Of String, String) From {
        {"<mobileno>", "(?<mob>\+?\d+)"},
        {"<amt>", "(?<amt>\d[\d,]*(?:\.\d+)?)"},
        {"<bal>", "(?<bal>-?\d[\d,]*(?:\.\d+)?)"},
        {"<txid>", "(?<txid>\d+)"},
        {"<txidalpha>", "(?<txidalpha>[A-Za-z0-9]+)"},
        {"<txidname>", "(?<txidname>\S+)"},
        {"<mytxid>", "\S+"},
        {"<anytext>", ".*?"},
        {"<anytextalpha>", "[A-Za-z\s]*?"}}

    ''' <summary>
    ''' Reads an operator reply with the patterns trained for the service (MsgParserDictionary,
    ''' the service name compared without case). Grammars and whole messages must match the whole
    ''' reply, Success first, then Fail, then ServiceDown; otherwise the longest phrase found in the
    ''' reply decides. The reading is "success|failed|serverdown mobileno amount balance txid", with
    ''' NA for a missing number or id and 0 for a missing amount or balance. "" when nothing
    ''' matches; it never throws.
    ''' </summary>
    Public Function ChckDictionary(ByVal service As String, ByVal msg As String) As String
        Try
            If MsgParserDictionary.Count = 0 Then
                Dim parser As New frmMessageParser()
                parser.LoadDictionary()
            End If
            If Not MsgParserDictionary.ContainsKey(LCase(service)) Then Return ""
            Dim p As MsgParser = MsgParserDictionary(LCase(service))
            Dim words() As String = {"success", "failed", "serverdown"}
            Dim whole()() As String = {New String() {p.SuccGrammer, p.SuccMsg}, New String() {p.FailGrammer, p.FailMsg}, New String() {p.SerDwnGrammer, p.SerDwnMsg}}
            Dim phrases() As String = {p.SuccPhrse, p.FailPhrse, p.SerDwnPhrse}
            For i As Integer = 0 To 2
                For Each sample As String In Split(Join(whole(i), "||"), "||")
                    If Trim(sample) <> "" Then
                        Dim m As Match = Pattern(sample, True).Match(msg)
                        If m.Success Then Return Reading(words(i), m)
                    End If
                Next
            Next
            Dim best As Match = Nothing
            Dim bestWord As String = ""
            For i As Integer = 0 To 2
                For Each sample As String In Split(phrases(i) & "", "||")
                    If Trim(sample) <> "" Then
                        Dim m As Match = Pattern(sample, False).Match(msg)
                        If m.Success AndAlso (best Is Nothing OrElse m.Length > best.Length) Then
                            best = m
                            bestWord = words(i)
                        End If
                    End If
                Next
            Next
            If best IsNot Nothing Then Return Reading(bestWord, best)
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Turns a sample into a Regex: placeholders become their patterns, other text is literal,
    ''' a run of spaces matches any run of white space, and case is ignored.
    ''' </summary>
    Private Shared Function Pattern(ByVal sample As String, ByVal whole As Boolean) As Regex
        Dim body As String = ""
        For Each part As String In Regex.Split(Trim(sample), "(<[A-Za-z]+>)")
            If Holes.ContainsKey(LCase(part)) Then
                body &= Holes(LCase(part))
            Else
                body &= String.Join("\s+", Array.ConvertAll(Regex.Split(part, "\s+"), AddressOf Regex.Escape))
            End If
        Next
        If whole Then body = "^\s*" & body & "\s*$"
        Return New Regex(body, RegexOptions.IgnoreCase Or RegexOptions.Singleline, TimeSpan.FromSeconds(1))
    End Function

    Private Shared Function Reading(ByVal word As String, ByVal m As Match) As String
        Dim txid As String = m.Groups("txid").Value
        If txid = "" Then txid = m.Groups("txidalpha").Value
        If txid = "" Then txid = m.Groups("txidname").Value
        Return word & " " & If(m.Groups("mob").Value = "", "NA", m.Groups("mob").Value) &
            " " & If(m.Groups("amt").Value = "", "0", m.Groups("amt").Value.Replace(",", "")) &
            " " & If(m.Groups("bal").Value = "", "0", m.Groups("bal").Value.Replace(",", "")) &
            " " & If(txid = "", "NA", txid)
    End Function

    ''' <summary>
    ''' Reloads CheckGlobalSetting: every GlobalSettings row, KeyName to DictCommonSettings.
    ''' </summary>
    Public Sub ChckGlobalSettings()
        Dim dict As New Dictionary(Of String, Object)
        Dim cmd As New OleDbCommand("select KeyName, Val from GlobalSettings", con)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            dict(dr("KeyName").ToString) = New DictCommonSettings With {.KeyName = dr("KeyName").ToString, .Value = dr("Val").ToString}
        End While
        dr.Close()
        CheckGlobalSetting = dict
    End Sub

    ''' <summary>
    ''' Reloads one key of CheckGlobalSetting from GlobalSettings; the key is dropped when its row
    ''' is gone.
    ''' </summary>
    Public Shared Sub UpdateChckGlobalSettings(ByVal key As String)
        Dim cmd As New OleDbCommand("select Val from GlobalSettings where KeyName=?", con)
        cmd.Parameters.AddWithValue("?", key)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        If dr.Read() Then
            CheckGlobalSetting(key) = New DictCommonSettings With {.KeyName = key, .Value = dr("Val").ToString}
        Else
            CheckGlobalSetting.Remove(key)
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Reloads one circle of CircleDictionary (key: the circle in lower case) from mobilecircle; a
    ''' blank or deleted circle just drops its key.
    ''' </summary>
    Public Sub UpdateCircleSeries(ByVal circle As String)
        Dim cmd As New OleDbCommand("select circle, series from mobilecircle where circle=?", con)
        cmd.Parameters.AddWithValue("?", circle)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        If dr.Read() Then
            CircleDictionary(LCase(circle)) = New DictCircle With {.Circlee = dr("circle").ToString, .Seriess = dr("series").ToString}
        Else
            CircleDictionary.Remove(LCase(circle))
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Reloads CheckPersonalNotification: every PersonalNotification row, keyed by UName.
    ''' </summary>
    Public Sub CheckPersonalNotificationDetail()
        Dim dict As New Dictionary(Of String, Object)
        Dim cmd As New OleDbCommand("select UName, ApiSuccess, ApiFail, Source from PersonalNotification", con)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            dict(dr("UName").ToString) = New DictPersonalNotification With {.UNamee = dr("UName").ToString, .ApiSuccesss = dr("ApiSuccess").ToString, .ApiFaill = dr("ApiFail").ToString, .Sourcee = dr("Source").ToString}
        End While
        dr.Close()
        CheckPersonalNotification = dict
    End Sub

    ''' <summary>
    ''' Reloads SmsTemplateDictionary: every SmsTemplate row, keyed by TemplateName.
    ''' </summary>
    Public Sub ChckSmsTemplate()
        Dim dict As New Dictionary(Of String, Object)
        Dim cmd As New OleDbCommand("select TemplateName, TemplateValue from SmsTemplate", con)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            dict(dr("TemplateName").ToString) = New DictSmsTemplate With {.TemplateNamee = dr("TemplateName").ToString, .TemplateValuee = dr("TemplateValue").ToString}
        End While
        dr.Close()
        SmsTemplateDictionary = dict
    End Sub
End Class

Imports System.Data.OleDb

''' <summary>
''' Holds the reply parser's dictionary load; created with New and never shown here.
''' </summary>
Public Class frmMessageParser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads MsgParserDictionary from MessageParser: one MsgParser per row, keyed by the Service
    ''' in lower case, each field the row's "||"-joined samples ("" for an empty column).
    ''' </summary>
    Public Sub LoadDictionary()
        Dim dict As New Dictionary(Of String, Object)
        Dim cmd As New OleDbCommand("select * from MessageParser", con)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            dict(LCase(dr("Service").ToString)) = New MsgParser With {
                .SuccGrammer = dr("SuccessGrammer").ToString, .SuccMsg = dr("SuccessMessage").ToString, .SuccPhrse = dr("SuccessPhrase").ToString,
                .FailGrammer = dr("FailGrammer").ToString, .FailMsg = dr("FailMessage").ToString, .FailPhrse = dr("FailPhrase").ToString,
                .SerDwnGrammer = dr("ServiceDownGrammer").ToString, .SerDwnMsg = dr("ServiceDownMessage").ToString, .SerDwnPhrse = dr("ServiceDownPhrase").ToString}
        End While
        dr.Close()
        MsgParserDictionary = dict
    End Sub
End Class

' A plain data holder with no behaviour: it has three public string fields each for the success,
' failure and server-down cases.
Option Explicit On


Imports agsXMPP
Imports agsXMPP.Xml
Imports agsXMPP.Xml.Dom

Public Class MsgParser
    Public SuccGrammer As String
    Public SuccMsg As String
    Public SuccPhrse As String

    Public FailGrammer As String
    Public FailMsg As String
    Public FailPhrse As String

    Public SerDwnGrammer As String
    Public SerDwnMsg As String
    Public SerDwnPhrse As String

End Class

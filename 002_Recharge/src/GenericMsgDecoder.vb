''' <summary>
''' Removes one fixed literal from the message, then returns the ChckDictionary result for the given
''' service key.
''' </summary>
Class GenericMsgDecoder : Inherits MessageDecoder1
    Public Function Status(ByVal msg As String, ByVal ser As String)
        Dim val As Object = ""
        Dim ff As New frmFunction
        msg = msg.Replace("Dial*122*<mob>#", "")
        val = val + ff.ChckDictionary(ser, msg)
        Return val
    End Function
End Class

Namespace SMS.Decoder
''' <summary>
''' One element of a user-data header: its identifier and its data in hex. Both concatenation
''' elements give Data as RRRRTTCC (reference, total pieces, this piece): element 08 as it is, element
''' 00's one-octet reference widened by "00", so either has the pieces at characters 5-8.
''' </summary>
Public Class InformationElement
    Public Identifier As Integer
    Public Data As String
End Class
End Namespace

''' <summary>
''' An operator reply decoder: Status reads one reply into "status field field ...".
''' </summary>
Interface MessageDecoder
    Function Status(ByVal msg As String) As Object
End Interface

Class MessageDecoder1
End Class

''' <summary>
''' Decides whether exactly one group of recharge values adds up to a target amount. MatchValue
''' drops the first and last input entries, then walks a fixed table of index combinations over the
''' remaining values, single indices first, summing each combination. When exactly one combination
''' hits the target it returns one flag per value, "S" for members and "F" for the rest. No match,
''' several matches or a single value give {"False"}. The chosen table is kept in a field between
''' calls.
''' </summary>
Public Class TestClass

    Private mydata() As String
    ''' <summary>
    ''' Each table lists every non-empty subset of indices 0..N-1 as space-separated text, singles
    ''' first and then by size: 2^N-1 entries, e.g. 7 for three values and 63 for six.
    ''' </summary>
    Private myData2() As String = New String() {"0", "1", "0 1"}
    Private myData3() As String = New String() {"0", "1", "2", "0 1", "0 2", _
                                                "1 2", "0 1 2"}
    Private myData4() As String = New String() {"0", "1", "2", "3", "0 1", _
                                                "0 2", "0 3", "1 2", "1 3", "2 3", _
                                                "0 1 2", "0 1 3", "0 2 3", "1 2 3", "0 1 2 3"}
    Private myData5() As String = New String() {"0", "1", "2", "3", "4", "0 1", _
                                                "0 2", "0 3", "0 4", "1 2", "1 3", _
                                                "1 4", "2 3", "2 4", "3 4", "0 1 2", _
                                                "0 1 3", "0 1 4", "0 2 3", "0 2 4", "0 3 4", _
                                                "1 2 3", "1 2 4", "1 3 4", "2 3 4", "0 1 2 3", _
                                                "0 1 2 4", "0 1 3 4", "0 2 3 4", "1 2 3 4", "0 1 2 3 4"}
    Private myData6() As String = New String() {"0", "1", "2", "3", "4", "5", "0 1", _
                                                 "0 2", "0 3", "0 4", "0 5", "1 2", _
                                                 "1 3", "1 4", "1 5", "2 3", "2 4", _
                                                 "2 5", "3 4", "3 5", "4 5", "0 1 2", _
                                                 "0 1 3", "0 1 4", "0 1 5", "0 2 3", "0 2 4", _
                                                 "0 2 5", "0 3 4", "0 3 5", "0 4 5", "1 2 3", _
                                                 "1 2 4", "1 2 5", "1 3 4", "1 3 5", "1 4 5", _
                                                 "2 3 4", "2 3 5", "2 4 5", "3 4 5", "0 1 2 3", _
                                                 "0 1 2 4", "0 1 2 5", "0 1 3 4", "0 1 3 5", "0 1 4 5", _
                                                 "0 2 3 4", "0 2 3 5", "0 2 4 5", "0 3 4 5", "1 2 3 4", _
                                                 "1 2 3 5", "1 2 4 5", "1 3 4 5", "2 3 4 5", "0 1 2 3 4", _
                                                 "0 1 2 3 5", "0 1 2 4 5", "0 1 3 4 5", "0 2 3 4 5", _
                                                 "1 2 3 4 5", "0 1 2 3 4 5"}

    ''' <summary>
    ''' Expects ArraySize numeric strings between a leading and a trailing entry, with ArraySize
    ''' from 1 to 6. A combination index past the trimmed values throws. With no declared return
    ''' type, the String array comes back as Object. Example: {h,10,20,30,t}, size 3, target 50: no
    ''' single matches, "1 2" gives 50 and the rest miss, so {F,S,S} results. With target 30, "2"
    ''' and "0 1" both match, giving {"False"}.
    ''' </summary>
    Public Function MatchValue(ByRef RechargeData() As String, ByVal ArraySize As Integer, ByVal SumValue As Integer)
        Dim MatchCount As Integer = 0
        Dim i As Integer
        ' Upper bound Length-3 gives one slot per value left after dropping the first and last
        ' entries.
        Dim Flags(RechargeData.Length - 3) As String
        Dim ValueIndex As Integer = 0
        Dim TrimednewRechargeData(RechargeData.Length - 3) As String

        For i = 0 To RechargeData.Length - 1
            If i = 0 Then Continue For
            If i = RechargeData.Length - 1 Then Continue For

            TrimednewRechargeData(ValueIndex) = RechargeData(i)
            ValueIndex = ValueIndex + 1
        Next


        If ArraySize = 1 Then
            Flags = New String() {"False"}
            Return Flags
        End If

        If ArraySize = 2 Then
            mydata = myData2
        End If
        If ArraySize = 3 Then
            mydata = myData3
        End If
        If ArraySize = 4 Then
            mydata = myData4
        End If
        If ArraySize = 5 Then
            mydata = myData5
        End If
        If ArraySize = 6 Then
            mydata = myData6
        End If


        For i = 0 To mydata.Length - 1

            Dim Total As Integer = 0
            If mydata(i).Contains(" ") = True Then
                Dim FullArray() As String
                FullArray = mydata(i).Split(CChar(" "))
                For k = 0 To FullArray.Length - 1
                    ' Zero values are skipped; they would not change the total.
                    If TrimednewRechargeData(CInt(FullArray(k))) = 0 Then
                        Continue For
                    End If

                    Total = Total + Convert.ToInt32(TrimednewRechargeData(CInt(FullArray(k))))

                Next

                If Total = SumValue Then
                    MatchCount = MatchCount + 1
                    ' Marks members of the matching combination "S" and the others "F", never
                    ' overwriting an earlier "S"; a second match returns False just below, so
                    ' flags are only returned for a sole match.
                    For j = 0 To TrimednewRechargeData.Length - 1
                        For l = 0 To FullArray.Length - 1
                            If j = Convert.ToInt32(FullArray(l)) Then
                                Flags(j) = "S"
                                Exit For
                            End If
                            If j <> Convert.ToInt32(FullArray(l)) Then
                                If Flags(j) <> "S" Then
                                    Flags(j) = "F"
                                End If
                            End If

                        Next
                    Next
                End If

                If MatchCount > 1 Then
                    Flags = New String() {"False"}
                    Return Flags
                End If
            Else
                ' For single indices the loop position i equals the index named, because singles
                ' come first in the table, so Flags(i) marks that value. A zero value never
                ' matches, even for a target of 0.
                If TrimednewRechargeData(CInt(mydata(i))) = 0 Then
                    Continue For
                End If

                If i = 0 Then
                    If TrimednewRechargeData(CInt(mydata(i))) = SumValue Then
                        ' A second single match raises MatchCount to 2, which a later match or the
                        ' final check turns into {"False"}.
                        If MatchCount <= 1 Then
                            MatchCount = MatchCount + 1
                            Flags(i) = "S"
                        Else
                            Flags = New String() {"False"}
                            Return Flags
                        End If
                    End If
                Else
                    If TrimednewRechargeData(CInt(mydata(i))) = SumValue Then
                        If MatchCount <= 1 Then
                            MatchCount = MatchCount + 1
                            Flags(i) = "S"
                        Else
                            Flags = New String() {"False"}
                            Return Flags
                        End If
                    End If
                End If
            End If

        Next


        ' With exactly one match, unset slots (Nothing compares equal to "") become "F".
        If MatchCount = 1 Then
            For j = 0 To Flags.Length - 1
                If Flags(j) = "" Then
                    Flags(j) = "F"
                End If
            Next
            Return Flags
        Else
            Flags = New String() {"False"}
            Return Flags
        End If


    End Function
End Class

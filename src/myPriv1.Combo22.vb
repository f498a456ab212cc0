' Searches two tables of integer rows for a linked chain of rows. On the first chain found, it
' stores one row's key in myGlobalData.vPozicIgrok and sets vFlag3 to 1. A chain is a five-value
' row A, then a six-value row keyed by one of A's first three values, then a second five-value row
' keyed by another of those three, then a six-value row keyed by that second row's column 1 or 2.
' Each link is filtered by inequality checks between columns and by predicate calls on
' myGlobalData.f2. myGlobalData.vPos1_1 is shared scratch for every loop level, so outer levels
' copy it into vPos2_1 and vPos3_1 before deeper loops overwrite it.
Partial Public Class myPriv1
    ''' <summary>
    ''' Only n = 2 (player tables) and n = 1 (opponent tables) do anything; any other value returns
    ''' with vFlag3 and vPozicIgrok untouched. When no chain matches, the loops run to the end and
    ''' the globals keep whatever the last loop step wrote to vPos1_1, vPos2_1 and vPos3_1.
    ''' </summary>
    Private Sub fCombo22(ByVal n As Integer)
        If n = 2 Then
            ' Rows come from vPozicIgrok27 and vPozicIgrok24, counted by vNumPozicIgrok27 and
            ' vNumPozicIgrok24; a count of zero gives an upper bound of -1, so the loop body never
            ' runs.
            For ind3 As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                ' v1, v2 and v5 are the three candidate keys of this row; v8 and v11 are the two
                ' values that later rows must avoid in their own columns.
                Dim v1 As Integer = myGlobalData.vPozicIgrok27(ind3, 0)
                Dim v2 As Integer = myGlobalData.vPozicIgrok27(ind3, 1)
                Dim v5 As Integer = myGlobalData.vPozicIgrok27(ind3, 2)
                Dim v8 As Integer = myGlobalData.vPozicIgrok27(ind3, 3)
                Dim v11 As Integer = myGlobalData.vPozicIgrok27(ind3, 4)
                For ind As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(ind, 0)
                    ' Keeps only six-value rows keyed by one of the three candidates; for a row
                    ' (10, 11, 12, 20, 21) a six-value row starting with 11 passes, one starting
                    ' with 13 is skipped.
                    Select Case myGlobalData.vPos1_1
                        Case v1, v2, v5
                        Case Else
                            Continue For
                    End Select
                    Dim v3 As Integer = myGlobalData.vPozicIgrok24(ind, 1)
                    Dim v4 As Integer = myGlobalData.vPozicIgrok24(ind, 4)
                    Dim v6 As Integer = myGlobalData.vPozicIgrok24(ind, 5)
                    Dim v7 As Integer = myGlobalData.vPozicIgrok24(ind, 2)
                    Dim v9 As Integer = myGlobalData.vPozicIgrok24(ind, 3)
                    Dim v10 As Integer = myGlobalData.vPozicIgrok24(ind, 0)
                    ' The six-value row's columns 2 and 3 must differ from both v8 and v11, and
                    ' its columns 1, 4, 5 and 0 must each pass fNotToLoseAdvantage against column
                    ' 2 with arguments -1 and 6. VB's And does not short-circuit, so all four
                    ' calls run whenever this test is reached.
                    If (v8 <> v7) And (v8 <> v9) And (v11 <> v7) And (v11 <> v9) And
                        myGlobalData.f2.fNotToLoseAdvantage(v3, v7, -1, 6) And
                        myGlobalData.f2.fNotToLoseAdvantage(v4, v7, -1, 6) And
                        myGlobalData.f2.fNotToLoseAdvantage(v6, v7, -1, 6) And
                        myGlobalData.f2.fNotToLoseAdvantage(v10, v7, -1, 6) Then
                        ' Saves the matched key because the next loop reuses vPos1_1 for a
                        ' different row.
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                        ' Looks for a second five-value row in the same table whose key is a
                        ' different one of v1, v2, v5.
                        For ind2 As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok27(ind2, 0)
                            ' Excluding both the key already used and v1 leaves the second row's
                            ' key as v2 or v5; with (10, 11, 12, ...) and first key 11, only a row
                            ' keyed 12 continues.
                            If myGlobalData.vPos2_1 <> myGlobalData.vPos1_1 Then
                                If v1 <> myGlobalData.vPos1_1 Then
                                    Select Case myGlobalData.vPos1_1
                                        Case v1, v2, v5
                                        Case Else
                                            Continue For
                                    End Select
                                    Dim v12 As Integer = myGlobalData.vPozicIgrok27(ind2, 0)
                                    Dim v13 As Integer = myGlobalData.vPozicIgrok27(ind2, 1)
                                    Dim v14 As Integer = myGlobalData.vPozicIgrok27(ind2, 2)
                                    Dim v15 As Integer = myGlobalData.vPozicIgrok27(ind2, 3)
                                    Dim v16 As Integer = myGlobalData.vPozicIgrok27(ind2, 4)
                                    Dim v17 As Integer
                                    Dim v18 As Integer
                                    ' v17 and v18 become the two candidates other than the second
                                    ' row's key; if candidates repeat, the later If wins. In the
                                    ' example with key 12 they are 10 and 11.
                                    If v1 = myGlobalData.vPos1_1 Then
                                        v17 = v2
                                        v18 = v5
                                    End If
                                    If v2 = myGlobalData.vPos1_1 Then
                                        v17 = v1
                                        v18 = v5
                                    End If
                                    If v5 = myGlobalData.vPos1_1 Then
                                        v17 = v1
                                        v18 = v2
                                    End If
                                    ' The second row's columns 3 and 4 must differ from the first
                                    ' row's v8 and v11, and neither its columns 1 and 2 nor the
                                    ' two leftover candidates may make fAdvantage_loss true.
                                    If (v15 <> v8) And (v15 <> v11) And (v16 <> v8) And (v16 <> v11) And
                                        (Not myGlobalData.f2.fAdvantage_loss(v13)) And
                                        (Not myGlobalData.f2.fAdvantage_loss(v14)) And
                                        (Not myGlobalData.f2.fAdvantage_loss(v17)) And
                                        (Not myGlobalData.f2.fAdvantage_loss(v18)) Then
                                        ' Holds the second row's key, which becomes the result;
                                        ' the following loop overwrites vPos1_1.
                                        myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                        For ind5 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(ind5, 0)
                                            ' Only six-value rows keyed by the second row's column
                                            ' 1 or 2 are tested.
                                            Select Case myGlobalData.vPos1_1
                                                Case v13, v14
                                                Case Else
                                                    Continue For
                                            End Select
                                            Dim v19 As Integer = myGlobalData.vPozicIgrok24(ind5, 1)
                                            Dim v20 As Integer = myGlobalData.vPozicIgrok24(ind5, 4)
                                            Dim v21 As Integer = myGlobalData.vPozicIgrok24(ind5, 5)
                                            Dim v22 As Integer = myGlobalData.vPozicIgrok24(ind5, 2)
                                            Dim v23 As Integer = myGlobalData.vPozicIgrok24(ind5, 3)
                                            Dim v24 As Integer = myGlobalData.vPozicIgrok24(ind5, 0)
                                            ' Same test as for the first six-value row, except
                                            ' that columns 2 and 3 are compared with the second
                                            ' row's v15 and v16.
                                            If (v15 <> v22) And (v15 <> v23) And (v16 <> v22) And (v16 <> v23) And
                                                myGlobalData.f2.fNotToLoseAdvantage(v19, v22, -1, 6) And
                                                myGlobalData.f2.fNotToLoseAdvantage(v20, v22, -1, 6) And
                                                myGlobalData.f2.fNotToLoseAdvantage(v21, v22, -1, 6) And
                                                myGlobalData.f2.fNotToLoseAdvantage(v24, v22, -1, 6) Then
                                                ' The first complete chain in loop order wins: the
                                                ' second five-value row's key is stored, vFlag3 is
                                                ' set to 1, and the whole search stops.
                                                myGlobalData.vPozicIgrok = myGlobalData.vPos3_1
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If
        If n = 1 Then
            ' The same chain search runs over vPozicProtivnik27 and vPozicProtivnik24; only the
            ' predicates differ from the player branch.
            For ind3 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                Dim v1 As Integer = myGlobalData.vPozicProtivnik27(ind3, 0)
                Dim v2 As Integer = myGlobalData.vPozicProtivnik27(ind3, 1)
                Dim v5 As Integer = myGlobalData.vPozicProtivnik27(ind3, 2)
                Dim v8 As Integer = myGlobalData.vPozicProtivnik27(ind3, 3)
                Dim v11 As Integer = myGlobalData.vPozicProtivnik27(ind3, 4)
                For ind As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(ind, 0)
                    Select Case myGlobalData.vPos1_1
                        Case v1, v2, v5
                        Case Else
                            Continue For
                    End Select
                    Dim v3 As Integer = myGlobalData.vPozicProtivnik24(ind, 1)
                    Dim v4 As Integer = myGlobalData.vPozicProtivnik24(ind, 4)
                    Dim v6 As Integer = myGlobalData.vPozicProtivnik24(ind, 5)
                    Dim v7 As Integer = myGlobalData.vPozicProtivnik24(ind, 2)
                    Dim v9 As Integer = myGlobalData.vPozicProtivnik24(ind, 3)
                    Dim v10 As Integer = myGlobalData.vPozicProtivnik24(ind, 0)
                    ' Here each of the four columns must make fAdvantage_prize false against
                    ' column 2 with arguments -1 and 6, instead of passing fNotToLoseAdvantage.
                    If (v8 <> v7) And (v8 <> v9) And (v11 <> v7) And (v11 <> v9) And
                        (Not myGlobalData.f2.fAdvantage_prize(v3, v7, -1, 6)) And
                        (Not myGlobalData.f2.fAdvantage_prize(v4, v7, -1, 6)) And
                        (Not myGlobalData.f2.fAdvantage_prize(v6, v7, -1, 6)) And
                        (Not myGlobalData.f2.fAdvantage_prize(v10, v7, -1, 6)) Then
                        ' As in the player branch, the matched key is saved before vPos1_1 is
                        ' reused.
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                        For ind2 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik27(ind2, 0)
                            If myGlobalData.vPos2_1 <> myGlobalData.vPos1_1 Then
                                If v1 <> myGlobalData.vPos1_1 Then
                                    Select Case myGlobalData.vPos1_1
                                        Case v1, v2, v5
                                        Case Else
                                            Continue For
                                    End Select
                                    Dim v12 As Integer = myGlobalData.vPozicProtivnik27(ind2, 0)
                                    Dim v13 As Integer = myGlobalData.vPozicProtivnik27(ind2, 1)
                                    Dim v14 As Integer = myGlobalData.vPozicProtivnik27(ind2, 2)
                                    Dim v15 As Integer = myGlobalData.vPozicProtivnik27(ind2, 3)
                                    Dim v16 As Integer = myGlobalData.vPozicProtivnik27(ind2, 4)
                                    Dim v17 As Integer
                                    Dim v18 As Integer
                                    If v1 = myGlobalData.vPos1_1 Then
                                        v17 = v2
                                        v18 = v5
                                    End If
                                    If v2 = myGlobalData.vPos1_1 Then
                                        v17 = v1
                                        v18 = v5
                                    End If
                                    If v5 = myGlobalData.vPos1_1 Then
                                        v17 = v1
                                        v18 = v2
                                    End If
                                    ' The second-row check uses negated fAdvantage_prize_4Z, which
                                    ' takes a single value, in place of fAdvantage_loss.
                                    If (v15 <> v8) And (v15 <> v11) And (v16 <> v8) And (v16 <> v11) And
                                        (Not myGlobalData.f2.fAdvantage_prize_4Z(v13)) And
                                        (Not myGlobalData.f2.fAdvantage_prize_4Z(v14)) And
                                        (Not myGlobalData.f2.fAdvantage_prize_4Z(v17)) And
                                        (Not myGlobalData.f2.fAdvantage_prize_4Z(v18)) Then
                                        ' Kept because the next loop overwrites vPos1_1.
                                        myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                        For ind5 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(ind5, 0)
                                            Select Case myGlobalData.vPos1_1
                                                Case v13, v14
                                                Case Else
                                                    Continue For
                                            End Select
                                            Dim v19 As Integer = myGlobalData.vPozicProtivnik24(ind5, 1)
                                            Dim v20 As Integer = myGlobalData.vPozicProtivnik24(ind5, 4)
                                            Dim v21 As Integer = myGlobalData.vPozicProtivnik24(ind5, 5)
                                            Dim v22 As Integer = myGlobalData.vPozicProtivnik24(ind5, 2)
                                            Dim v23 As Integer = myGlobalData.vPozicProtivnik24(ind5, 3)
                                            Dim v24 As Integer = myGlobalData.vPozicProtivnik24(ind5, 0)
                                            ' Last link: rows keyed by v13 or v14 whose columns 2
                                            ' and 3 avoid v15 and v16 and whose columns 1, 4, 5
                                            ' and 0 all make fAdvantage_prize false.
                                            If (v15 <> v22) And (v15 <> v23) And (v16 <> v22) And (v16 <> v23) And
                                                (Not myGlobalData.f2.fAdvantage_prize(v19, v22, -1, 6)) And
                                                (Not myGlobalData.f2.fAdvantage_prize(v20, v22, -1, 6)) And
                                                (Not myGlobalData.f2.fAdvantage_prize(v21, v22, -1, 6)) And
                                                (Not myGlobalData.f2.fAdvantage_prize(v24, v22, -1, 6)) Then
                                                ' Even in the opponent branch the found key goes
                                                ' into vPozicIgrok, the same field the player branch
                                                ' sets, and vFlag3 is set to 1 before returning.
                                                myGlobalData.vPozicIgrok = myGlobalData.vPos3_1
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If
    End Sub
End Class

' Searches the position tables in myGlobalData for attack and protection patterns and, on the
' first match, writes a position into myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. Each
' routine chains lookups: a row of a 20 table supplies values, and nested loops look for rows in
' the 27, 24, 15, 30 or 35 tables whose first column equals one of those values, reading more
' values from fixed columns. Filters between the steps call the f2 advantage predicates. The n = 2
' branches read the vPozicIgrok tables with fNotToLoseAdvantage or fAdvantage_loss, while the n =
' 1 branches and the protection routines read vPozicProtivnik tables with negated fAdvantage_prize
' or fAdvantage_prize_4Z. The inner search loops use myGlobalData.vPos1_1 as scratch for the key
' being compared, and the first chain in table order wins. None of these routines resets vFlag3,
' so a caller can tell a hit from a miss only if it clears vFlag3 before the call.
Partial Public Class myPriv1
#Region " Open Long Lines "

#Region " Combo2-6 - Attack to gk-3-4Z-1-4-2 middle half "
    ''' <summary>
    ''' Picks a position for the Combo2-6 pattern: n = 2 searches the vPozicIgrok tables, n = 1
    ''' searches the vPozicProtivnik tables, and any other n does nothing. Both branches run the
    ''' same four-level chain: a 20 row, a 27 row keyed by its column 0, a 15 row keyed by one of
    ''' two 27 columns, and then a second 20 row keyed by one of two 15 columns. The routine stops
    ''' at the first chain that passes every filter.
    ''' </summary>
    Private Sub fCombo26(ByVal n As Integer)
        ' a421 has two roles. Inside the 15 loop it holds the 27 column that was not matched, for
        ' the advantage filter. Inside the final 20 loop it is overwritten with that row's key.
        ' The filter reads it before the overwrite, so this order must be kept.
        Dim b32, B421, B422, B423 As Integer, i1, i2, i3, i4, A31, A32, A33, A34, A35, A321 As Integer, a42, a421, a422, a424, a425, a42_3 As Integer
        Dim V31, V32, V33, V34, V35 As Integer
        If n = 2 Then
            ' Column 0 of each 20 row is the key carried into the 27 lookup and the position
            ' returned on success. Column 1 is tested at once, and column 3 (B421) is later
            ' compared with the second 20 row.
            For i As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                b32 = myGlobalData.vPozicIgrok20(i, 0) ' A30
                A31 = myGlobalData.vPozicIgrok20(i, 1) ' A31
                B421 = myGlobalData.vPozicIgrok20(i, 3) ' B42x
                B422 = myGlobalData.vPozicIgrok20(i, 4)
                B423 = myGlobalData.vPozicIgrok20(i, 5)
                ' Rows whose column 1 fails fNotToLoseAdvantage are dropped before any inner
                ' search starts.
                If myGlobalData.f2.fNotToLoseAdvantage(A31, -1, -1, 0) Then ' no advantage zone 31
                    ' next have to be 1 player in 27 zone
                    For i1 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        ' Only a 27 row whose key equals b32 continues. If several rows share that
                        ' key, each one is tried in turn.
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok27(i1, 0)
                        If myGlobalData.vPos1_1 = b32 Then
                            i2 = myGlobalData.vPozicIgrok27(i1, 0)
                            ' Columns 1 and 2 (A32, A35) become the two keys the 15 search
                            ' accepts. Columns 3 and 4 (V32, V35) are compared later against the
                            ' 15 row's column 3.
                            A32 = myGlobalData.vPozicIgrok27(i1, 1)
                            A35 = myGlobalData.vPozicIgrok27(i1, 2)
                            V32 = myGlobalData.vPozicIgrok27(i1, 3)
                            V35 = myGlobalData.vPozicIgrok27(i1, 4)
                            ' next have to be 2 or even 3 (if position gk is advantage ZONE 1 or neighbour defender) players in zone 25
                            For i3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                ' A 15 row matches when its key equals either A32 or A35, so up to
                                ' two different rows can pass for one 27 row.
                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i3, 0)
                                If myGlobalData.vPos1_1 = A32 OrElse myGlobalData.vPos1_1 = A35 Then
                                    A33 = myGlobalData.vPozicIgrok15(i3, 0)
                                    ' Columns 1 and 2 (A34, A321) are the two keys the final 20
                                    ' search accepts. Columns 6, 7 and 3 feed the filter.
                                    A34 = myGlobalData.vPozicIgrok15(i3, 1)
                                    A321 = myGlobalData.vPozicIgrok15(i3, 2)
                                    V33 = myGlobalData.vPozicIgrok15(i3, 6)
                                    V34 = myGlobalData.vPozicIgrok15(i3, 7)
                                    V31 = myGlobalData.vPozicIgrok15(i3, 3)
                                    ' a421 takes the other of the two 27 values. For example, A32
                                    ' = 7, A35 = 9 and a key of 7 make a421 = 9. If A32 equals
                                    ' A35, the second line runs last and a421 gets that same
                                    ' value.
                                    If myGlobalData.vPos1_1 = A32 Then a421 = A35
                                    If myGlobalData.vPos1_1 = A35 Then a421 = A32
                                    ' next don't need to be any players in position B421, B422, B423
                                    ' position B423 can be advantage defender, but they must be only 3
                                    ' and position A31 have to be at least 1, who is not advantage zone 31
                                    If V32 <> V31 And V35 <> V31 And Not myGlobalData.f2.fAdvantage_loss(a421) And myGlobalData.f2.fNotToLoseAdvantage(V33, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(V34, -1, -1, 0) Then
                                        ' next check if can be 1 player who is suits to run to advantage zone 24 or 23 after run
                                        For i4 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                            ' This loop is reached only when V31 differs from both
                                            ' V32 and V35, fAdvantage_loss is false for a421, and
                                            ' V33 and V34 both pass fNotToLoseAdvantage. The
                                            ' filter joins its terms with And, not AndAlso, so
                                            ' every predicate call runs even after an earlier term
                                            ' is false.
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(i4, 0)
                                            If myGlobalData.vPos1_1 = A34 OrElse myGlobalData.vPos1_1 = A321 Then
                                                ' From here a421 is this row's key, replacing the
                                                ' partner value used in the filter. The next 15 row
                                                ' sets it again at the top of its own iteration.
                                                a421 = myGlobalData.vPozicIgrok20(i4, 0)
                                                a422 = myGlobalData.vPozicIgrok20(i4, 1)
                                                a424 = myGlobalData.vPozicIgrok20(i4, 3)
                                                a425 = myGlobalData.vPozicIgrok20(i4, 4)
                                                a42_3 = myGlobalData.vPozicIgrok20(i4, 5)
                                                ' a42 is the other 15 column, paired the same way as
                                                ' a421: a key equal to A34 makes a42 = A321, and the
                                                ' reverse.
                                                If myGlobalData.vPos1_1 = A34 Then a42 = A321
                                                If myGlobalData.vPos1_1 = A321 Then a42 = A34
                                                ' next will be check if this player have not any players in "negative" directions
                                                If a424 <> B421 And a425 <> B421 And a42_3 <> B421 And myGlobalData.f2.fNotToLoseAdvantage(a42, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(a422, -1, -1, 0) Then
                                                    ' next check if the first player have not any "negative" players
                                                    ' this mean, if it use it for running to advantage zone players, who can stop it,
                                                    ' or it can go to advantage zone,
                                                    ' if there any "negative" players, this player isnt suitable to run and will be pass
                                                    myGlobalData.vPozicIgrok = b32
                                                    ' To get here, columns 3, 4 and 5 of this second 20
                                                    ' row must all differ from B421 of the first row,
                                                    ' and both a42 and this row's column 1 must pass
                                                    ' fNotToLoseAdvantage. On success the first row's
                                                    ' key b32, not this row's key, becomes the result.
                                                    vFlag3 = 1
                                                    ' Return leaves all four loops at once, so later
                                                    ' rows are never examined and the earliest chain in
                                                    ' table order is the one used.
                                                    Return
                                                End If
                                            End If
                                        Next i4
                                    End If
                                End If
                            Next i3
                        End If
                    Next i1
                End If
            Next i
        ElseIf n = 1 Then
            ' Mirror of the n = 2 branch over the vPozicProtivnik tables, reading the same
            ' columns. Each fNotToLoseAdvantage test becomes Not fAdvantage_prize, and Not
            ' fAdvantage_loss becomes Not fAdvantage_prize_4Z.
            For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                b32 = myGlobalData.vPozicProtivnik20(i, 0) ' A30
                A31 = myGlobalData.vPozicProtivnik20(i, 1) ' A31
                B421 = myGlobalData.vPozicProtivnik20(i, 3) ' B42x
                B422 = myGlobalData.vPozicProtivnik20(i, 4)
                B423 = myGlobalData.vPozicProtivnik20(i, 5)
                ' A row is rejected when fAdvantage_prize is true for column 1, where the n = 2
                ' branch instead required fNotToLoseAdvantage to be true.
                If Not myGlobalData.f2.fAdvantage_prize(A31, -1, -1, 0) Then ' not advantage zone 31
                    ' next have to be 1 player in 27 zone
                    For i1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik27(i1, 0)
                        ' As in the n = 2 branch, only 27 rows keyed by b32 continue, and their
                        ' columns 1 to 4 feed the 15 search and the later comparison.
                        If myGlobalData.vPos1_1 = b32 Then
                            i2 = myGlobalData.vPozicProtivnik27(i1, 0)
                            A32 = myGlobalData.vPozicProtivnik27(i1, 1)
                            A35 = myGlobalData.vPozicProtivnik27(i1, 2)
                            V32 = myGlobalData.vPozicProtivnik27(i1, 3)
                            V35 = myGlobalData.vPozicProtivnik27(i1, 4)
                            ' next have to be 2 or even 3 (if position gk is advantage ZONE 1 or neighbour defender) players in zone 25
                            For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                ' The 15 row may match either 27 column. The partner value chosen
                                ' below is the one passed to fAdvantage_prize_4Z.
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i3, 0)
                                If myGlobalData.vPos1_1 = A32 OrElse myGlobalData.vPos1_1 = A35 Then
                                    A33 = myGlobalData.vPozicProtivnik15(i3, 0)
                                    A34 = myGlobalData.vPozicProtivnik15(i3, 1)
                                    A321 = myGlobalData.vPozicProtivnik15(i3, 2)
                                    V33 = myGlobalData.vPozicProtivnik15(i3, 6)
                                    V34 = myGlobalData.vPozicProtivnik15(i3, 7)
                                    V31 = myGlobalData.vPozicProtivnik15(i3, 3)
                                    If myGlobalData.vPos1_1 = A32 Then a421 = A35
                                    If myGlobalData.vPos1_1 = A35 Then a421 = A32
                                    ' next don't need to be any players in position B421, B422, B423
                                    ' position B423 can be advantage defender, but they must be only 3
                                    ' and position A31 have to be at least 1, who is not advantage zone 31
                                    If V32 <> V31 And V35 <> V31 And Not myGlobalData.f2.fAdvantage_prize_4Z(a421) And Not myGlobalData.f2.fAdvantage_prize(V33, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(V34, -1, -1, 0) Then
                                        ' next check if can be 1 player who is suits to run to advantage zone 24 or 23 after run
                                        For i4 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                            ' The second 20 row is searched in the same
                                            ' vPozicProtivnik20 table as the outer loop. It can be
                                            ' the very row the outer loop holds if b32 equals A34
                                            ' or A321.
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(i4, 0)
                                            If myGlobalData.vPos1_1 = A34 OrElse myGlobalData.vPos1_1 = A321 Then
                                                a421 = myGlobalData.vPozicProtivnik20(i4, 0)
                                                a422 = myGlobalData.vPozicProtivnik20(i4, 1)
                                                a424 = myGlobalData.vPozicProtivnik20(i4, 3)
                                                a425 = myGlobalData.vPozicProtivnik20(i4, 4)
                                                a42_3 = myGlobalData.vPozicProtivnik20(i4, 5)
                                                If myGlobalData.vPos1_1 = A34 Then a42 = A321
                                                If myGlobalData.vPos1_1 = A321 Then a42 = A34
                                                ' next will be check if this player have not any players in "negative" directions
                                                If a424 <> B421 And a425 <> B421 And a42_3 <> B421 And Not myGlobalData.f2.fAdvantage_prize(a42, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(a422, -1, -1, 0) Then
                                                    ' next check if the first player have not any "negative" players
                                                    ' this mean, if it use it for running to advantage zone players, who can stop it,
                                                    ' or it can go to advantage zone,
                                                    ' if there any "negative" players, this player isnt suitable to run and will be pass
                                                    myGlobalData.vPozicIgrok = b32
                                                    ' Even in this n = 1 branch, which reads the
                                                    ' opponent tables, the result is written to
                                                    ' vPozicIgrok.
                                                    vFlag3 = 1
                                                    Return
                                                End If
                                            End If
                                        Next i4
                                    End If
                                End If
                            Next i3
                        End If
                    Next i1
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Protection counterpart of Combo2-6 that reads only vPozicProtivnik tables and takes no mode
    ''' argument. A 20 row's key must also appear as a key in the 30 and 27 tables. The 27 row then
    ''' supplies two keys for the 15 search, and the 15 row supplies two keys for a final search
    ''' back in the 20 table.
    ''' </summary>
    Private Sub fProtection_Combo26()
        ' V31 first holds column 1 of the 20 row for the opening test. It is later overwritten by
        ' the 27 row's key, which equals B31 because of the match.
        Dim B31, V31, V32, V33, V34, V35, V321 As Integer, A3, A5, A31, A321, A33, A34 As Integer
        Dim V1, V2, V3 As Integer, i2, i3, i4, i6 As Integer
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' B31, from column 0, is the key for every lookup that follows and is also the
            ' position returned.
            B31 = myGlobalData.vPozicProtivnik20(i, 0)
            V31 = myGlobalData.vPozicProtivnik20(i, 1)
            ' first it must be not advantage in this zone
            If Not myGlobalData.f2.fAdvantage_prize(V31, -1, -1, 0) Then
                ' next it have to be 1 players in 3er zone
                For i2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' The 30 table only confirms that B31 is present as a key. None of its other
                    ' columns are read.
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(i2, 0)
                    If myGlobalData.vPos1_1 = B31 Then
                        ' next have to be 1 players in 27 zone
                        For i3 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik27(i3, 0)
                            If myGlobalData.vPos1_1 = B31 Then
                                ' Columns 1 and 2 (V32, V35) are the keys the 15 row may match. A3
                                ' and A5 (columns 3 and 4) must later differ from the 15 row's
                                ' column 3.
                                V31 = myGlobalData.vPozicProtivnik27(i3, 0)
                                V32 = myGlobalData.vPozicProtivnik27(i3, 1)
                                V35 = myGlobalData.vPozicProtivnik27(i3, 2)
                                A3 = myGlobalData.vPozicProtivnik27(i3, 3)
                                A5 = myGlobalData.vPozicProtivnik27(i3, 4)
                                ' next can be maximum 2 players in 25 zone (myGlobalData.vNumPozicProtivnik15=2)
                                ' if 2 or 1, than they have to be : 1 in V32 and 1 in V35 positions,
                                ' but if 1, so only in one position
                                For i4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    ' A 15 row keyed by V32 or V35 continues. Its columns 1 and 2
                                    ' become the keys for the final 20 search, and columns 6, 7
                                    ' and 3 feed the filter.
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i4, 0)
                                    If myGlobalData.vPos1_1 = V32 OrElse myGlobalData.vPos1_1 = V35 Then
                                        V33 = myGlobalData.vPozicProtivnik15(i4, 0)
                                        V34 = myGlobalData.vPozicProtivnik15(i4, 1)
                                        V321 = myGlobalData.vPozicProtivnik15(i4, 2)
                                        A33 = myGlobalData.vPozicProtivnik15(i4, 6)
                                        A34 = myGlobalData.vPozicProtivnik15(i4, 7)
                                        A31 = myGlobalData.vPozicProtivnik15(i4, 3)
                                        ' A321 is the 27 value this row did not match. For
                                        ' example, V32 = 4, V35 = 6 and a key of 6 give A321 = 4.
                                        ' It is then passed to fAdvantage_prize_4Z.
                                        If myGlobalData.vPos1_1 = V32 Then A321 = V35
                                        If myGlobalData.vPos1_1 = V35 Then A321 = V32
                                        ' last don't need for no one players in positions A31, A35
                                        If A31 <> A3 And A31 <> A5 And Not myGlobalData.f2.fAdvantage_prize_4Z(A321) And Not myGlobalData.f2.fAdvantage_prize(A33, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(A34, -1, -1, 0) Then
                                            ' next check if cant be 1 player to run to advantage zone 14 or 13
                                            For i6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                ' Reached when A31 differs from A3 and A5 and
                                                ' fAdvantage_prize_4Z(A321), fAdvantage_prize(A33)
                                                ' and fAdvantage_prize(A34) are all false. This last
                                                ' loop accepts a 20 row keyed by V34 or V321.
                                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(i6, 0)
                                                If myGlobalData.vPos1_1 = V34 OrElse myGlobalData.vPos1_1 = V321 Then
                                                    V1 = myGlobalData.vPozicProtivnik20(i6, 0)
                                                    V2 = myGlobalData.vPozicProtivnik20(i6, 1)
                                                    ' V3 is the other of V34 and V321, so the final test
                                                    ' covers the untaken 15 column and this row's column
                                                    ' 1. Unlike fCombo26, no column 3 to 5 comparison is
                                                    ' made here.
                                                    If myGlobalData.vPos1_1 = V34 Then V3 = V321
                                                    If myGlobalData.vPos1_1 = V321 Then V3 = V34
                                                    If Not myGlobalData.f2.fAdvantage_prize(V3, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(V2, -1, -1, 0) Then
                                                        ' The stored position is B31 from the outer row, and
                                                        ' Return ends every loop at the first success.
                                                        myGlobalData.vPozicIgrok = B31
                                                        vFlag3 = 1
                                                        Return
                                                    End If
                                                End If
                                            Next i6
                                        End If
                                    End If
                                Next i4
                            End If
                        Next i3
                    End If
                Next i2
            End If
        Next i
    End Sub
#End Region

#Region " Combo25 - Attack to gk-3-4Z-1-4-2-right half "
    ''' <summary>
    ''' Picks a position for the Combo25 pattern. n = 2 uses vPozicIgrok tables with
    ''' fNotToLoseAdvantage and fAdvantage_loss; n = 1 uses vPozicProtivnik tables with negated
    ''' fAdvantage_prize and fAdvantage_prize_4Z. Each branch finds two 15 rows keyed by the 20
    ''' row's key, then scans the 27 table for a row whose three values hit exactly two of four 15
    ''' values.
    ''' </summary>
    Private Sub fCombo25(ByVal n As Integer)
        Dim A31, V31 As Integer, A311, A321, A322, A323, A324, A325 As Integer, A312, V321, V322, V323, V324, V325 As Integer
        Dim B311, B321, B322 As Integer, B4, B31, B32, B33, B34 As Integer, A As Integer, i1, i2, i3 As Integer
        If n = 2 Then
            For i As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' A31, from column 0, keys both 15 searches and is the returned position. V31,
                ' from column 1, is only tested.
                A31 = myGlobalData.vPozicIgrok20(i, 0)
                V31 = myGlobalData.vPozicIgrok20(i, 1)
                ' if there not advantage player in Zone 31
                If myGlobalData.f2.fNotToLoseAdvantage(V31, -1, -1, 0) Then
                    ' Any 15 row whose key equals A31 is taken as the first row of the pair.
                    For i1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i1, 0)
                        If myGlobalData.vPos1_1 = A31 Then
                            A311 = myGlobalData.vPozicIgrok15(i1, 0)
                            ' Columns 1 and 2 (A321, A322) are later matched against the 27
                            ' values. Columns 6, 7, 1 and 2 must all pass fNotToLoseAdvantage, and
                            ' column 3 (A325) is kept for comparison with the second row.
                            A321 = myGlobalData.vPozicIgrok15(i1, 1)
                            A322 = myGlobalData.vPozicIgrok15(i1, 2)
                            A323 = myGlobalData.vPozicIgrok15(i1, 6)
                            A324 = myGlobalData.vPozicIgrok15(i1, 7)
                            A325 = myGlobalData.vPozicIgrok15(i1, 3)
                            ' for each cross zones 25 must be at most 1 player
                            ' neighbour advantage defender in position A32 will cover only one zone, too
                            ' otherwise must be 1 not advantage zone 23 or Not AdvOrBusy position, who can run to advantage zone 23
                            If myGlobalData.f2.fNotToLoseAdvantage(A323, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(A324, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(A321, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(A322, -1, -1, 0) Then
                                ' The second pass over the same 15 table looks for another row
                                ' with key A31. It can land on the first row itself, but then V325
                                ' equals A325 and the A325 <> V325 test rejects it, so two rows
                                ' that differ in column 3 are needed.
                                For i3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i3, 0)
                                    If myGlobalData.vPos1_1 = A31 Then
                                        A312 = myGlobalData.vPozicIgrok15(i3, 0)
                                        ' Same column layout as the first 15 row. V321 and V322
                                        ' join A321 and A322 as the four values each 27 row is
                                        ' matched against.
                                        V321 = myGlobalData.vPozicIgrok15(i3, 1)
                                        V322 = myGlobalData.vPozicIgrok15(i3, 2)
                                        V323 = myGlobalData.vPozicIgrok15(i3, 6)
                                        V324 = myGlobalData.vPozicIgrok15(i3, 7)
                                        V325 = myGlobalData.vPozicIgrok15(i3, 3)
                                        If A325 <> V325 And myGlobalData.f2.fNotToLoseAdvantage(V323, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(V324, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(V321, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(V322, -1, -1, 0) Then
                                            For i2 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                ' Every 27 row is tried, whatever its key. Its
                                                ' columns 0, 1 and 2 are the three values checked.
                                                B311 = myGlobalData.vPozicIgrok27(i2, 0)
                                                B321 = myGlobalData.vPozicIgrok27(i2, 1)
                                                B322 = myGlobalData.vPozicIgrok27(i2, 2)
                                                ' The match flags and the counter B34 are reset for
                                                ' each 27 row, so counts never carry over between
                                                ' rows.
                                                B31 = 0
                                                B32 = 0
                                                B33 = 0
                                                B34 = 0
                                                ' Each of the three values adds at most one to B34,
                                                ' however many of the four 15 values it equals. For
                                                ' example, B311 = A321, B321 = V322 and a B322 that
                                                ' matches none give B31 = 1, B32 = 1, B33 = 0 and
                                                ' B34 = 2.
                                                If B31 = 0 Then
                                                    B4 = B311
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B31 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                If B32 = 0 Then
                                                    B4 = B321
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B32 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                If B33 = 0 Then
                                                    B4 = B322
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B33 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                ' only if don't more than 2 crosses
                                                If B34 = 2 Then
                                                    ' Only B34 = 2 reaches here, so exactly one of the
                                                    ' three values is unmatched; a B34 of 0, 1 or 3
                                                    ' skips the row. A becomes 1 when fAdvantage_loss is
                                                    ' true for that unmatched value. In the example
                                                    ' above, only B322 is tested.
                                                    A = 0
                                                    If B31 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_loss(B311) Then A = 1
                                                    End If
                                                    If B32 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_loss(B321) Then A = 1
                                                    End If
                                                    If B33 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_loss(B322) Then A = 1
                                                    End If
                                                    ' next if don't must be more than 1 advantage defender
                                                    If A = 0 Then
                                                        ' A = 0 means the unmatched value failed
                                                        ' fAdvantage_loss. A31 of the outer row is stored
                                                        ' and all loops end.
                                                        myGlobalData.vPozicIgrok = A31
                                                        vFlag3 = 1
                                                        Return
                                                    End If
                                                End If
                                            Next i2
                                        End If
                                    End If
                                Next i3
                            End If
                        End If
                    Next i1
                End If
            Next i
        ElseIf n = 1 Then
            ' Mirror of the n = 2 branch on the vPozicProtivnik tables. Each fNotToLoseAdvantage
            ' test becomes Not fAdvantage_prize, and the fAdvantage_loss test on the unmatched 27
            ' value becomes fAdvantage_prize_4Z.
            For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                A31 = myGlobalData.vPozicProtivnik20(i, 0)
                V31 = myGlobalData.vPozicProtivnik20(i, 1)
                ' if there not advantage player in Zone 31
                If Not myGlobalData.f2.fAdvantage_prize(V31, -1, -1, 0) Then
                    For i1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i1, 0)
                        If myGlobalData.vPos1_1 = A31 Then
                            A311 = myGlobalData.vPozicProtivnik15(i1, 0)
                            A321 = myGlobalData.vPozicProtivnik15(i1, 1)
                            A322 = myGlobalData.vPozicProtivnik15(i1, 2)
                            A323 = myGlobalData.vPozicProtivnik15(i1, 6)
                            A324 = myGlobalData.vPozicProtivnik15(i1, 7)
                            A325 = myGlobalData.vPozicProtivnik15(i1, 3)
                            ' for each cross zones 25 must be at most 1 player
                            ' neighbour advantage defender in position A32 will cover only one zone, too
                            ' otherwise must be 1 not advantage zone 23 or Not AdvOrBusy position, who can run to advantage zone 23
                            If Not myGlobalData.f2.fAdvantage_prize(A323, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(A324, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(A321, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(A322, -1, -1, 0) Then
                                ' As in the n = 2 branch, this second scan must find a row with
                                ' key A31 whose column 3 differs from the first row's column 3.
                                For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i3, 0)
                                    If myGlobalData.vPos1_1 = A31 Then
                                        A312 = myGlobalData.vPozicProtivnik15(i3, 0)
                                        V321 = myGlobalData.vPozicProtivnik15(i3, 1)
                                        V322 = myGlobalData.vPozicProtivnik15(i3, 2)
                                        V323 = myGlobalData.vPozicProtivnik15(i3, 6)
                                        V324 = myGlobalData.vPozicProtivnik15(i3, 7)
                                        V325 = myGlobalData.vPozicProtivnik15(i3, 3)
                                        If A325 <> V325 And Not myGlobalData.f2.fAdvantage_prize(V323, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(V324, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(V321, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(V322, -1, -1, 0) Then
                                            For i2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                ' All 27 rows are scanned without a key match, and
                                                ' the counting below works exactly as in the n = 2
                                                ' branch.
                                                B311 = myGlobalData.vPozicProtivnik27(i2, 0)
                                                B321 = myGlobalData.vPozicProtivnik27(i2, 1)
                                                B322 = myGlobalData.vPozicProtivnik27(i2, 2)
                                                B31 = 0
                                                B32 = 0
                                                B33 = 0
                                                B34 = 0
                                                If B31 = 0 Then
                                                    B4 = B311
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B31 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                If B32 = 0 Then
                                                    B4 = B321
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B32 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                If B33 = 0 Then
                                                    B4 = B322
                                                    If B4 = A321 OrElse B4 = A322 OrElse B4 = V321 OrElse B4 = V322 Then
                                                        B33 = 1
                                                        B34 = B34 + 1
                                                    End If
                                                End If
                                                ' only if don't more than 2 crosses
                                                If B34 = 2 Then
                                                    ' A stays 0 only when fAdvantage_prize_4Z is false
                                                    ' for the single unmatched value.
                                                    A = 0
                                                    If B31 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_prize_4Z(B311) Then A = 1
                                                    End If
                                                    If B32 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_prize_4Z(B321) Then A = 1
                                                    End If
                                                    If B33 = 0 Then
                                                        If myGlobalData.f2.fAdvantage_prize_4Z(B322) Then A = 1
                                                    End If
                                                    ' next if don't must be more than 1 advantage defender
                                                    If A = 0 Then
                                                        ' As in the n = 2 branch, the result goes to
                                                        ' vPozicIgrok even though the opponent tables were
                                                        ' searched.
                                                        myGlobalData.vPozicIgrok = A31
                                                        vFlag3 = 1
                                                        Return
                                                    End If
                                                End If
                                            Next i2
                                        End If
                                    End If
                                Next i3
                            End If
                        End If
                    Next i1
                End If
            Next i
        End If
    End Sub
#End Region

#Region " Protection_4_4Z_Mass35 - Protection to gk-3-4Z-1-4-2 left half "
    ' After attack to gk with combo 4_4Z or myGlobalData.Stategy15/2 it place on 35 zone "the locker room", from where can run only vertical and stay on one strake,
    ' therefore smart place this player on one of two left or right positions 35.
    ' Opponent almost always wait passing from 4Z after combo 4_4Z or myGlobalData.Stategy15/2.
    Private Sub fProtection_4_4Z_Mass35()
        Dim A30, A31 As Integer, i1 As Integer
        ' Walks the opponent 20 rows and stores column 1 of the first row that meets three
        ' conditions. Its column 0 must be listed in the 35 table, its column 1 must be a key in
        ' the 30 table, and fPosRoundPos(A30, A31) must be true.
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            A30 = myGlobalData.vPozicProtivnik20(i, 0)
            A31 = myGlobalData.vPozicProtivnik20(i, 1)
            For i1 = 0 To myGlobalData.vNumPozicProtivnik35 - 1
                ' vPozicProtivnik35 is indexed by a single subscript, so each entry is a bare
                ' position compared with A30.
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik35(i1)
                If myGlobalData.vPos1_1 = A30 Then
                    For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(i2, 0)
                        ' AndAlso calls fPosRoundPos only for 30 rows whose key equals A31. Since
                        ' A30 and A31 are fixed for the outer row, the call's inputs are the same
                        ' for every such row.
                        If myGlobalData.vPos1_1 = A31 AndAlso myGlobalData.f2.fPosRoundPos(A30, A31) Then
                            ' Unlike the other routines, the stored position is column 1 of the 20
                            ' row, not its key.
                            myGlobalData.vPozicIgrok = A31
                            vFlag3 = 1
                            Return
                        End If
                    Next
                End If
            Next i1
        Next i
    End Sub
#End Region

#Region " AttackToProtection_3_4Z - Attack to gk-3-4Z-1-4-2 left "
    ''' <summary>
    ''' Attack routine that takes no mode argument and mixes tables. Opponent 20 and 24 rows select
    ''' candidate keys, and a player 24 row keyed by one of them is returned when its three tested
    ''' columns pass fNotToLoseAdvantage.
    ''' </summary>
    Private Sub fAttackToProtection_3_4Z()
        Dim b32, A31, A321, A323, A324, A325 As Integer, i1 As Integer, i2 As Integer
        Dim A3, A311, A312, A313, A314, A315, A31_4Z, A34, A35 As Integer, f111 As Integer
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' b32 is the opponent 20 key used for the 24 lookup. Column 1 (A321) and columns 3 to
            ' 5 (A323 to A325) are used below.
            b32 = myGlobalData.vPozicProtivnik20(i, 0) ' A30
            A321 = myGlobalData.vPozicProtivnik20(i, 1) ' A31
            A323 = myGlobalData.vPozicProtivnik20(i, 3) ' B42x
            A324 = myGlobalData.vPozicProtivnik20(i, 4)
            A325 = myGlobalData.vPozicProtivnik20(i, 5)
            For i1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ' Only opponent 24 rows keyed by b32 continue, so f111 read below equals b32.
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(i1, 0)
                If myGlobalData.vPos1_1 = b32 Then
                    ' Column 1 (A31) becomes the second key accepted in the player search. Column
                    ' 2 (A314) must differ from all three of A323, A324 and A325.
                    A31 = myGlobalData.vPozicProtivnik24(i1, 1)
                    A311 = myGlobalData.vPozicProtivnik24(i1, 4)
                    A312 = myGlobalData.vPozicProtivnik24(i1, 5)
                    A314 = myGlobalData.vPozicProtivnik24(i1, 2)
                    A315 = myGlobalData.vPozicProtivnik24(i1, 3)
                    f111 = myGlobalData.vPozicProtivnik24(i1, 0)
                    ' This comparison uses the opponent value of A314. The player stage below
                    ' overwrites it, so this test must stay before that loop.
                    If A323 <> A314 And A324 <> A314 And A325 <> A314 Then ' creator 0- gk
                        For i2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(i2, 0)
                            ' A player 24 row is accepted when its key equals the opponent 20
                            ' row's column 1 or the opponent 24 row's column 1.
                            If myGlobalData.vPos1_1 = A321 OrElse myGlobalData.vPos1_1 = A31 Then
                                A3 = myGlobalData.vPozicIgrok24(i2, 1)
                                A313 = myGlobalData.vPozicIgrok24(i2, 4)
                                ' A314 now takes the player row's column 5, replacing the opponent
                                ' value already used in the check above.
                                A314 = myGlobalData.vPozicIgrok24(i2, 5)
                                A31_4Z = myGlobalData.vPozicIgrok24(i2, 2)
                                A34 = myGlobalData.vPozicIgrok24(i2, 3)
                                A35 = myGlobalData.vPozicIgrok24(i2, 0)
                                ' Columns 1, 4 and 5 are each tested with column 2 (A31_4Z) as the
                                ' second argument to fNotToLoseAdvantage, where the other routines
                                ' pass -1.
                                If myGlobalData.f2.fNotToLoseAdvantage(A3, A31_4Z, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(A313, A31_4Z, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(A314, A31_4Z, -1, 0) Then
                                    ' vPos1_1 still holds this player row's key, because no other
                                    ' loop has run since the match. The key itself, equal to A321
                                    ' or A31, is the result.
                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                    vFlag3 = 1
                                    Return
                                End If
                            End If
                        Next i2
                    End If
                End If
            Next i1
        Next i
    End Sub
#End Region

#End Region

End Class

' Searches the position tables kept in myGlobalData for a chain of linked rows and, at the first
' chain that passes every filter, writes one value into myGlobalData.vPozicIgrok, sets vFlag3 to 1
' and returns. fCombo137 walks five nested levels over tables 20, 31, 24, 15 and 24 again, and
' each level is keyed on values taken from the level above. Its argument n picks the Igrok tables
' filtered by fAdvantage_loss (n = 2) or the Protivnik tables filtered by fAdvantage_prize_4Z (n =
' 1). fProtection_14Z_14_Plus_14Z_12_Plus_12_13_N2 walks the Protivnik tables 20, 30, 15 and 24
' twice: the first pass seeks a result in column 1 of table 20, and only the second pass takes
' column 0. Both routines read shared state only, so the tables and their vNum counts must be
' filled before either is called; when nothing matches, neither vPozicIgrok nor vFlag3 is changed.
Partial Public Class myPriv1

    ''' <summary>
    ''' Walks the chain for side n. With n = 2 it stores column 0 of the matching table-20 row; with
    ''' n = 1 it stores column 0 of the matching second table-24 row; any other n skips both blocks
    ''' and returns with no effect. The search is depth-first and stops at the first full chain, so
    ''' row order in each table decides which result wins.
    ''' </summary>
    Private Sub fCombo137(ByVal n As Integer)
        ' All working values are plain Integers reused across loop levels: an inner level
        ' overwrites its own set on each matching row, while the values of the outer levels stay
        ' fixed until their own loop moves on.
        Dim v31_1, v31_2, e, p, u As Integer
        Dim v24_1, v24_2, v24_11, v24_12, v24_13, d, m, q, v As Integer
        Dim v15_1, v15_11, v15_12, v15_13, n1, a, k, r, w, t As Integer
        Dim a1, b1, a2, a3, n2, n3, c1, c2, c3, v24_21, v24_22, v24_23 As Integer
        ' vSel1, vSel2 and vSel3 record whether a level has picked the values its matched key left
        ' over, and they let only the first matching test in each pick take effect.
        Dim vSel1, vSel2, vSel3 As Integer

        ' In the n = 2 branch every flag test uses fAdvantage_loss and every table is an Igrok
        ' table.
        If n = 2 Then
            ' Level 1: each table-20 row gives d (column 0) and m (column 1). d is the key for
            ' level 2 and also the value stored on success; a count of 0 skips the whole search.
            For i1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                d = myGlobalData.vPozicIgrok20(i1, 0)
                m = myGlobalData.vPozicIgrok20(i1, 1)

                e = myGlobalData.vPozicIgrok20(i1, 3)
                n1 = myGlobalData.vPozicIgrok20(i1, 4)
                a = myGlobalData.vPozicIgrok20(i1, 5)

                ' The pair (d, m) must pass fPosRoundPos, and m must not be flagged. VB's And,
                ' unlike AndAlso, evaluates both operands, so fAdvantage_loss(m) runs even when
                ' fPosRoundPos fails.
                If myGlobalData.f2.fPosRoundPos(d, m) And (Not myGlobalData.f2.fAdvantage_loss(m)) Then

                    ' Level 2: only table-31 rows whose column 0 equals d go on; the Select Case
                    ' with its single Case d works as that equality filter.
                    For i2 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                        v31_1 = myGlobalData.vPozicIgrok31(i2, 0)
                        Select Case (v31_1)

                            Case d
                                ' Columns 1 to 3 give the three candidate keys p, u and q for
                                ' level 3. Column 4 gives t, a value that later rows must not hold
                                ' in their columns 2 and 3 (at table 15, in column 3).
                                k = myGlobalData.vPozicIgrok31(i2, 0)
                                p = myGlobalData.vPozicIgrok31(i2, 1)
                                u = myGlobalData.vPozicIgrok31(i2, 2)
                                q = myGlobalData.vPozicIgrok31(i2, 3)
                                t = myGlobalData.vPozicIgrok31(i2, 4)

                                If (True) Then


                                    ' Level 3 scans table 24 for every row whose column 0 is p, u
                                    ' or q. Each match is tried on its own, so one level-2 row can
                                    ' lead to several attempts.
                                    For i3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        v24_1 = myGlobalData.vPozicIgrok24(i3, 0)
                                        Select Case (v24_1)
                                            Case p, u, q
                                                r = myGlobalData.vPozicIgrok24(i3, 1)
                                                v = myGlobalData.vPozicIgrok24(i3, 4)
                                                w = myGlobalData.vPozicIgrok24(i3, 5)

                                                ' Columns 2 and 3 of this row are kept as v24_11 and
                                                ' v24_12. Besides the t test below, level 5 compares
                                                ' its own columns 2 and 3 against this pair.
                                                v24_11 = myGlobalData.vPozicIgrok24(i3, 2)
                                                v24_12 = myGlobalData.vPozicIgrok24(i3, 3)
                                                v24_13 = myGlobalData.vPozicIgrok24(i3, 0)

                                                ' The row goes on only if neither column 2 nor
                                                ' column 3 equals t and none of columns 1, 4 and 5
                                                ' is flagged.
                                                If (v24_11 <> t) And (v24_12 <> t) _
                                                    And (Not myGlobalData.f2.fAdvantage_loss(r)) _
                                                    And (Not myGlobalData.f2.fAdvantage_loss(v)) And (Not myGlobalData.f2.fAdvantage_loss(w)) Then

                                                    ' Picks the two of p, u and q that this row did not
                                                    ' match, as v31_2 and v15_11. Example: with p = 5, u
                                                    ' = 7, q = 9 and column 0 = 7, the second test fires
                                                    ' and gives v31_2 = 5 and v15_11 = 9. The tests run
                                                    ' in the order p, u, q, and vSel1 blocks the later
                                                    ' ones, so if two keys are equal the first match
                                                    ' decides the pair.
                                                    vSel1 = 0
                                                    If vSel1 = 0 Then
                                                        If v24_1 = p Then
                                                            v31_2 = u : v15_11 = q : vSel1 = 1
                                                        End If
                                                    End If
                                                    If vSel1 = 0 Then
                                                        If v24_1 = u Then
                                                            v31_2 = p : v15_11 = q : vSel1 = 1
                                                        End If
                                                    End If
                                                    If vSel1 = 0 Then
                                                        If v24_1 = q Then
                                                            v31_2 = p : v15_11 = u : vSel1 = 1
                                                        End If
                                                    End If

                                                    If vSel1 = 1 Then
                                                        If (True) Then

                                                            ' Level 4 takes table-15 rows whose column 0 is
                                                            ' either leftover key. Columns 1 and 2 (a1, b1)
                                                            ' become the keys for level 5, columns 6 and 7 must
                                                            ' not be flagged, and column 3 is kept as v15_13.
                                                            For i4 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                v15_12 = myGlobalData.vPozicIgrok15(i4, 0)
                                                                If (v15_12 = v31_2) Or (v15_12 = v15_11) Then
                                                                    v15_1 = myGlobalData.vPozicIgrok15(i4, 0)
                                                                    a1 = myGlobalData.vPozicIgrok15(i4, 1)
                                                                    b1 = myGlobalData.vPozicIgrok15(i4, 2)
                                                                    a2 = myGlobalData.vPozicIgrok15(i4, 6)
                                                                    a3 = myGlobalData.vPozicIgrok15(i4, 7)
                                                                    v15_13 = myGlobalData.vPozicIgrok15(i4, 3)

                                                                    ' Column 3 must also differ from t, the value
                                                                    ' already excluded at level 3.
                                                                    If (v15_13 <> t) And _
                                                                        (Not myGlobalData.f2.fAdvantage_loss(a2)) And (Not myGlobalData.f2.fAdvantage_loss(a3)) Then

                                                                        ' n2 is the leftover key that this table-15 row did
                                                                        ' not match. Continuing the example, a row keyed 9
                                                                        ' gives n2 = 5 and a row keyed 5 gives n2 = 9.
                                                                        vSel2 = 0
                                                                        If vSel2 = 0 Then
                                                                            If v15_12 = v31_2 Then n2 = v15_11 : vSel2 = 1
                                                                        End If
                                                                        If vSel2 = 0 Then
                                                                            If v15_12 = v15_11 Then n2 = v31_2 : vSel2 = 1
                                                                        End If

                                                                        If vSel2 = 1 Then

                                                                            ' The unmatched leftover key must itself be
                                                                            ' unflagged before level 5 is tried.
                                                                            If (Not myGlobalData.f2.fAdvantage_loss(n2)) Then

                                                                                ' Level 5 scans table 24 again, this time for rows
                                                                                ' whose column 0 is a1 or b1. Their columns 1, 4 and
                                                                                ' 5 (c1, c3, c2) get the same flag test as at level
                                                                                ' 3.
                                                                                For i5 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                    v24_2 = myGlobalData.vPozicIgrok24(i5, 0)

                                                                                    If (v24_2 = a1) Or (v24_2 = b1) Then
                                                                                        c1 = myGlobalData.vPozicIgrok24(i5, 1)
                                                                                        c3 = myGlobalData.vPozicIgrok24(i5, 4)
                                                                                        c2 = myGlobalData.vPozicIgrok24(i5, 5)

                                                                                        v24_21 = myGlobalData.vPozicIgrok24(i5, 2)
                                                                                        v24_22 = myGlobalData.vPozicIgrok24(i5, 3)
                                                                                        v24_23 = myGlobalData.vPozicIgrok24(i5, 0)

                                                                                        ' A row whose columns 2 and 3 form the same pair as
                                                                                        ' the level-3 row, in either order, is skipped by
                                                                                        ' the empty Then branch. Example: if the level-3 row
                                                                                        ' held 12 and 20, a row holding 20 and 12 or 12 and
                                                                                        ' 20 is skipped, while 12 and 21 goes on to the
                                                                                        ' tests below.
                                                                                        If (v24_21 = v24_12 And v24_22 = v24_11) Or _
                                                                                    (v24_21 = v24_11 And v24_22 = v24_12) Then
                                                                                            'v24_1, v24_2 в одной клетке-при взятии в к.23 мы предлагаем взятие v15_12 ладьёй на v15_11 или v31_2 на неё по правилу
                                                                                        Else

                                                                                            ' Columns 2 and 3 must differ both from t and from
                                                                                            ' v15_13, and c1, c3 and c2 must not be flagged.
                                                                                            If (v24_21 <> t) And (v24_22 <> t) _
                                                                                                And (v24_21 <> v15_13) And (v24_22 <> v15_13) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_loss(c1)) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_loss(c3)) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_loss(c2)) Then

                                                                                                ' n3 is the other of a1 and b1, found the same way
                                                                                                ' as n2. If a1 equals b1, the first test wins and n3
                                                                                                ' is that same value.
                                                                                                vSel3 = 0
                                                                                                If vSel3 = 0 Then
                                                                                                    If v24_2 = a1 Then n3 = b1 : vSel3 = 1
                                                                                                End If
                                                                                                If vSel3 = 0 Then
                                                                                                    If v24_2 = b1 Then n3 = a1 : vSel3 = 1
                                                                                                End If

                                                                                                If vSel3 = 1 Then

                                                                                                    ' Passing the n3 test completes the chain; only the
                                                                                                    ' final gate on d remains.
                                                                                                    If (Not myGlobalData.f2.fAdvantage_loss(n3)) Then


                                                                                                        ' Final gate on d: fCourseIsResolved_2(d, n) must
                                                                                                        ' hold, and then either Igrok is "+" and
                                                                                                        ' fCheck_DangerousCagesAtDagger(d) is false, or
                                                                                                        ' Igrok is "0"; any other Igrok value fails. A
                                                                                                        ' failed gate does not end the search, so the loops
                                                                                                        ' move on to the next candidate row.
                                                                                                        If (myGlobalData.f2.fCourseIsResolved_2(d, n)) And (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(d))) Or _
                                                                                                         (myGlobalData.Igrok = "0")) Then
                                                                                                            ' On success d from level 1 is stored, vFlag3
                                                                                                            ' becomes 1, and the routine returns at once, so no
                                                                                                            ' later row is examined.
                                                                                                            myGlobalData.vPozicIgrok = d
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub
                                                                                                        End If

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If
                                                                                    End If

                                                                                Next i5

                                                                            End If

                                                                        End If
                                                                    End If
                                                                End If

                                                            Next i4

                                                        End If
                                                    End If

                                                End If


                                        End Select

                                    Next i3

                                End If

                        End Select

                    Next i2
                End If
            Next i1

        End If

        ' The n = 1 branch repeats the same five-level chain over the Protivnik tables, with
        ' fAdvantage_prize_4Z as the flag test. The column roles, the t and pair exclusions and
        ' the leftover-key picks all match the n = 2 branch; only the final gate and the stored
        ' value differ.
        If n = 1 Then
            For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                d = myGlobalData.vPozicProtivnik20(i1, 0)
                m = myGlobalData.vPozicProtivnik20(i1, 1)

                e = myGlobalData.vPozicProtivnik20(i1, 3)
                n1 = myGlobalData.vPozicProtivnik20(i1, 4)
                a = myGlobalData.vPozicProtivnik20(i1, 5)

                ' Same level-1 test as above, with m checked by fAdvantage_prize_4Z.
                If myGlobalData.f2.fPosRoundPos(d, m) And (Not myGlobalData.f2.fAdvantage_prize_4Z(m)) Then

                    ' Level 2 keeps only Protivnik31 rows keyed by d and takes p, u, q and t from
                    ' columns 1 to 4.
                    For i2 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                        v31_1 = myGlobalData.vPozicProtivnik31(i2, 0)
                        Select Case (v31_1)

                            Case d
                                k = myGlobalData.vPozicProtivnik31(i2, 0)
                                p = myGlobalData.vPozicProtivnik31(i2, 1)
                                u = myGlobalData.vPozicProtivnik31(i2, 2)
                                q = myGlobalData.vPozicProtivnik31(i2, 3)
                                t = myGlobalData.vPozicProtivnik31(i2, 4)

                                If (True) Then


                                    For i3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        v24_1 = myGlobalData.vPozicProtivnik24(i3, 0)
                                        Select Case (v24_1)
                                            Case p, u, q
                                                r = myGlobalData.vPozicProtivnik24(i3, 1)
                                                v = myGlobalData.vPozicProtivnik24(i3, 4)
                                                w = myGlobalData.vPozicProtivnik24(i3, 5)

                                                v24_11 = myGlobalData.vPozicProtivnik24(i3, 2)
                                                v24_12 = myGlobalData.vPozicProtivnik24(i3, 3)
                                                v24_13 = myGlobalData.vPozicProtivnik24(i3, 0)

                                                ' Same level-3 conditions: columns 2 and 3 differ
                                                ' from t, and columns 1, 4 and 5 are not flagged.
                                                If (v24_11 <> t) And (v24_12 <> t) _
                                                    And (Not myGlobalData.f2.fAdvantage_prize_4Z(r)) _
                                                    And (Not myGlobalData.f2.fAdvantage_prize_4Z(v)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(w)) Then

                                                    ' Same pick of the two keys left unmatched among p,
                                                    ' u and q.
                                                    vSel1 = 0
                                                    If vSel1 = 0 Then
                                                        If v24_1 = p Then
                                                            v31_2 = u : v15_11 = q : vSel1 = 1
                                                        End If
                                                    End If
                                                    If vSel1 = 0 Then
                                                        If v24_1 = u Then
                                                            v31_2 = p : v15_11 = q : vSel1 = 1
                                                        End If
                                                    End If
                                                    If vSel1 = 0 Then
                                                        If v24_1 = q Then
                                                            v31_2 = p : v15_11 = u : vSel1 = 1
                                                        End If
                                                    End If

                                                    If vSel1 = 1 Then
                                                        If (True) Then

                                                            For i4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                v15_12 = myGlobalData.vPozicProtivnik15(i4, 0)
                                                                If (v15_12 = v31_2) Or (v15_12 = v15_11) Then
                                                                    v15_1 = myGlobalData.vPozicProtivnik15(i4, 0)
                                                                    a1 = myGlobalData.vPozicProtivnik15(i4, 1)
                                                                    b1 = myGlobalData.vPozicProtivnik15(i4, 2)
                                                                    a2 = myGlobalData.vPozicProtivnik15(i4, 6)
                                                                    a3 = myGlobalData.vPozicProtivnik15(i4, 7)
                                                                    v15_13 = myGlobalData.vPozicProtivnik15(i4, 3)

                                                                    ' Same level-4 conditions on column 3 and columns 6
                                                                    ' and 7.
                                                                    If (v15_13 <> t) And _
                                                                        (Not myGlobalData.f2.fAdvantage_prize_4Z(a2)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(a3)) Then

                                                                        ' n2 is again the leftover key not matched by the
                                                                        ' table-15 row.
                                                                        vSel2 = 0
                                                                        If vSel2 = 0 Then
                                                                            If v15_12 = v31_2 Then n2 = v15_11 : vSel2 = 1
                                                                        End If
                                                                        If vSel2 = 0 Then
                                                                            If v15_12 = v15_11 Then n2 = v31_2 : vSel2 = 1
                                                                        End If

                                                                        If vSel2 = 1 Then

                                                                            If (Not myGlobalData.f2.fAdvantage_prize_4Z(n2)) Then

                                                                                ' At level 5, v24_23 keeps column 0 of the matched
                                                                                ' row, so it equals a1 or b1; it is the value the
                                                                                ' final gate tests and stores.
                                                                                For i5 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                    v24_2 = myGlobalData.vPozicProtivnik24(i5, 0)

                                                                                    If (v24_2 = a1) Or (v24_2 = b1) Then
                                                                                        c1 = myGlobalData.vPozicProtivnik24(i5, 1)
                                                                                        c3 = myGlobalData.vPozicProtivnik24(i5, 4)
                                                                                        c2 = myGlobalData.vPozicProtivnik24(i5, 5)

                                                                                        v24_21 = myGlobalData.vPozicProtivnik24(i5, 2)
                                                                                        v24_22 = myGlobalData.vPozicProtivnik24(i5, 3)
                                                                                        v24_23 = myGlobalData.vPozicProtivnik24(i5, 0)

                                                                                        ' Same skip of rows that repeat the level-3 pair in
                                                                                        ' columns 2 and 3.
                                                                                        If (v24_21 = v24_12 And v24_22 = v24_11) Or _
                                                                                    (v24_21 = v24_11 And v24_22 = v24_12) Then
                                                                                        Else

                                                                                            ' Same exclusions of t and v15_13, with c1, c3 and
                                                                                            ' c2 tested by fAdvantage_prize_4Z.
                                                                                            If (v24_21 <> t) And (v24_22 <> t) _
                                                                                                And (v24_21 <> v15_13) And (v24_22 <> v15_13) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_prize_4Z(c1)) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_prize_4Z(c3)) _
                                                                                                And (Not myGlobalData.f2.fAdvantage_prize_4Z(c2)) Then

                                                                                                ' n3 is the other of a1 and b1, as in the n = 2
                                                                                                ' branch.
                                                                                                vSel3 = 0
                                                                                                If vSel3 = 0 Then
                                                                                                    If v24_2 = a1 Then n3 = b1 : vSel3 = 1
                                                                                                End If
                                                                                                If vSel3 = 0 Then
                                                                                                    If v24_2 = b1 Then n3 = a1 : vSel3 = 1
                                                                                                End If

                                                                                                If vSel3 = 1 Then

                                                                                                    If (Not myGlobalData.f2.fAdvantage_prize_4Z(n3)) Then


                                                                                                        ' Unlike the n = 2 branch, the gate tests v24_23
                                                                                                        ' instead of d and requires fCourseIsResolved_2 to
                                                                                                        ' hold both with n (here 1) and with 2; the Igrok
                                                                                                        ' test is the same.
                                                                                                        If (myGlobalData.f2.fCourseIsResolved_2(v24_23, n)) And _
                                                                                                            (myGlobalData.f2.fCourseIsResolved_2(v24_23, 2)) And _
                                                                                                            (((myGlobalData.Igrok = "+") And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(v24_23))) Or _
                                                                                                         (myGlobalData.Igrok = "0")) Then
                                                                                                            ' Stores v24_23, so for n = 1 the result is a1 or b1
                                                                                                            ' from the table-15 row, not the level-1 d.
                                                                                                            myGlobalData.vPozicIgrok = v24_23
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub
                                                                                                        End If

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If
                                                                                    End If

                                                                                Next i5

                                                                            End If

                                                                        End If
                                                                    End If
                                                                End If

                                                            Next i4

                                                        End If
                                                    End If

                                                End If


                                        End Select

                                    Next i3

                                End If

                        End Select

                    Next i2
                End If
            Next i1

        End If

    End Sub

    ''' <summary>
    ''' Searches the Protivnik tables for a table-20 row (d, m) linked through tables 30, 15 and 24
    ''' and stores m or d in myGlobalData.vPozicIgrok with vFlag3 = 1. It takes no argument, uses
    ''' fAdvantage_prize_4Z as the flag test, and in the first pass also requires
    ''' fAdvantage_prize_4Z_3.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_12_Plus_12_13_N2()
        Dim v14_1, v14_2, v14_11, v14_12, v14_13, v14_21, v14_22 As Integer
        Dim v15_1, v15_2, v15_3, v15_13, v15_21, v15_22 As Integer
        Dim v24_1 As Integer
        Dim d, m, n1 As Integer
        Dim vSel1 As Integer

        ' The search runs in two passes. Pass 0 may store only m, and only if m passes
        ' fAdvantage_prize_4Z_3; pass 1 may store only d. So a chain that qualifies in pass 0 wins
        ' over any d, even a d reached earlier in row order.
        For iStep = 0 To 1
            ' Each table-20 row gives d (column 0) and m (column 1). v14_11, v14_12 and v14_13 are
            ' reused at deeper levels for other columns, so each holds whatever the level that
            ' last wrote it put there.
            For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                d = myGlobalData.vPozicProtivnik20(i1, 0)
                m = myGlobalData.vPozicProtivnik20(i1, 1)

                v14_13 = myGlobalData.vPozicProtivnik20(i1, 3)
                n1 = myGlobalData.vPozicProtivnik20(i1, 4)
                v14_1 = myGlobalData.vPozicProtivnik20(i1, 5)

                ' Only fPosRoundPos is tested at this level; m gets no flag test here, but pass 0
                ' checks it later through fAdvantage_prize_4Z_3.
                If myGlobalData.f2.fPosRoundPos(d, m) Then

                    ' Table 30 only needs a row whose column 0 equals d; no other column of it is
                    ' read, and each such row reruns the same inner search with the same inputs.
                    For i2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        v14_11 = myGlobalData.vPozicProtivnik30(i2, 0)
                        If (v14_11 = d) Then

                            ' Level 3 takes the table-15 row keyed by m. Columns 1 and 2 (v15_2,
                            ' v15_3) are the keys for table 24, column 3 (v15_13) is a value that
                            ' table-24 columns 2 and 3 must avoid, and columns 6 and 7 must not be
                            ' flagged.
                            For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                v14_12 = myGlobalData.vPozicProtivnik15(i3, 0)
                                If (v14_12 = m) Then
                                    v15_1 = myGlobalData.vPozicProtivnik15(i3, 0)
                                    v15_2 = myGlobalData.vPozicProtivnik15(i3, 1)
                                    v15_3 = myGlobalData.vPozicProtivnik15(i3, 2)
                                    v15_21 = myGlobalData.vPozicProtivnik15(i3, 6)
                                    v15_22 = myGlobalData.vPozicProtivnik15(i3, 7)
                                    v15_13 = myGlobalData.vPozicProtivnik15(i3, 3)

                                    If (Not myGlobalData.f2.fAdvantage_prize_4Z(v15_21)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(v15_22)) Then

                                        ' Level 4 takes table-24 rows keyed by v15_2 or v15_3.
                                        ' Columns 1, 4 and 5 must not be flagged, and columns 2
                                        ' and 3 must both differ from v15_13.
                                        For i4 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            v24_1 = myGlobalData.vPozicProtivnik24(i4, 0)
                                            If (v24_1 = v15_2) Or (v24_1 = v15_3) Then

                                                v14_2 = myGlobalData.vPozicProtivnik24(i4, 1)
                                                v14_21 = myGlobalData.vPozicProtivnik24(i4, 4)
                                                v14_22 = myGlobalData.vPozicProtivnik24(i4, 5)

                                                v14_11 = myGlobalData.vPozicProtivnik24(i4, 2)
                                                v14_12 = myGlobalData.vPozicProtivnik24(i4, 3)
                                                v14_13 = myGlobalData.vPozicProtivnik24(i4, 0)

                                                If (v14_11 <> v15_13) And (v14_12 <> v15_13) _
                                                    And (Not myGlobalData.f2.fAdvantage_prize_4Z(v14_2)) _
                                                    And (Not myGlobalData.f2.fAdvantage_prize_4Z(v14_21)) And (Not myGlobalData.f2.fAdvantage_prize_4Z(v14_22)) Then

                                                    ' After the column-3 test above has used its value,
                                                    ' v14_12 is reused to hold the other key of the
                                                    ' pair. Example: with v15_2 = 4 and v15_3 = 6, a row
                                                    ' keyed 6 sets v14_12 = 4, and 4 must then not be
                                                    ' flagged.
                                                    vSel1 = 0
                                                    If vSel1 = 0 Then
                                                        If v24_1 = v15_2 Then v14_12 = v15_3 : vSel1 = 1
                                                    End If
                                                    If vSel1 = 0 Then
                                                        If v24_1 = v15_3 Then v14_12 = v15_2 : vSel1 = 1
                                                    End If

                                                    If vSel1 = 1 Then
                                                        If (Not myGlobalData.f2.fAdvantage_prize_4Z(v14_12)) Then

                                                            If iStep = 0 Then


                                                                ' In pass 0, m is stored only if both
                                                                ' fCourseIsResolved_2(m, 2) and
                                                                ' fAdvantage_prize_4Z_3(m) hold; otherwise the scan
                                                                ' goes on.
                                                                If ((myGlobalData.f2.fCourseIsResolved_2(m, 2)) And (myGlobalData.f2.fAdvantage_prize_4Z_3(m))) Then
                                                                    myGlobalData.vPozicIgrok = m
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If


                                                            If iStep = 1 Then

                                                                ' Pass 1 falls back to d and needs only
                                                                ' fCourseIsResolved_2(d, 2); this routine makes no
                                                                ' Igrok test.
                                                                If (myGlobalData.f2.fCourseIsResolved_2(d, 2)) Then
                                                                    myGlobalData.vPozicIgrok = d
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If

                                                            End If

                                                        End If
                                                    End If
                                                End If

                                            End If

                                        Next i4

                                    End If

                                End If

                            Next i3
                        End If

                    Next i2

                End If
            Next i1

            ' After pass 0 the loop moves on to pass 1; after pass 1 the routine returns, with
            ' nothing stored if no chain qualified.
            If iStep = 0 Then
            Else
                Exit Sub
            End If
        Next
    End Sub

End Class

' Searches precomputed position tables for a chain of six linked rows that pass a web of equality
' and inequality tests, and records the key of the chain's deepest 15-table row as the chosen
' position. The argument selects one of two data sets: the Igrok tables screened with
' f2.fAdvantage_loss, or the Protivnik tables screened with f2.fAdvantage_prize_4Z. Both use
' identical nested loops. Control starts at a row of the 27 table and runs through four lookups in
' the 15 table, then one in the 24 table, each matching column 0 against values taken from the
' rows above. On the first full match the method writes myGlobalData.vPozicIgrok, sets the field
' vFlag3 to 1 and returns; otherwise neither is written.
Partial Public Class myPriv1

    ''' <summary>
    ''' Takes n = 2 for the Igrok tables or n = 1 for the Protivnik tables; any other value skips
    ''' both blocks and the method does nothing. This method only ever sets vFlag3 to 1 and never
    ''' resets it, so a caller that needs to tell a fresh match from an earlier one would have to
    ''' clear it before the call.
    ''' </summary>
    Private Sub fCombo97(ByVal n As Integer)
        ' The k variables are scratch slots shared by both branches; each nesting level overwrites
        ' its own group from the row it is examining. k1 is reused at every level as the value fed
        ' to Select Case, so its meaning changes with whichever loop is currently running.
        Dim k0, k1, k2, k3, k4, k5, k6, k7, k8, k9, k10, k11, k12, k13, k14, k15, k16, k17, k18, k19, k20, k21, k22, k23, k24, k25, k26, k27, k28, k29, k30, k31, k32, k33, k34, k35, k36, k37, k38, k39, k40, k41, k42, k43, k44, k45, k46, k47, k48, k49, k50, k51, k52, k53, k54, k55, k56, k57, k58, k59, k60, k61, k62, k63, k64, k65, k66, k67, k68, k69, k70, k71, k72, k73, k74 As Integer
        ' n1, n2 and n3 are found-flags for the three pairing steps; each is reset to 0 right
        ' before its step so a value left from a previous row cannot carry over.
        Dim n1, n2, n3 As Integer
        ' Player branch: rows come from the vPozicIgrok tables, and every screened value from
        ' column 6 or 7 goes through fAdvantage_loss.
        If n = 2 Then
            ' Walks every row of the 27 table, which needs at least five columns; when
            ' vNumPozicIgrok27 is 0 the body never runs and the method ends with nothing set.
            For i1 As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                ' Column 0 is the key for row A, and columns 1 and 2 are the keys for rows B and
                ' C. Columns 3 and 4 (k20, k22) are the values that every later column-3 value,
                ' and the final row's columns 4 and 5, must avoid.
                k14 = myGlobalData.vPozicIgrok27(i1, 0)
                k16 = myGlobalData.vPozicIgrok27(i1, 1)
                k18 = myGlobalData.vPozicIgrok27(i1, 2)
                k20 = myGlobalData.vPozicIgrok27(i1, 3)
                k22 = myGlobalData.vPozicIgrok27(i1, 4)
                If True Then
                    ' First lookup, row A: a linear scan of the whole 15 table for rows keyed by
                    ' k14. Every matching row is tried in turn, not only the first, because a
                    ' failed deeper test just lets this loop continue.
                    For i0 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        k1 = myGlobalData.vPozicIgrok15(i0, 0)
                        Select Case k1 'перебираем все возможные комбинации
                            Case k14
                                k13 = myGlobalData.vPozicIgrok15(i0, 0)
                                k15 = myGlobalData.vPozicIgrok15(i0, 1)
                                k17 = myGlobalData.vPozicIgrok15(i0, 2)
                                ' Rows of the 15 table need at least eight columns; columns 6 and
                                ' 7 are the pair screened by the advantage function, and A's
                                ' columns 1 and 2 are kept in k15 and k17 for the later link with
                                ' row C.
                                k19 = myGlobalData.vPozicIgrok15(i0, 6)
                                k21 = myGlobalData.vPozicIgrok15(i0, 7)
                                k38 = myGlobalData.vPozicIgrok15(i0, 3)
                                ' VB's And evaluates every operand, so both fAdvantage_loss calls
                                ' run for each A row even when a column-3 comparison has already
                                ' failed.
                                If k38 <> k20 And k38 <> k22 And Not myGlobalData.f2.fAdvantage_loss(k19) And Not myGlobalData.f2.fAdvantage_loss(k21) Then 'если суммы карт отличаются и не выигрышные
                                    If True Then
                                        ' Second lookup, row B: rows keyed by either k16 or k18.
                                        ' Whichever key B uses, row C is then looked up under the
                                        ' other one.
                                        For i2 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            k1 = myGlobalData.vPozicIgrok15(i2, 0)
                                            Select Case k1 'перебираем все возможные комбинации
                                                Case k16, k18
                                                    k12 = myGlobalData.vPozicIgrok15(i2, 0)
                                                    k23 = myGlobalData.vPozicIgrok15(i2, 1)
                                                    k24 = myGlobalData.vPozicIgrok15(i2, 2)
                                                    k25 = myGlobalData.vPozicIgrok15(i2, 6)
                                                    k26 = myGlobalData.vPozicIgrok15(i2, 7)
                                                    k39 = myGlobalData.vPozicIgrok15(i2, 3)
                                                    ' Requiring k39 to differ from k38 means B can never
                                                    ' be the same row as A, since that row would carry
                                                    ' the same column 3.
                                                    If k38 <> k39 And k39 <> k20 And k39 <> k22 And Not myGlobalData.f2.fAdvantage_loss(k25) And Not myGlobalData.f2.fAdvantage_loss(k26) Then
                                                        ' This pairing reads k1 while it still holds B's
                                                        ' key; it must stay ahead of the i3 loop, which
                                                        ' reassigns k1.
                                                        n1 = 0
                                                        If n1 = 0 Then
                                                            ' k30 becomes whichever of k16 and k18 B did not
                                                            ' use. For example, with k16 = 7 and k18 = 9, a B
                                                            ' row keyed 7 gives k30 = 9 and one keyed 9 gives
                                                            ' k30 = 7. If k16 equals k18, the first test wins
                                                            ' and k30 is that same key.
                                                            If k1 = k16 Then
                                                                k30 = k18
                                                                n1 = 1
                                                            End If
                                                        End If
                                                        If n1 = 0 Then
                                                            If k1 = k18 Then
                                                                k30 = k16
                                                                n1 = 1
                                                            End If
                                                        End If
                                                        ' The Case above guarantees k1 equals k16 or k18, so
                                                        ' every B row reaching this point has n1 = 1.
                                                        If n1 = 1 Then
                                                            If True Then
                                                                ' Third lookup, row C: rows keyed by k30. Their
                                                                ' columns 6 and 7 are not passed to fAdvantage_loss
                                                                ' at this level; they only serve to link C with A.
                                                                For i3 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                    k1 = myGlobalData.vPozicIgrok15(i3, 0)
                                                                    Select Case k1 'перебираем все возможные комбинации
                                                                        Case k30
                                                                            k11 = myGlobalData.vPozicIgrok15(i3, 0)
                                                                            k2 = myGlobalData.vPozicIgrok15(i3, 1)
                                                                            k3 = myGlobalData.vPozicIgrok15(i3, 2)
                                                                            k4 = myGlobalData.vPozicIgrok15(i3, 6)
                                                                            k5 = myGlobalData.vPozicIgrok15(i3, 7)
                                                                            k40 = myGlobalData.vPozicIgrok15(i3, 3)
                                                                            ' C's column 3 must be new relative to A's, B's and
                                                                            ' both 27-row values, which also keeps C from being
                                                                            ' the A or B row.
                                                                            If k38 <> k40 And k39 <> k40 And k40 <> k20 And k40 <> k22 Then
                                                                                ' Links C to A: one of C's columns 6 and 7 must
                                                                                ' equal one of A's columns 1 and 2. k29 then takes
                                                                                ' A's unmatched column and k31 takes C's unmatched
                                                                                ' one. For example, A columns 1,2 = 3,4 and C
                                                                                ' columns 6,7 = 4,8 miss on the first test and hit
                                                                                ' on the second, giving k29 = 3 and k31 = 8. The
                                                                                ' four tests run in a fixed order and stop at the
                                                                                ' first hit, which decides the result when several
                                                                                ' values coincide.
                                                                                n2 = 0
                                                                                If n2 = 0 Then
                                                                                    If k4 = k15 Then
                                                                                        k29 = k17
                                                                                        k31 = k5
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k4 = k17 Then
                                                                                        k29 = k15
                                                                                        k31 = k5
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k5 = k15 Then
                                                                                        k29 = k17
                                                                                        k31 = k4
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k5 = k17 Then
                                                                                        k29 = k15
                                                                                        k31 = k4
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                ' Only C rows that linked to A go on; otherwise the
                                                                                ' i3 loop moves to its next candidate.
                                                                                If n2 = 1 Then
                                                                                    ' Links C to B: k31 must appear in B's columns 1 or
                                                                                    ' 2, and k28 takes B's other column. Continuing the
                                                                                    ' example, B columns 1,2 = 8,6 give k28 = 6 through
                                                                                    ' the first test; if neither column is 8, this C row
                                                                                    ' is dropped.
                                                                                    n3 = 0
                                                                                    If n3 = 0 Then
                                                                                        If k31 = k23 Then
                                                                                            k28 = k24
                                                                                            n3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If n3 = 0 Then
                                                                                        If k31 = k24 Then
                                                                                            k28 = k23
                                                                                            n3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If n3 = 1 Then
                                                                                        ' The two leftover link values, k29 from A and k28
                                                                                        ' from B, must both fail fAdvantage_loss before any
                                                                                        ' deeper search is made.
                                                                                        If Not myGlobalData.f2.fAdvantage_loss(k29) And Not myGlobalData.f2.fAdvantage_loss(k28) Then
                                                                                            ' Fourth lookup, row D: rows keyed by either of C's
                                                                                            ' columns 1 or 2.
                                                                                            For i4 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                k1 = myGlobalData.vPozicIgrok15(i4, 0)
                                                                                                Select Case k1 'перебираем все возможные комбинации
                                                                                                    Case k2, k3
                                                                                                        ' k33 keeps D's key. It is the key searched for in
                                                                                                        ' the 24 table and the value that ends up recorded
                                                                                                        ' as the result.
                                                                                                        k33 = myGlobalData.vPozicIgrok15(i4, 0)
                                                                                                        k36 = myGlobalData.vPozicIgrok15(i4, 1)
                                                                                                        k37 = myGlobalData.vPozicIgrok15(i4, 2)
                                                                                                        k34 = myGlobalData.vPozicIgrok15(i4, 6)
                                                                                                        k35 = myGlobalData.vPozicIgrok15(i4, 7)
                                                                                                        k41 = myGlobalData.vPozicIgrok15(i4, 3)
                                                                                                        ' Unlike the earlier levels, D's column 3 must equal
                                                                                                        ' C's column 3 rather than differ from it.
                                                                                                        If k41 = k40 And Not myGlobalData.f2.fAdvantage_loss(k34) And Not myGlobalData.f2.fAdvantage_loss(k35) Then
                                                                                                            If True Then
                                                                                                                If True Then
                                                                                                                    ' Last lookup, row E: rows of the 24 table keyed by
                                                                                                                    ' k33. The table needs at least six columns, and
                                                                                                                    ' columns 4 and 5 are the ones tested below.
                                                                                                                    For i5 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                        k1 = myGlobalData.vPozicIgrok24(i5, 0)
                                                                                                                        Select Case k1
                                                                                                                            Case k33
                                                                                                                                k27 = myGlobalData.vPozicIgrok24(i5, 1)
                                                                                                                                k6 = myGlobalData.vPozicIgrok24(i5, 4)
                                                                                                                                k7 = myGlobalData.vPozicIgrok24(i5, 5)
                                                                                                                                k8 = myGlobalData.vPozicIgrok24(i5, 2)
                                                                                                                                k9 = myGlobalData.vPozicIgrok24(i5, 3)
                                                                                                                                k10 = myGlobalData.vPozicIgrok24(i5, 0)
                                                                                                                                ' E's columns 4 and 5 must each avoid both 27-row
                                                                                                                                ' values and the column-3 values of A and C (C's
                                                                                                                                ' being equal to D's). The advantage calls here take
                                                                                                                                ' D's columns 6 and 7, and because And evaluates
                                                                                                                                ' every operand, they run for every E row.
                                                                                                                                If k6 <> k20 And k6 <> k22 And k6 <> k38 And k6 <> k40 And k7 <> k20 And k7 <> k22 And k7 <> k38 And k7 <> k40 And Not myGlobalData.f2.fAdvantage_loss(k34) And Not myGlobalData.f2.fAdvantage_loss(k34) And Not myGlobalData.f2.fAdvantage_loss(k35) Then
                                                                                                                                    If True Then
                                                                                                                                        If True Then
                                                                                                                                            ' k1 now holds E's key, which equals k33, so the
                                                                                                                                            ' recorded position is D's key. Leaving from inside
                                                                                                                                            ' six nested loops means the first chain in loop
                                                                                                                                            ' order wins: the earliest 27 row, then the earliest
                                                                                                                                            ' A, B, C, D and E rows under it.
                                                                                                                                            myGlobalData.vPozicIgrok = k1
                                                                                                                                            ' vFlag3 = 1 is the only signal of success; without
                                                                                                                                            ' a match neither it nor vPozicIgrok is written.
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                End Select
                                                                                            Next
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
        End If
        ' Opponent branch: the same chain search over the vPozicProtivnik tables, with every
        ' advantage test made through fAdvantage_prize_4Z. Since n cannot be both 1 and 2, at most
        ' one branch runs per call.
        If n = 1 Then
            ' Rows of the opponent 27 table; a count of 0 skips the whole branch.
            For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                ' Same column roles as in the player branch: the key for A in column 0, keys for B
                ' and C in columns 1 and 2, and the two values to avoid in columns 3 and 4.
                k14 = myGlobalData.vPozicProtivnik27(i1, 0)
                k16 = myGlobalData.vPozicProtivnik27(i1, 1)
                k18 = myGlobalData.vPozicProtivnik27(i1, 2)
                k20 = myGlobalData.vPozicProtivnik27(i1, 3)
                k22 = myGlobalData.vPozicProtivnik27(i1, 4)
                If True Then
                    ' Row A from the opponent 15 table, matched on k14; all matching rows are
                    ' tried.
                    For i0 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        k1 = myGlobalData.vPozicProtivnik15(i0, 0)
                        Select Case k1 'перебираем все возможные комбинации
                            Case k14
                                k13 = myGlobalData.vPozicProtivnik15(i0, 0)
                                k15 = myGlobalData.vPozicProtivnik15(i0, 1)
                                k17 = myGlobalData.vPozicProtivnik15(i0, 2)
                                k19 = myGlobalData.vPozicProtivnik15(i0, 6)
                                k21 = myGlobalData.vPozicProtivnik15(i0, 7)
                                ' k38 is the first of three column-3 values (k38, k39, k40) that
                                ' are kept pairwise distinct and apart from k20 and k22.
                                k38 = myGlobalData.vPozicProtivnik15(i0, 3)
                                If k38 <> k20 And k38 <> k22 And Not myGlobalData.f2.fAdvantage_prize_4Z(k19) And Not myGlobalData.f2.fAdvantage_prize_4Z(k21) Then 'если суммы карт отличаются и не выигрышные
                                    If True Then
                                        ' Row B, keyed by k16 or k18. This scan restarts from row
                                        ' 0 for each A row, so the same B row can serve several
                                        ' different A rows.
                                        For i2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            k1 = myGlobalData.vPozicProtivnik15(i2, 0)
                                            Select Case k1 'перебираем все возможные комбинации
                                                Case k16, k18
                                                    k12 = myGlobalData.vPozicProtivnik15(i2, 0)
                                                    k23 = myGlobalData.vPozicProtivnik15(i2, 1)
                                                    k24 = myGlobalData.vPozicProtivnik15(i2, 2)
                                                    k25 = myGlobalData.vPozicProtivnik15(i2, 6)
                                                    k26 = myGlobalData.vPozicProtivnik15(i2, 7)
                                                    k39 = myGlobalData.vPozicProtivnik15(i2, 3)
                                                    ' The column-3 inequalities keep A and B distinct
                                                    ' rows, and B's columns 6 and 7 are screened through
                                                    ' fAdvantage_prize_4Z.
                                                    If k38 <> k39 And k39 <> k20 And k39 <> k22 And Not myGlobalData.f2.fAdvantage_prize_4Z(k25) And Not myGlobalData.f2.fAdvantage_prize_4Z(k26) Then
                                                        ' k30 is set to the key B did not match, so C is
                                                        ' looked up under the other column of the 27 row.
                                                        ' The order of the two tests decides the case where
                                                        ' k16 equals k18.
                                                        n1 = 0
                                                        If n1 = 0 Then
                                                            If k1 = k16 Then
                                                                k30 = k18
                                                                n1 = 1
                                                            End If
                                                        End If
                                                        If n1 = 0 Then
                                                            If k1 = k18 Then
                                                                k30 = k16
                                                                n1 = 1
                                                            End If
                                                        End If
                                                        ' Always 1 here, for the same reason as in the
                                                        ' player branch.
                                                        If n1 = 1 Then
                                                            If True Then
                                                                ' Row C from the opponent table, keyed by k30; its
                                                                ' column 3 (k40) must differ from k38, k39, k20 and
                                                                ' k22.
                                                                For i3 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                    k1 = myGlobalData.vPozicProtivnik15(i3, 0)
                                                                    Select Case k1 'перебираем все возможные комбинации
                                                                        Case k30
                                                                            k11 = myGlobalData.vPozicProtivnik15(i3, 0)
                                                                            k2 = myGlobalData.vPozicProtivnik15(i3, 1)
                                                                            k3 = myGlobalData.vPozicProtivnik15(i3, 2)
                                                                            k4 = myGlobalData.vPozicProtivnik15(i3, 6)
                                                                            k5 = myGlobalData.vPozicProtivnik15(i3, 7)
                                                                            k40 = myGlobalData.vPozicProtivnik15(i3, 3)
                                                                            If k38 <> k40 And k39 <> k40 And k40 <> k20 And k40 <> k22 Then
                                                                                ' Same C-to-A link as in the player branch: the
                                                                                ' first of the four tests to hit fixes k29 and k31.
                                                                                ' For example, A columns 1,2 = 2,5 and C columns 6,7
                                                                                ' = 9,2 miss the first two tests and hit on the
                                                                                ' third, giving k29 = 5 and k31 = 9.
                                                                                n2 = 0
                                                                                If n2 = 0 Then
                                                                                    If k4 = k15 Then
                                                                                        k29 = k17
                                                                                        k31 = k5
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k4 = k17 Then
                                                                                        k29 = k15
                                                                                        k31 = k5
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k5 = k15 Then
                                                                                        k29 = k17
                                                                                        k31 = k4
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                If n2 = 0 Then
                                                                                    If k5 = k17 Then
                                                                                        k29 = k15
                                                                                        k31 = k4
                                                                                        n2 = 1
                                                                                    End If
                                                                                End If
                                                                                ' When neither of C's columns 6 and 7 links to A, n2
                                                                                ' stays 0 and the loop moves on to the next C row.
                                                                                If n2 = 1 Then
                                                                                    ' k31 must then reappear in B's columns 1 or 2, and
                                                                                    ' k28 is B's other column. For example, B columns
                                                                                    ' 1,2 = 4,9 with k31 = 9 give k28 = 4 through the
                                                                                    ' second test.
                                                                                    n3 = 0
                                                                                    If n3 = 0 Then
                                                                                        If k31 = k23 Then
                                                                                            k28 = k24
                                                                                            n3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If n3 = 0 Then
                                                                                        If k31 = k24 Then
                                                                                            k28 = k23
                                                                                            n3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' Both leftover link values are screened with
                                                                                    ' fAdvantage_prize_4Z before the search goes deeper.
                                                                                    If n3 = 1 Then
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(k29) And Not myGlobalData.f2.fAdvantage_prize_4Z(k28) Then
                                                                                            ' Row D is keyed by C's column 1 or 2, and its
                                                                                            ' column 3 has to equal k40 exactly.
                                                                                            For i4 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                k1 = myGlobalData.vPozicProtivnik15(i4, 0)
                                                                                                Select Case k1 'перебираем все возможные комбинации
                                                                                                    Case k2, k3
                                                                                                        k33 = myGlobalData.vPozicProtivnik15(i4, 0)
                                                                                                        k36 = myGlobalData.vPozicProtivnik15(i4, 1)
                                                                                                        k37 = myGlobalData.vPozicProtivnik15(i4, 2)
                                                                                                        k34 = myGlobalData.vPozicProtivnik15(i4, 6)
                                                                                                        k35 = myGlobalData.vPozicProtivnik15(i4, 7)
                                                                                                        k41 = myGlobalData.vPozicProtivnik15(i4, 3)
                                                                                                        If k41 = k40 And Not myGlobalData.f2.fAdvantage_prize_4Z(k34) And Not myGlobalData.f2.fAdvantage_prize_4Z(k35) Then
                                                                                                            If True Then
                                                                                                                If True Then
                                                                                                                    ' Row E from the opponent 24 table, keyed by D's key
                                                                                                                    ' k33.
                                                                                                                    For i5 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                        k1 = myGlobalData.vPozicProtivnik24(i5, 0)
                                                                                                                        Select Case k1
                                                                                                                            Case k33
                                                                                                                                k27 = myGlobalData.vPozicProtivnik24(i5, 1)
                                                                                                                                k6 = myGlobalData.vPozicProtivnik24(i5, 4)
                                                                                                                                k7 = myGlobalData.vPozicProtivnik24(i5, 5)
                                                                                                                                k8 = myGlobalData.vPozicProtivnik24(i5, 2)
                                                                                                                                k9 = myGlobalData.vPozicProtivnik24(i5, 3)
                                                                                                                                k10 = myGlobalData.vPozicProtivnik24(i5, 0)
                                                                                                                                ' E's columns 4 and 5 must avoid k20, k22, k38 and
                                                                                                                                ' k40; the advantage calls again use D's columns 6
                                                                                                                                ' and 7.
                                                                                                                                If k6 <> k20 And k6 <> k22 And k6 <> k38 And k6 <> k40 And k7 <> k20 And k7 <> k22 And k7 <> k38 And k7 <> k40 And Not myGlobalData.f2.fAdvantage_prize_4Z(k34) And Not myGlobalData.f2.fAdvantage_prize_4Z(k34) And Not myGlobalData.f2.fAdvantage_prize_4Z(k35) Then
                                                                                                                                    If True Then
                                                                                                                                        If True Then
                                                                                                                                            ' The result goes to myGlobalData.vPozicIgrok in
                                                                                                                                            ' this branch too, so callers read the same field
                                                                                                                                            ' whichever n they passed.
                                                                                                                                            myGlobalData.vPozicIgrok = k1
                                                                                                                                            vFlag3 = 1
                                                                                                                                            ' Setting the flag and returning at once means the
                                                                                                                                            ' earliest matching chain in loop order is the one
                                                                                                                                            ' recorded.
                                                                                                                                            Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                End Select
                                                                                            Next
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub


End Class

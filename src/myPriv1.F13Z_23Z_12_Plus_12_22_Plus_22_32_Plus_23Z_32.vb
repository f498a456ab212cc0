Imports System.Math
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches linked pairs of table rows for the player (vPozicIgrok27 and vPozicIgrok15) and
    ''' then for the opponent (vPozicProtivnik27 and vPozicProtivnik15). When a full chain of rows
    ''' is found, it records the two cells of the first 27 row as candidate moves through
    ''' fMass3_Mass26. Nothing is returned; the only output is those calls.
    ''' </summary>
    Private Sub fF13Z_23Z_12_Plus_12_22_Plus_22_32_Plus_23Z_32()
        ' j is the last row index. When vNumPozicIgrok27 is 0, j is -1 and the player loop does
        ' not run.
        Dim s% = 0, _
        j% = vNumPozicIgrok27 - 1, _
        k%, l%, m%, p%, q%, r%, t%, u%, v%, w%, x% 'kolek uch pozic na 27
        ' These variables keep their values from one pass to the next. i15 and i17 are read only
        ' after c = 1 sets them in the same pass, so stale values are not used.
        Dim a%, b%, c%, i1%, i2%, i3%, i4%, i5%, i6%, i7%, i9%, i11%, i12%, i13%, i14%, _
        i15%, i16%, i17%, i18%, i19%, i23%, i25%, q8%, q11%, f13Z%, t1%, y1%, j1%, l1%, j2%
        ' Each row of vPozicIgrok27 gives a group key in column 0 (l) and four cells in columns 1
        ' to 4.
        For k = s To j
            ' l stays fixed for the whole search from row k. The m loop over the 27 rows and the q
            ' loop over the 15 rows both compare their column 0 with it, so a chain only forms
            ' inside one key group. j was set from vNumPozicIgrok27 before the loop, so rows are
            ' read from index s = 0 to the count minus one.
            l = vPozicIgrok27(k, 0) 'pole ustan figur na 27
            ' u (column 1) and i4 (column 2) are the only cells this method ever records. Columns
            ' 3 and 4 of the row serve only in tests of whether cells are different.
            u = vPozicIgrok27(k, 1)
            ' i4 and u each go through fAdvantage_loss before any linked rows are read. Later each
            ' one is checked again with fCourseIsResolved_2 before it is recorded.
            i4 = vPozicIgrok27(k, 2) 'poz-ya glad
            ' i6 and i14 are the pair that row m must not repeat. With row m's i7 and i16 they
            ' make the four cells that the column 3 values of the first and third 15 rows (i23 and
            ' j2) must avoid.
            i6 = vPozicIgrok27(k, 3)
            i14 = vPozicIgrok27(k, 4)
            ' Both cells in columns 1 and 2 of row k must be free of fAdvantage_loss before any
            ' linked rows are searched.
            If Not f2.fAdvantage_loss(i4) And Not f2.fAdvantage_loss(u) Then
                ' Pairs row k with every row that has the same column 0 key.
                For m = s To vNumPozicIgrok27 - 1 'perebor figur na 27
                    ' i2 is the scratch key for every loop in this method. Each loop assigns it
                    ' before its own Select Case, so no loop reads the value left behind by an
                    ' inner loop that has just finished.
                    i2 = vPozicIgrok27(m, 0)
                    Select Case i2
                        ' Case l acts as a filter. A row with any other key falls through End
                        ' Select to the next m without reading its other columns.
                        Case l
                            p = vPozicIgrok27(m, 0) 'kolek dop figur
                            ' v and i5 of row m do not filter row m. They are used only at the c
                            ' step, where one key of the third 15 row must equal one of them.
                            v = vPozicIgrok27(m, 1)
                            i5 = vPozicIgrok27(m, 2) 'poz-ya glad
                            i7 = vPozicIgrok27(m, 3)
                            ' A row m that shares exactly one cell with row k passes the Continue
                            ' For below but fails the all-different test after it. For example, i7
                            ' = i6 with i16 ≠ i14 does this. So only row pairs with four different
                            ' cells reach the 15 rows.
                            i16 = vPozicIgrok27(m, 4)
                            ' Skips row m when it holds the same two cells as row k, in either
                            ' order. This includes m = k itself, because the m loop revisits row
                            ' k.
                            If (i7 = i6 And i16 = i14) Or _
                            (i7 = i14 And i16 = i6) Then Continue For
                            '**************** nabl glad1 ukag kol-vo figur    1 *******
                            If ((i7 <> i6) And (i16 <> i6) And (i7 <> i14) And (i16 <> i14)) = True Then
                                ' The first 15 row must have the same column 0 key as the two 27
                                ' rows.
                                For q = s To vNumPozicIgrok15 - 1 'perebor figur na 15
                                    ' The q loop starts again at s for each accepted pair (k, m).
                                    ' So every 15 row with key l is tried for every such pair. The
                                    ' work grows as the nested product of the two 27 loops and the
                                    ' three 15 loops.
                                    i2 = vPozicIgrok15(q, 0)
                                    Select Case i2
                                        Case l
                                            q8 = vPozicIgrok15(q, 0)
                                            ' r and w (columns 1 and 2) are the keys that the next
                                            ' loop uses to find the second 15 row. The first row's
                                            ' own cells are columns 6 and 7, read next.
                                            r = vPozicIgrok15(q, 1) 'kolek uch pozic
                                            w = vPozicIgrok15(q, 2)
                                            ' i12 and i18 must both pass fAdvantage_loss in the If
                                            ' below. They are also the pair that the second 15 row
                                            ' must not repeat in either order.
                                            i12 = vPozicIgrok15(q, 6) 'pole ustan ukazan figur
                                            ' In the If below, i23 from column 3 must differ from
                                            ' all four cells of rows k and m. That is the only use
                                            ' of row k and m cells at this level.
                                            i18 = vPozicIgrok15(q, 7)
                                            '++++++++++++++++++plus
                                            i23 = vPozicIgrok15(q, 3) 'pole ustan otvetn  figur
                                            '++++++++++++++++++plus
                                            If i23 <> i6 And i23 <> i14 And i23 <> i7 And i23 <> i16 _
                                            And Not f2.fAdvantage_loss(i12) And Not f2.fAdvantage_loss(i18) Then
                                                ' The second 15 row is linked by key: its column 0
                                                ' must equal column 1 (r) or column 2 (w) of the
                                                ' first 15 row.
                                                For i1 = s To vNumPozicIgrok15 - 1 'perebor figur na 15
                                                    ' Only rows whose key equals r or w reach the body.
                                                    ' When r = w, the single Case still matches rows
                                                    ' with that one key.
                                                    i2 = vPozicIgrok15(i1, 0)
                                                    Select Case i2
                                                        Case r, w
                                                            q11 = vPozicIgrok15(i1, 0)
                                                            ' t and x have the same role for the third row that
                                                            ' r and w have for the second. They are the keys
                                                            ' that the i3 loop matches.
                                                            t = vPozicIgrok15(i1, 1) 'kolek uch pozic
                                                            x = vPozicIgrok15(i1, 2)
                                                            ' i13 and i19 are compared with i12 and i18 just
                                                            ' below. Only an identical pair in either order is
                                                            ' skipped, so a second row that shares one cell with
                                                            ' the first row is still allowed.
                                                            i13 = vPozicIgrok15(i1, 6) 'pole ustan ukazan figur
                                                            ' i25 is not tested at this level. It is used at the
                                                            ' third row, where j2 must differ from it while also
                                                            ' equalling i23. So a full chain needs i23 ≠ i25,
                                                            ' and this is enforced there.
                                                            i19 = vPozicIgrok15(i1, 7)
                                                            '++++++++++++++++++plus
                                                            i25 = vPozicIgrok15(i1, 3) 'pole ustan otvetn  figur
                                                            '++++++++++++++++++plus
                                                            If i13 = i12 And i19 = i18 _
                                                            Or i13 = i18 And i19 = i12 Then Continue For
                                                            ' If either cell of the second row satisfies
                                                            ' fAdvantage_loss, this row is dropped and the
                                                            ' search moves to the next i1. The first row q stays
                                                            ' as it is.
                                                            If Not f2.fAdvantage_loss(i13) And _
                                                            Not f2.fAdvantage_loss(i19) Then
                                                                ' Case r, w means i2 already equals r or w, so a
                                                                ' always ends as 1 here. When r = w, the first test
                                                                ' wins and i9 = w.
                                                                a = 0 'I. opredel vosh fig
                                                                ' a is reset to 0 for each second row before the key
                                                                ' is resolved, so a hit from an earlier i1 cannot
                                                                ' carry over.
                                                                If a = 0 Then
                                                                    ' The colon puts both assignments inside the inner
                                                                    ' If, so a is set to 1 only when i2 = r.
                                                                    If i2 = r Then : i9 = w : a = 1
                                                                    End If
                                                                End If
                                                                ' This test runs only when i2 ≠ r. Because of the
                                                                ' Case r, w match, i2 must then be w, and i9 becomes
                                                                ' r.
                                                                If a = 0 Then
                                                                    If i2 = w Then
                                                                        i9 = r
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                If a = 1 Then
                                                                    If (True) = True Then '.....................
                                                                        ' The third 15 row is linked the same way: its
                                                                        ' column 0 must equal column 1 (t) or column 2 (x)
                                                                        ' of the second row.
                                                                        For i3 = s To vNumPozicIgrok15 - 1 'peresch to perebor ukaz figur na 15
                                                                            ' The third row is searched over all of
                                                                            ' vPozicIgrok15 again. Picking the second row again
                                                                            ' (i3 = i1) always fails the test below, because j2
                                                                            ' then equals i25.
                                                                            i2 = vPozicIgrok15(i3, 0)
                                                                            Select Case i2
                                                                                Case t, x
                                                                                    f13Z = vPozicIgrok15(i3, 0)
                                                                                    ' t1 and y1 are the third row's column 1 and column
                                                                                    ' 2 keys. They are not used to find a fourth row. At
                                                                                    ' the c step they are compared with row m's cells v
                                                                                    ' and i5.
                                                                                    t1 = vPozicIgrok15(i3, 1) 'kolek uch pozic
                                                                                    y1 = vPozicIgrok15(i3, 2)
                                                                                    ' j1 and l1 are the third row's cells from columns 6
                                                                                    ' and 7. Both must pass fAdvantage_loss in the If
                                                                                    ' below.
                                                                                    j1 = vPozicIgrok15(i3, 6) 'pole ustan ukazan figur
                                                                                    ' The If below needs j2 to equal i23 exactly, so the
                                                                                    ' first and third 15 rows share their column 3
                                                                                    ' value. The five inequalities keep that value apart
                                                                                    ' from rows k and m and from the second row's i25.
                                                                                    l1 = vPozicIgrok15(i3, 7)
                                                                                    '++++++++++++++++++plus
                                                                                    j2 = vPozicIgrok15(i3, 3) 'pole ustan otvetn  figur
                                                                                    '++++++++++++++++++plus
                                                                                    If (j2 <> i6) And _
                                                                                    (j2 <> i14) And _
                                                                                    (j2 <> i7) And _
                                                                                    (j2 <> i16) And _
                                                                                    (j2 <> i25) And _
                                                                                    j2 = i23 And _
                                                                                    Not f2.fAdvantage_loss(j1) And _
                                                                                    Not f2.fAdvantage_loss(l1) Then
                                                                                        ' As with a, the Case t, x match means b always ends
                                                                                        ' as 1. i11 is the other of t and x, and it must
                                                                                        ' also be free of fAdvantage_loss.
                                                                                        b = 0
                                                                                        ' b is reset for each third row, so the choice of
                                                                                        ' i11 depends only on this row's key.
                                                                                        If b = 0 Then
                                                                                            ' When t = x, this first test wins and i11 = x. That
                                                                                            ' is also t, so the result is the same either way.
                                                                                            If i2 = t Then
                                                                                                i11 = x
                                                                                                b = 1
                                                                                            End If
                                                                                        End If
                                                                                        If b = 0 Then
                                                                                            If i2 = x Then
                                                                                                i11 = t
                                                                                                b = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Only the key that did not match, i11, is checked
                                                                                        ' here. The matched key i2 gets no fAdvantage_loss
                                                                                        ' test at this point.
                                                                                        If b = 1 Then
                                                                                            If Not f2.fAdvantage_loss(i11) Then
                                                                                                ' c picks which column of the third 15 row (t1 or
                                                                                                ' y1) equals a column of row m (v or i5). i15
                                                                                                ' becomes the unmatched cell of row m and i17 the
                                                                                                ' unmatched cell of the third row. The tests run in
                                                                                                ' a fixed order and the first hit wins. Example:
                                                                                                ' v=4, i5=9, t1=9, y1=12 gives i15=4 and i17=12. If
                                                                                                ' no test hits, c stays 0 and nothing is recorded.
                                                                                                c = 0
                                                                                                If c = 0 Then
                                                                                                    ' Example: v=5, i5=8, t1=5, y1=11 gives a hit here,
                                                                                                    ' so i15=8 and i17=11.
                                                                                                    If t1 = v Then
                                                                                                        i15 = i5
                                                                                                        i17 = y1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' This test is reached only when t1 ≠ v.
                                                                                                If c = 0 Then
                                                                                                    ' When t1 equals both v and i5, the first test has
                                                                                                    ' already won, so this branch needs t1 = i5 with t1
                                                                                                    ' ≠ v.
                                                                                                    If t1 = i5 Then
                                                                                                        i15 = v
                                                                                                        i17 = y1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' This test is reached only when t1 matched neither
                                                                                                ' v nor i5, so t1 becomes the leftover cell of the
                                                                                                ' third row.
                                                                                                If c = 0 Then
                                                                                                    ' Example: v=4, i5=9, t1=7, y1=4. The first two
                                                                                                    ' tests miss and this one hits, giving i15=9 and
                                                                                                    ' i17=7.
                                                                                                    If y1 = v Then
                                                                                                        i15 = i5
                                                                                                        i17 = t1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: v=4, i5=9, t1=7, y1=9. Tests one to three
                                                                                                ' miss and this one hits, giving i15=4 and i17=7.
                                                                                                If c = 0 Then
                                                                                                    If y1 = i5 Then
                                                                                                        i15 = v
                                                                                                        i17 = t1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' After a hit, the chain is fixed. The only
                                                                                                ' remaining filters are the two leftover cells and
                                                                                                ' the tests on each cell before it is recorded.
                                                                                                ' Igrok "+" adds fCheck_DangerousCagesAtDagger,
                                                                                                ' Igrok "0" skips it, and any other Igrok value
                                                                                                ' blocks both records.
                                                                                                If c = 1 Then
                                                                                                    ' The two leftover cells of the chain must also be
                                                                                                    ' free of fAdvantage_loss, or neither cell of row k
                                                                                                    ' is recorded.
                                                                                                    If Not f2.fAdvantage_loss(i15) And Not f2.fAdvantage_loss(i17) Then
                                                                                                        '13Z_23Z - 233
                                                                                                        If f2.fCourseIsResolved_2(u, n) = True And _
                                                                                                        ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(u)) Or (Igrok = "0")) And _
                                                                                                           f2.fNotToLoseAdvantage(i4, -1, -1, 0) Then
                                                                                                            ' This can run many times for the same cell in one
                                                                                                            ' call, once for each chain of rows that matches,
                                                                                                            ' because the loops do not stop after a hit.
                                                                                                            fMass3_Mass26(u, -1, 10, 2, -1, -1, -1, -1)
                                                                                                        End If
                                                                                                        'proveren nanes plus ud(slav) ili hod na vsa vozm poziciu na ud(slav).
                                                                                                        If f2.fCourseIsResolved_2(i4, n) = True And _
                                                                                                        ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i4)) Or (Igrok = "0")) And _
                                                                                                          f2.fNotToLoseAdvantage(u, -1, -1, 0) Then
                                                                                                            ' i4 is recorded on the same terms as u, with the
                                                                                                            ' roles swapped. fCourseIsResolved_2 and the Igrok
                                                                                                            ' test apply to i4, and fNotToLoseAdvantage applies
                                                                                                            ' to u. The two If blocks are independent, so one
                                                                                                            ' chain can record u, i4, both or neither.
                                                                                                            fMass3_Mass26(i4, -1, 10, 2, -1, -1, -1, -1)
                                                                                                        End If
                                                                                                    End If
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
                                    End Select
                                Next
                            End If
                            '***************************************************
                    End Select
                Next 'm
            End If
        Next 'k
        ' The opponent pass has the same shape as the player pass over the vPozicProtivnik tables.
        ' fAdvantage_prize_4Z takes the place of fAdvantage_loss in every cell test. When
        ' vNumPozicProtivnik27 is 0, this loop does not run.
        For k = s To vNumPozicProtivnik27 - 1
            ' The opponent pass reuses every variable from the player pass. Each one is assigned
            ' from the opponent tables before it is read in this pass, so player values do not
            ' carry over into opponent results.
            l = vPozicProtivnik27(k, 0)
            u = vPozicProtivnik27(k, 1)
            ' The columns mean the same as in vPozicIgrok27. u and i4 are the cells that may be
            ' recorded, and i6 and i14 are the pair that row m must not repeat.
            i4 = vPozicProtivnik27(k, 2)
            i6 = vPozicProtivnik27(k, 3)
            i14 = vPozicProtivnik27(k, 4)
            ' Both cells of row k must not satisfy fAdvantage_prize_4Z.
            If Not f2.fAdvantage_prize_4Z(i4) And Not f2.fAdvantage_prize_4Z(u) Then
                ' Row k itself is among the rows with key l. The skip below removes it, along with
                ' any other row that holds the same two cells.
                For m = s To vNumPozicProtivnik27 - 1
                    i2 = vPozicProtivnik27(m, 0)
                    Select Case i2
                        Case l
                            p = vPozicProtivnik27(m, 0)
                            ' v and i5 are not tested until the c step, where one key of the third
                            ' opponent 15 row has to equal one of them.
                            v = vPozicProtivnik27(m, 1)
                            i5 = vPozicProtivnik27(m, 2)
                            i7 = vPozicProtivnik27(m, 3)
                            ' As on the player side, a row m that shares only one cell with row k
                            ' passes the skip but fails the all-different test that follows.
                            i16 = vPozicProtivnik27(m, 4)
                            ' Same skip as on the player side. Row k paired with itself always
                            ' lands here.
                            If (i7 = i6 And i16 = i14) Or (i7 = i14 And i16 = i6) Then Continue For
                            '**************** nabl glad1 ukag kol-vo figur    1 *******
                            If ((i7 <> i6) And (i16 <> i6) And (i7 <> i14) And (i16 <> i14)) = True Then
                                ' The first opponent 15 row must carry key l, the same key as the
                                ' two opponent 27 rows.
                                For q = s To vNumPozicProtivnik15 - 1
                                    i2 = vPozicProtivnik15(q, 0)
                                    Select Case i2
                                        Case l
                                            q8 = vPozicProtivnik15(q, 0)
                                            ' r and w are the keys that the i1 loop matches to
                                            ' find the second opponent 15 row.
                                            r = vPozicProtivnik15(q, 1)
                                            w = vPozicProtivnik15(q, 2)
                                            ' i12 and i18 go through fAdvantage_prize_4Z in the If
                                            ' below. In the player pass, the same values are
                                            ' checked with fAdvantage_loss.
                                            i12 = vPozicProtivnik15(q, 6)
                                            i18 = vPozicProtivnik15(q, 7)
                                            '++++++++++++++++++plus
                                            i23 = vPozicProtivnik15(q, 3)
                                            '++++++++++++++++++plus
                                            If i23 <> i6 And i23 <> i14 And i23 <> i7 And i23 <> i16 _
                                            And Not f2.fAdvantage_prize_4Z(i12) And Not f2.fAdvantage_prize_4Z(i18) Then

                                                ' Linked by column 0 equal to r or w, as on the
                                                ' player side.
                                                For i1 = s To vNumPozicProtivnik15 - 1
                                                    ' Only opponent 15 rows whose key equals r or w
                                                    ' reach the body. If neither key occurs in column 0,
                                                    ' the loop finds no second row for this q.
                                                    i2 = vPozicProtivnik15(i1, 0)
                                                    Select Case i2
                                                        Case r, w
                                                            q11 = vPozicProtivnik15(i1, 0)
                                                            ' t and x become the keys for the third opponent
                                                            ' row, as on the player side.
                                                            t = vPozicProtivnik15(i1, 1)
                                                            x = vPozicProtivnik15(i1, 2)
                                                            ' A second row with the same cell pair as the first,
                                                            ' in either order, is skipped by the Continue For
                                                            ' below. A second row that shares just one cell with
                                                            ' the first is kept.
                                                            i13 = vPozicProtivnik15(i1, 6)
                                                            i19 = vPozicProtivnik15(i1, 7)
                                                            '++++++++++++++++++plus
                                                            i25 = vPozicProtivnik15(i1, 3)
                                                            '++++++++++++++++++plus
                                                            If i13 = i12 And i19 = i18 _
                                                            Or i13 = i18 And i19 = i12 Then Continue For

                                                            ' If either cell of the second row satisfies
                                                            ' fAdvantage_prize_4Z, this candidate is dropped and
                                                            ' the search moves to the next i1.
                                                            If Not f2.fAdvantage_prize_4Z(i13) And Not f2.fAdvantage_prize_4Z(i19) Then
                                                                ' Always ends with a = 1, for the same reason as on
                                                                ' the player side.
                                                                a = 0
                                                                If a = 0 Then
                                                                    ' The colon form keeps both assignments inside the
                                                                    ' inner If, so a becomes 1 here only when i2 = r.
                                                                    If i2 = r Then : i9 = w : a = 1
                                                                    End If
                                                                End If
                                                                ' This test is reached only when i2 ≠ r, and then
                                                                ' the Case match makes i2 equal w.
                                                                If a = 0 Then
                                                                    If i2 = w Then
                                                                        i9 = r
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                If a = 1 Then
                                                                    If (True) = True Then '.....................
                                                                        ' The third opponent row is searched over the whole
                                                                        ' table. Choosing i1 again always fails, because its
                                                                        ' j2 would equal i25.
                                                                        For i3 = s To vNumPozicProtivnik15 - 1
                                                                            i2 = vPozicProtivnik15(i3, 0)
                                                                            Select Case i2
                                                                                Case t, x
                                                                                    f13Z = vPozicProtivnik15(i3, 0)
                                                                                    ' t1 and y1 are compared with row m's v and i5 at
                                                                                    ' the c step below. They do not link to any further
                                                                                    ' row.
                                                                                    t1 = vPozicProtivnik15(i3, 1)
                                                                                    y1 = vPozicProtivnik15(i3, 2)
                                                                                    ' j1 and l1 must both not satisfy
                                                                                    ' fAdvantage_prize_4Z. j2 must equal i23 and differ
                                                                                    ' from i25 and the four cells of rows k and m.
                                                                                    j1 = vPozicProtivnik15(i3, 6)
                                                                                    l1 = vPozicProtivnik15(i3, 7)
                                                                                    '++++++++++++++++++plus
                                                                                    j2 = vPozicProtivnik15(i3, 3)
                                                                                    '++++++++++++++++++plus
                                                                                    If (j2 <> i6) And _
                                                                                    (j2 <> i14) And _
                                                                                    (j2 <> i7) And _
                                                                                    (j2 <> i16) And _
                                                                                    (j2 <> i25) And _
                                                                                    j2 = i23 And _
                                                                                    Not f2.fAdvantage_prize_4Z(j1) And _
                                                                                    Not f2.fAdvantage_prize_4Z(l1) Then
                                                                                        ' b is reset per third row. Because of the Case t, x
                                                                                        ' match it reaches 1, and i11 becomes the other key.
                                                                                        b = 0
                                                                                        If b = 0 Then
                                                                                            If i2 = t Then
                                                                                                i11 = x
                                                                                                b = 1
                                                                                            End If
                                                                                        End If
                                                                                        If b = 0 Then
                                                                                            If i2 = x Then
                                                                                                i11 = t
                                                                                                b = 1
                                                                                            End If
                                                                                        End If
                                                                                        If b = 1 Then
                                                                                            ' Only the unmatched key i11 goes through
                                                                                            ' fAdvantage_prize_4Z here.
                                                                                            If Not f2.fAdvantage_prize_4Z(i11) Then
                                                                                                ' Same first-match order as on the player side. With
                                                                                                ' no match, nothing is recorded for this chain.
                                                                                                c = 0
                                                                                                If c = 0 Then
                                                                                                    ' Example: v=3, i5=6, t1=3, y1=6 matches two ways.
                                                                                                    ' This first test wins, giving i15=6 and i17=6.
                                                                                                    If t1 = v Then
                                                                                                        i15 = i5
                                                                                                        i17 = y1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If c = 0 Then
                                                                                                    ' This test is reached only when t1 ≠ v. Example:
                                                                                                    ' v=2, i5=8, t1=8, y1=5 gives i15=2 and i17=5.
                                                                                                    If t1 = i5 Then
                                                                                                        i15 = v
                                                                                                        i17 = y1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If c = 0 Then
                                                                                                    ' This test is reached when t1 matched neither cell
                                                                                                    ' of row m. Example: v=2, i5=8, t1=4, y1=2 gives
                                                                                                    ' i15=8 and i17=4.
                                                                                                    If y1 = v Then
                                                                                                        i15 = i5
                                                                                                        i17 = t1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If c = 0 Then
                                                                                                    ' This is the last test. Example: v=2, i5=8, t1=4,
                                                                                                    ' y1=8 gives i15=2 and i17=4. If all four tests
                                                                                                    ' miss, c stays 0.
                                                                                                    If y1 = i5 Then
                                                                                                        i15 = v
                                                                                                        i17 = t1
                                                                                                        c = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If c = 1 Then
                                                                                                    ' The record tests below differ from the player side
                                                                                                    ' in two ways. Each cell must also pass
                                                                                                    ' fCourseIsResolved_2 with 2 as its second argument,
                                                                                                    ' as well as with n. The partner cell must also make
                                                                                                    ' fAdvantage_prize return False, in place of passing
                                                                                                    ' fNotToLoseAdvantage.
                                                                                                    If Not f2.fAdvantage_prize_4Z(i15) And Not f2.fAdvantage_prize_4Z(i17) Then
                                                                                                        '___________________________
                                                                                                        If f2.fCourseIsResolved_2(u, n) = True _
                                                                                                        And f2.fCourseIsResolved_2(u, 2) = True _
                                                                                                        And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(u)) Or (Igrok = "0")) _
                                                                                                        And Not f2.fAdvantage_prize(i4, -1, -1, 0) Then
                                                                                                            ' As on the player side, this can repeat for the
                                                                                                            ' same cell once for each matching chain.
                                                                                                            fMass3_Mass26(u, -1, 10, 1, -1, -1, -1, -1)
                                                                                                        End If
                                                                                                        ' The fAdvantage_prize test here is on u, the partner
                                                                                                        ' cell, as on the player side. So each opponent
                                                                                                        ' record depends on the other cell of row k for that
                                                                                                        ' test.
                                                                                                        If f2.fCourseIsResolved_2(i4, n) = True _
                                                                                                        And f2.fCourseIsResolved_2(i4, 2) = True _
                                                                                                        And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i4)) Or (Igrok = "0")) _
                                                                                                        And Not f2.fAdvantage_prize(u, -1, -1, 0) Then
                                                                                                            ' The fourth argument is 1 here, where the player
                                                                                                            ' pass passes 2. The other arguments of
                                                                                                            ' fMass3_Mass26 are the same in all four calls.
                                                                                                            fMass3_Mass26(i4, -1, 10, 1, -1, -1, -1, -1)
                                                                                                        End If
                                                                                                    End If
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
                                    End Select
                                Next
                            End If
                    End Select
                Next
            End If
        Next
    End Sub

End Class

Partial Public Class myPriv1

    ''' <summary>
    ''' n = 2 searches the player's tables with fAdvantage_loss as the gate; n = 1 searches the
    ''' opponent's tables with fAdvantage_prize_4Z. Any other n returns without touching vPozicIgrok
    ''' or vFlag3. Each table is scanned from 0 to its count minus 1, so an empty table ends that
    ''' branch with no result.
    ''' </summary>
    Private Sub fCombo113(ByVal n As Integer)


        '===============================================================
        ' F2 Yes No: 108 (Merging VI Merging-12 with VII Merging-15+27)
        '===============================================================
        Dim v24 As Integer
        ' The working values are locals declared once for the whole Sub and are never reset
        ' between rows. Each one is reassigned from the current row before it is read. The derived
        ' values e15, e12d, s12d, e2 and j are read only after their flag (n_epp_A, n1_epp, e1,
        ' i2) has been set for the current row, so no value left over from an earlier row is ever
        ' used.
        Dim v25 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        ' v15b and v25 hold the first pair, from columns 2 and 3 of row L0. v15c and v15d hold the
        ' second pair, from the same columns of row L1. v15da and v15na hold the third pair, from
        ' columns 3 and 4 of the L4 row. v15db and g7 hold the fourth pair, from columns 3 and 4
        ' of the L7 row. Every exclusion test later in the chain compares against these eight
        ' values.
        Dim v15b As Integer
        Dim v12 As Integer
        Dim v15 As Integer
        Dim v27 As Integer
        Dim v12n As Integer
        Dim v27b As Integer
        ' j and i2 work like e2 and e1, e15 and n_epp_A, and e12d, s12d and n1_epp. The flag is
        ' cleared first, at most one test then sets the result together with the flag, and the
        ' result is read only when the flag is 1.
        Dim j As Integer
        Dim i2 As Integer
        Dim v11b As Integer
        Dim v11d As Integer
        Dim v15e As Integer
        Dim v7 As Integer
        Dim v31 As Integer


        Dim v15d As Integer
        ' v15n is a single cell from column 3 of table 15. It is checked against the first three
        ' pairs when the table 15 row is taken, and later against both cells of the fourth pair.
        Dim v15n As Integer
        Dim v11ba As Integer
        Dim v11d2 As Integer
        Dim v15da As Integer
        Dim v15na As Integer
        Dim v11db As Integer
        Dim v11db2 As Integer
        Dim v15db As Integer
        Dim v15nb As Integer
        Dim v11d2b As Integer
        Dim v15c As Integer
        Dim v11ba2 As Integer
        Dim v11d2b2 As Integer
        Dim v15na2 As Integer
        Dim v15cb As Integer
        Dim e1 As Integer
        Dim e7 As Integer
        Dim f7 As Integer
        Dim g7 As Integer
        Dim e2 As Integer
        ' f15 is a shared scratch key. Each loop overwrites it with column 0 of its current row.
        ' Every test reads f15 right after the loop that set it, before a deeper loop overwrites
        ' it. When an inner loop ends, the next outer iteration reloads f15 before using it.
        Dim f15 As Integer
        Dim e15 As Integer
        Dim e12d As Integer
        Dim s12d As Integer
        ' n_epp_A and n1_epp are cleared for every row that reaches them. Without that reset, a 1
        ' left from an earlier row would block the selection and reuse a stale e15, e12d or s12d.
        Dim n_epp_A As Integer
        Dim n1_epp As Integer
        Dim e12 As Integer
        Dim f12 As Integer
        Dim g12 As Integer
        Dim h12 As Integer
        Dim s12 As Integer

        'F-Combo II
        If n = 2 Then
            ' Rows are read by fixed column: table 24 needs at least six columns, table 27 five,
            ' table 15 eight, table 12 six and table 31 five. A narrower array throws
            ' IndexOutOfRangeException.
            For L0 As Integer = 0 To vNumPozicIgrok24 - 1

                ' Column 0 is the key that links rows, columns 2 and 3 form the first pair, and
                ' columns 1, 4 and 5 must all pass fAdvantage_loss before the row is used.
                v3 = vPozicIgrok24(L0, 1) : v12 = vPozicIgrok24(L0, 4) : v27 = vPozicIgrok24(L0, 5)
                ' v24 is the key that every L1 row is compared with. Nothing inside the nested
                ' loops changes it, so all rows followed from this L0 row share that one key.
                v15b = vPozicIgrok24(L0, 2) : v25 = vPozicIgrok24(L0, 3) : v24 = vPozicIgrok24(L0, 0)
                ' VB And does not short-circuit, so all three fAdvantage_loss calls run for every
                ' row even when the first already fails. The same holds for every compound test
                ' below.
                If (Not f2.fAdvantage_loss(v3) And Not f2.fAdvantage_loss(v12) And Not f2.fAdvantage_loss(v27)) Then
                    ' L1 scans the same table 24 again and keeps rows sharing row L0's key, so the
                    ' work grows with the square of that table's size, times every nested scan
                    ' below.
                    For L1 As Integer = 0 To vNumPozicIgrok24 - 1
                        ' With the player tables, the L1 scan reloads f15 here on every row. Any
                        ' key a deeper loop left in f15 is therefore discarded before the
                        ' comparison below.
                        f15 = vPozicIgrok24(L1, 0)
                        ' Row L0 itself always passes this test because it carries its own key.
                        ' Whether it then goes deeper depends only on the pair check that follows.
                        If f15 = v24 Then
                            ' v2 is the candidate move that is finally written to vPozicIgrok.
                            ' v11b and v11d are carried unchanged down to the last step, where one
                            ' of them must equal the table 27 key v27b.
                            v2 = vPozicIgrok24(L1, 1) : v11b = vPozicIgrok24(L1, 4) : v11d = vPozicIgrok24(L1, 5)
                            v15c = vPozicIgrok24(L1, 2) : v15d = vPozicIgrok24(L1, 3) : v15e = vPozicIgrok24(L1, 0)
                            ' The L1 loop also visits row L0 itself. That row, and any row whose
                            ' columns 2 and 3 hold the same pair as row L0 in either order, falls
                            ' into the empty Then and is skipped; only rows with a different pair
                            ' go on.
                            If (v15c = v15b And v15d = v25) Or (v15c = v25 And v15d = v15b) Then
                            Else
                                If True Then
                                    ' L4 follows table 27 rows keyed by the candidate move. For
                                    ' example, if rows L0 and L1 both have key 12 and row L1 has
                                    ' v2 = 30, only table 27 rows whose column 0 is 30 are used.
                                    For L4 As Integer = 0 To vNumPozicIgrok27 - 1
                                        f15 = vPozicIgrok27(L4, 0)
                                        If f15 = v2 Then
                                            v7 = vPozicIgrok27(L4, 0) : v11ba = vPozicIgrok27(L4, 1) : v11d2 = vPozicIgrok27(L4, 2)
                                            v15da = vPozicIgrok27(L4, 3) : v15na = vPozicIgrok27(L4, 4)
                                            ' The pair in columns 3 and 4 must match neither
                                            ' earlier pair in either order. Example: with pairs
                                            ' (4,9) and (6,2), a row holding (9,4) or (2,6) is
                                            ' skipped, while (4,6) goes on.
                                            If (v15da = v15b And v15na = v25) _
                                            Or (v15da = v25 And v15na = v15b) _
                                            Or (v15da = v15c And v15na = v15d) _
                                            Or (v15da = v15d And v15na = v15c) _
                                            Or (v15da = v15c And v15na = v15d) _
                                            Or (v15da = v15d And v15na = v15c) Then
                                            Else
                                                ' Columns 1 and 2 of the table 27 row are gated
                                                ' here. A row that fails costs these two calls
                                                ' rather than a full scan of tables 15, 12, 27 and
                                                ' 31 below it.
                                                If (Not f2.fAdvantage_loss(v11d2) And Not f2.fAdvantage_loss(v11ba)) Then
                                                    ' L3 scans the whole of table 15 again for each
                                                    ' table 27 row that survives the gate.
                                                    For L3 As Integer = 0 To vNumPozicIgrok15 - 1
                                                        f15 = vPozicIgrok15(L3, 0)
                                                        ' v7 is column 0 of the L4 row, which already equals
                                                        ' v2, so only table 15 rows keyed by the candidate
                                                        ' move are followed.
                                                        If f15 = v7 Then
                                                            ' Columns 1 and 2 of the table 15 row are the two
                                                            ' keys into table 12. Column 3 is the single cell
                                                            ' checked below, and columns 6 and 7 are the gated
                                                            ' values.
                                                            v15 = vPozicIgrok15(L3, 0) : v11db = vPozicIgrok15(L3, 1) : v11db2 = vPozicIgrok15(L3, 2)
                                                            v11d2b = vPozicIgrok15(L3, 6) : v15nb = vPozicIgrok15(L3, 7) : v15n = vPozicIgrok15(L3, 3)
                                                            ' Column 3 must be a cell not used in either pair so
                                                            ' far, and columns 6 and 7 must pass the gate.
                                                            If Not v15n = v15b _
                                                            And Not v15n = v25 _
                                                            And Not v15n = v15c _
                                                            And Not v15n = v15d _
                                                            And Not v15n = v15da _
                                                            And Not v15n = v15na _
                                                            And Not f2.fAdvantage_loss(v11d2b) And Not f2.fAdvantage_loss(v15nb) Then
                                                                ' L2 scans table 12 once for each accepted table 15
                                                                ' row. Even when v11db equals v11db2, a table 12 row
                                                                ' is visited once per index, because the two key
                                                                ' tests sit in one If.
                                                                For L2 As Integer = 0 To vNumPozicIgrok12 - 1
                                                                    f15 = vPozicIgrok12(L2, 0)

                                                                    ' A table 12 row is followed when its key equals
                                                                    ' either column 1 or column 2 of the table 15 row.
                                                                    If f15 = v11db Or f15 = v11db2 Then
                                                                        v12n = vPozicIgrok12(L2, 0) 'N108
                                                                        ' e12, f12 and g12 are three keys into table 27: one
                                                                        ' selects the L7 row, and the other two are gated
                                                                        ' later. h12 and s12 are gated at once.
                                                                        e12 = vPozicIgrok12(L2, 1) : f12 = vPozicIgrok12(L2, 2)
                                                                        g12 = vPozicIgrok12(L2, 3) : h12 = vPozicIgrok12(L2, 4)
                                                                        s12 = vPozicIgrok12(L2, 5)
                                                                        ' Columns 4 and 5 of the table 12 row must pass the
                                                                        ' gate; columns 1 to 3 are the keys into table 27.
                                                                        If Not f2.fAdvantage_loss(h12) And Not f2.fAdvantage_loss(s12) Then
                                                                            ' n_epp_A is cleared for each table 12 row so that
                                                                            ' only the first matching test picks e15. e15 is the
                                                                            ' other of the two keys: with v11db = 5 and v11db2 =
                                                                            ' 9, a row keyed 9 gives e15 = 5. When both keys are
                                                                            ' equal, the first test wins and e15 is that same
                                                                            ' value.
                                                                            n_epp_A = 0
                                                                            If n_epp_A = 0 Then
                                                                                If f15 = v11db Then : e15 = v11db2 : n_epp_A = 1 : End If
                                                                            End If
                                                                            If n_epp_A = 0 Then
                                                                                If f15 = v11db2 Then : e15 = v11db : n_epp_A = 1 : End If
                                                                            End If
                                                                            ' n_epp_A is always 1 at this point. The table 12
                                                                            ' row was kept only because f15 matched v11db or
                                                                            ' v11db2, and f15 has not changed since, so one of
                                                                            ' the two tests above has set e15.
                                                                            If n_epp_A = 1 Then
                                                                                ' e15 is the table 15 key that did not select this
                                                                                ' table 12 row. It is gated like every other value
                                                                                ' in the chain. When both keys are equal, the key
                                                                                ' that matched is tested again.
                                                                                If Not f2.fAdvantage_loss(e15) Then
                                                                                    ' L7 scans table 27 a second time, now starting from
                                                                                    ' the keys of the table 12 row. The L4 row itself
                                                                                    ' can never be kept here: its columns 3 and 4 equal
                                                                                    ' v15da and v15na, so the pair test skips it.
                                                                                    For L7 As Integer = 0 To vNumPozicIgrok27 - 1
                                                                                        f15 = vPozicIgrok27(L7, 0)
                                                                                        ' A table 27 row is followed when its key equals any
                                                                                        ' of columns 1 to 3 of the table 12 row.
                                                                                        If f15 = e12 Or f15 = f12 Or f15 = g12 Then

                                                                                            ' v27b keeps the table 27 key that matched. At the
                                                                                            ' final step it must equal column 4 or column 5 of
                                                                                            ' the L1 row, otherwise the candidate is dropped.
                                                                                            v27b = vPozicIgrok27(L7, 0)
                                                                                            ' Columns 1 and 2 (e7 and f7) are the keys that
                                                                                            ' select table 31 rows. Columns 3 and 4 (v15db and
                                                                                            ' g7) form the fourth pair.
                                                                                            e7 = vPozicIgrok27(L7, 1) : f7 = vPozicIgrok27(L7, 2) : v15db = vPozicIgrok27(L7, 3)
                                                                                            g7 = vPozicIgrok27(L7, 4)
                                                                                            ' And binds tighter than Or, so each line compares
                                                                                            ' one ordered pair. The row is skipped when its pair
                                                                                            ' in columns 3 and 4 repeats any of the three
                                                                                            ' earlier pairs in either order.
                                                                                            If v15db = v15b And g7 = v25 _
                                                                                            Or v15db = v25 And g7 = v15b _
                                                                                            Or v15db = v15c And g7 = v15d _
                                                                                            Or v15db = v15d And g7 = v15c _
                                                                                            Or v15db = v15c And g7 = v15d _
                                                                                            Or v15db = v15d And g7 = v15c _
                                                                                            Or v15db = v15da And g7 = v15na _
                                                                                            Or v15db = v15na And g7 = v15da _
                                                                                            Or v15db = v15da And g7 = v15na _
                                                                                            Or v15db = v15na And g7 = v15da Then
                                                                                            Else
                                                                                                ' Neither cell of the new pair may be the cell taken
                                                                                                ' from column 3 of the table 15 row.
                                                                                                If (Not v15db = v15n) And (Not g7 = v15n) Then
                                                                                                    ' e12d and s12d become the two of e12, f12, g12 that
                                                                                                    ' the key did not match. Example: e12 = 3, f12 = 7,
                                                                                                    ' g12 = 8 and key 7 give e12d = 3, s12d = 8. If two
                                                                                                    ' of them hold the same value, the earliest test
                                                                                                    ' decides.
                                                                                                    n1_epp = 0
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = e12 Then : e12d = f12 : s12d = g12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = f12 Then : e12d = e12 : s12d = g12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = g12 Then : e12d = e12 : s12d = f12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    ' n1_epp is always 1 at this point, because the L7
                                                                                                    ' row was kept only when f15 equals e12, f12 or g12.
                                                                                                    ' The three tests above cover exactly those cases.
                                                                                                    If n1_epp = 1 Then
                                                                                                        ' The two table 12 keys that did not select this
                                                                                                        ' table 27 row are both gated here.
                                                                                                        If Not f2.fAdvantage_loss(e12d) And Not f2.fAdvantage_loss(s12d) Then
                                                                                                            ' Table 31 rows are followed when keyed by column 1
                                                                                                            ' or column 2 of the table 27 row.
                                                                                                            For L31 As Integer = 0 To vNumPozicIgrok31 - 1
                                                                                                                ' L31 is the innermost scan. It runs once for every
                                                                                                                ' table 27 row that passes the checks above, and it
                                                                                                                ' reloads f15 with the table 31 key.
                                                                                                                f15 = vPozicIgrok31(L31, 0)
                                                                                                                If f15 = e7 Or f15 = f7 Then

                                                                                                                    v31 = vPozicIgrok31(L31, 0)
                                                                                                                    v11ba2 = vPozicIgrok31(L31, 1) : v11d2b2 = vPozicIgrok31(L31, 2)
                                                                                                                    ' Columns 1 to 3 of the table 31 row are gated
                                                                                                                    ' values, and column 4 is a single cell checked
                                                                                                                    ' against all four pairs. For example, with pairs
                                                                                                                    ' (4,9), (6,2), (1,5) and (3,8), a column 4 value of
                                                                                                                    ' 7 passes, while 6 or 8 rejects the row.
                                                                                                                    v15na2 = vPozicIgrok31(L31, 3) : v15cb = vPozicIgrok31(L31, 4)
                                                                                                                    ' Column 4 of the table 31 row must differ from all
                                                                                                                    ' eight cells of the four pairs so far, and columns
                                                                                                                    ' 1 to 3 must pass the gate.
                                                                                                                    If Not v15cb = v15b _
                                                                                                                    And Not v15cb = v25 _
                                                                                                                    And Not v15cb = v15c _
                                                                                                                    And Not v15cb = v15d _
                                                                                                                    And Not v15cb = v15da _
                                                                                                                    And Not v15cb = v15na _
                                                                                                                    And Not v15cb = v15db _
                                                                                                                    And Not v15cb = g7 _
                                                                                                                    And Not f2.fAdvantage_loss(v15na2) _
                                                                                                                    And Not f2.fAdvantage_loss(v11d2b2) _
                                                                                                                    And Not f2.fAdvantage_loss(v11ba2) Then
                                                                                                                        ' e2 is whichever of e7 and f7 the table 31 key did
                                                                                                                        ' not match; when e7 equals f7, the first test wins
                                                                                                                        ' and e2 takes f7.
                                                                                                                        e1 = 0 : If e1 = 0 Then : If f15 = e7 Then : e2 = f7 : e1 = 1 : End If : End If
                                                                                                                        ' This line can set e2 only when the first test did
                                                                                                                        ' not match, that is, when the table 31 key equals
                                                                                                                        ' f7 but not e7.
                                                                                                                        If e1 = 0 Then : If f15 = f7 Then : e2 = e7 : e1 = 1 : End If : End If
                                                                                                                        ' e1 is always 1 at this point, because the table 31
                                                                                                                        ' row was kept only when its key equals e7 or f7.
                                                                                                                        If e1 = 1 Then
                                                                                                                            ' e2 is the table 27 key that did not select this
                                                                                                                            ' table 31 row. It must pass the same gate as the
                                                                                                                            ' rest of the chain.
                                                                                                                            If Not f2.fAdvantage_loss(e2) Then
                                                                                                                                ' j is whichever of v11b and v11d (columns 4 and 5
                                                                                                                                ' of the L1 row) is not the table 27 key v27b. If
                                                                                                                                ' neither equals v27b, i2 stays 0 and this candidate
                                                                                                                                ' is dropped without further checks.
                                                                                                                                i2 = 0 : If i2 = 0 Then : If v11b = v27b Then : j = v11d : i2 = 1 : End If : End If
                                                                                                                                ' This line only runs when v11b differs from v27b.
                                                                                                                                ' For example, v11b = 10, v11d = 14 and v27b = 14
                                                                                                                                ' give j = 10. When both columns equal v27b, the
                                                                                                                                ' line above has already set j to v11d.
                                                                                                                                If i2 = 0 Then : If v11d = v27b Then : j = v11b : i2 = 1 : End If : End If
                                                                                                                                If i2 = 1 Then
                                                                                                                                    ' j is the remaining column of the L1 row. Passing
                                                                                                                                    ' this gate is the last table check before the move
                                                                                                                                    ' itself is tested.
                                                                                                                                    If Not f2.fAdvantage_loss(j) Then
                                                                                                                                        ' The recorded move is v2, column 1 of the L1 row,
                                                                                                                                        ' not v3 from the row that started the chain. With
                                                                                                                                        ' Igrok "+" the move must also not be flagged by
                                                                                                                                        ' fCheck_DangerousCagesAtDagger; with "0" that check
                                                                                                                                        ' is skipped.
                                                                                                                                        If (f2.fCourseIsResolved_2(v2, n) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(v2)) Or Igrok = "0")) Then
                                                                                                                                            ' Exit Sub stops at the first complete chain, so the
                                                                                                                                            ' loop order picks the result: lowest L0 first, then
                                                                                                                                            ' L1, L4, L3, L2, L7 and L31. vPozicIgrok and vFlag3
                                                                                                                                            ' are written only here.
                                                                                                                                            vPozicIgrok = v2 : vFlag3 = 1 : Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If

        'F-Combo I
        If n = 1 Then
            ' This test is false whenever the player search above has run, so each call runs at
            ' most one branch. Rows of the opponent tables are read at the same column positions
            ' as the player tables, so they need the same minimum widths.
            For L0 As Integer = 0 To vNumPozicProtivnik24 - 1
                ' Row L0 of the opponent's table 24 supplies the key v24, the first pair, and
                ' three values that must pass fAdvantage_prize_4Z.
                v3 = vPozicProtivnik24(L0, 1) : v12 = vPozicProtivnik24(L0, 4) : v27 = vPozicProtivnik24(L0, 5)
                v15b = vPozicProtivnik24(L0, 2) : v25 = vPozicProtivnik24(L0, 3) : v24 = vPozicProtivnik24(L0, 0)
                ' Opponent branch: the same chain as the player branch, with every gate using
                ' fAdvantage_prize_4Z instead of fAdvantage_loss; the result still goes to
                ' vPozicIgrok.
                If (Not f2.fAdvantage_prize_4Z(v3) And Not f2.fAdvantage_prize_4Z(v12) And Not f2.fAdvantage_prize_4Z(v27)) Then
                    ' L1 rescans the opponent's table 24 for rows sharing row L0's key, including
                    ' row L0 itself.
                    For L1 As Integer = 0 To vNumPozicProtivnik24 - 1
                        f15 = vPozicProtivnik24(L1, 0)
                        If f15 = v24 Then
                            ' v2 is again the candidate move. It comes from the opponent's table,
                            ' yet on success it is written to vPozicIgrok, the same field the
                            ' player branch writes.
                            v2 = vPozicProtivnik24(L1, 1) : v11b = vPozicProtivnik24(L1, 4) : v11d = vPozicProtivnik24(L1, 5)
                            v15c = vPozicProtivnik24(L1, 2) : v15d = vPozicProtivnik24(L1, 3) : v15e = vPozicProtivnik24(L1, 0)
                            ' Row L0 itself, and any row whose columns 2 and 3 repeat the first
                            ' pair in either order, fall into the empty Then and are skipped.
                            If (v15c = v15b And v15d = v25) Or (v15c = v25 And v15d = v15b) Then
                            Else
                                If True Then
                                    ' L4 follows rows of the opponent's table 27 keyed by v2,
                                    ' which supply the third pair and two gated values.
                                    For L4 As Integer = 0 To vNumPozicProtivnik27 - 1
                                        f15 = vPozicProtivnik27(L4, 0)
                                        If f15 = v2 Then
                                            v7 = vPozicProtivnik27(L4, 0) : v11ba = vPozicProtivnik27(L4, 1) : v11d2 = vPozicProtivnik27(L4, 2)
                                            v15da = vPozicProtivnik27(L4, 3) : v15na = vPozicProtivnik27(L4, 4)
                                            ' The third pair must repeat neither the first nor the
                                            ' second pair, in either order.
                                            If (v15da = v15b And v15na = v25) _
                                            Or (v15da = v25 And v15na = v15b) _
                                            Or (v15da = v15c And v15na = v15d) _
                                            Or (v15da = v15d And v15na = v15c) _
                                            Or (v15da = v15c And v15na = v15d) _
                                            Or (v15da = v15d And v15na = v15c) Then
                                            Else
                                                ' Columns 1 and 2 of the table 27 row are gated with
                                                ' fAdvantage_prize_4Z before table 15 is scanned.
                                                If (Not f2.fAdvantage_prize_4Z(v11d2) And Not f2.fAdvantage_prize_4Z(v11ba)) Then
                                                    ' L3 scans the opponent's table 15 once for each
                                                    ' table 27 row that passes the gate.
                                                    For L3 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                        f15 = vPozicProtivnik15(L3, 0)
                                                        ' Keyed on v2 directly; this is the same value the
                                                        ' player branch reaches through v7, since the L4
                                                        ' row's key already equals v2.
                                                        If f15 = v2 Then
                                                            ' Columns 1 and 2 are the keys into table 12, column
                                                            ' 3 is the single cell checked below, and columns 6
                                                            ' and 7 are the gated values.
                                                            v15 = vPozicProtivnik15(L3, 0) : v11db = vPozicProtivnik15(L3, 1) : v11db2 = vPozicProtivnik15(L3, 2)
                                                            v11d2b = vPozicProtivnik15(L3, 6) : v15nb = vPozicProtivnik15(L3, 7) : v15n = vPozicProtivnik15(L3, 3)
                                                            ' The column 3 cell must lie outside the first three
                                                            ' pairs, and both gated columns must pass
                                                            ' fAdvantage_prize_4Z.
                                                            If Not v15n = v15b _
                                                            And Not v15n = v25 _
                                                            And Not v15n = v15c _
                                                            And Not v15n = v15d _
                                                            And Not v15n = v15da _
                                                            And Not v15n = v15na _
                                                            And Not f2.fAdvantage_prize_4Z(v11d2b) And Not f2.fAdvantage_prize_4Z(v15nb) Then
                                                                ' L2 scans the opponent's table 12 for each table 15
                                                                ' row that passes.
                                                                For L2 As Integer = 0 To vNumPozicProtivnik12 - 1

                                                                    f15 = vPozicProtivnik12(L2, 0)
                                                                    ' A table 12 row is followed when its key equals
                                                                    ' either column 1 or column 2 of the table 15 row.
                                                                    If f15 = v11db Or f15 = v11db2 Then
                                                                        v12n = vPozicProtivnik12(L2, 0) 'N108
                                                                        e12 = vPozicProtivnik12(L2, 1) : f12 = vPozicProtivnik12(L2, 2)
                                                                        g12 = vPozicProtivnik12(L2, 3) : h12 = vPozicProtivnik12(L2, 4)
                                                                        s12 = vPozicProtivnik12(L2, 5)
                                                                        ' Columns 4 and 5 of the table 12 row are gated, and
                                                                        ' columns 1 to 3 become the keys into table 27.
                                                                        If Not f2.fAdvantage_prize_4Z(h12) And Not f2.fAdvantage_prize_4Z(s12) Then
                                                                            ' e15 becomes the table 15 key that did not select
                                                                            ' this table 12 row. With v11db = 5 and v11db2 = 9,
                                                                            ' a row keyed 5 gives e15 = 9.
                                                                            n_epp_A = 0
                                                                            If n_epp_A = 0 Then
                                                                                If f15 = v11db Then : e15 = v11db2 : n_epp_A = 1 : End If
                                                                            End If
                                                                            If n_epp_A = 0 Then
                                                                                If f15 = v11db2 Then : e15 = v11db : n_epp_A = 1 : End If
                                                                            End If
                                                                            ' n_epp_A is always 1 at this point, because the key
                                                                            ' test at the start of this row guarantees that one
                                                                            ' of the two selections has matched.
                                                                            If n_epp_A = 1 Then
                                                                                If Not f2.fAdvantage_prize_4Z(e15) Then
                                                                                    ' L7 rescans the opponent's table 27 from the keys
                                                                                    ' of the table 12 row.
                                                                                    For L7 As Integer = 0 To vNumPozicProtivnik27 - 1
                                                                                        f15 = vPozicProtivnik27(L7, 0)
                                                                                        ' A table 27 row is followed when its key equals any
                                                                                        ' of columns 1 to 3 of the table 12 row.
                                                                                        If f15 = e12 Or f15 = f12 Or f15 = g12 Then

                                                                                            ' v27b keeps the matched key for the final
                                                                                            ' comparison with columns 4 and 5 of the L1 row.
                                                                                            v27b = vPozicProtivnik27(L7, 0)
                                                                                            e7 = vPozicProtivnik27(L7, 1) : f7 = vPozicProtivnik27(L7, 2) : v15db = vPozicProtivnik27(L7, 3)
                                                                                            ' e7 and f7 key the table 31 scan, and v15db and g7
                                                                                            ' form the fourth pair.
                                                                                            g7 = vPozicProtivnik27(L7, 4)
                                                                                            ' Same rule as the player branch: skip when columns
                                                                                            ' 3 and 4 repeat any earlier pair in either order.
                                                                                            If v15db = v15b And g7 = v25 Or v15db = v25 And g7 = v15b _
                                                                                            Or v15db = v15c And g7 = v15d _
                                                                                            Or v15db = v15d And g7 = v15c _
                                                                                            Or v15db = v15c And g7 = v15d _
                                                                                            Or v15db = v15d And g7 = v15c _
                                                                                            Or v15db = v15da And g7 = v15na _
                                                                                            Or v15db = v15na And g7 = v15da _
                                                                                            Or v15db = v15da And g7 = v15na _
                                                                                            Or v15db = v15na And g7 = v15da Then
                                                                                            Else
                                                                                                ' Neither cell of the fourth pair may be the cell
                                                                                                ' taken from column 3 of the table 15 row.
                                                                                                If (Not v15db = v15n) And (Not g7 = v15n) Then
                                                                                                    ' e12d and s12d become the two table 12 keys that
                                                                                                    ' did not select this row. With e12 = 3, f12 = 7,
                                                                                                    ' g12 = 8 and key 3, they are 7 and 8.
                                                                                                    n1_epp = 0
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = e12 Then : e12d = f12 : s12d = g12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = f12 Then : e12d = e12 : s12d = g12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    If n1_epp = 0 Then
                                                                                                        If f15 = g12 Then : e12d = e12 : s12d = f12 : n1_epp = 1 : End If
                                                                                                    End If
                                                                                                    ' n1_epp is always 1 at this point, because the
                                                                                                    ' table 27 row was kept only when its key equals
                                                                                                    ' e12, f12 or g12.
                                                                                                    If n1_epp = 1 Then
                                                                                                        ' Both of the remaining table 12 keys must pass
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If Not f2.fAdvantage_prize_4Z(e12d) And Not f2.fAdvantage_prize_4Z(s12d) Then
                                                                                                            ' L31 is the innermost scan of this branch, over the
                                                                                                            ' opponent's table 31.
                                                                                                            For L31 As Integer = 0 To vNumPozicProtivnik31 - 1
                                                                                                                f15 = vPozicProtivnik31(L31, 0)
                                                                                                                ' A table 31 row is followed when its key equals
                                                                                                                ' column 1 or column 2 of the table 27 row.
                                                                                                                If f15 = e7 Or f15 = f7 Then

                                                                                                                    v31 = vPozicProtivnik31(L31, 0)
                                                                                                                    v11ba2 = vPozicProtivnik31(L31, 1) : v11d2b2 = vPozicProtivnik31(L31, 2)
                                                                                                                    v15na2 = vPozicProtivnik31(L31, 3) : v15cb = vPozicProtivnik31(L31, 4)
                                                                                                                    ' Column 4 of the table 31 row must be new among the
                                                                                                                    ' eight cells of the four pairs, and columns 1 to 3
                                                                                                                    ' must pass fAdvantage_prize_4Z.
                                                                                                                    If Not v15cb = v15b _
                                                                                                                    And Not v15cb = v25 _
                                                                                                                    And Not v15cb = v15c _
                                                                                                                    And Not v15cb = v15d _
                                                                                                                    And Not v15cb = v15da _
                                                                                                                    And Not v15cb = v15na _
                                                                                                                    And Not v15cb = v15db _
                                                                                                                    And Not v15cb = g7 _
                                                                                                                    And Not f2.fAdvantage_prize_4Z(v15na2) _
                                                                                                                    And Not f2.fAdvantage_prize_4Z(v11d2b2) _
                                                                                                                    And Not f2.fAdvantage_prize_4Z(v11ba2) Then
                                                                                                                        ' e2 becomes the table 27 key that did not select
                                                                                                                        ' this table 31 row. With e7 = 11, f7 = 20 and a
                                                                                                                        ' table 31 key of 20, e2 = 11.
                                                                                                                        e1 = 0 : If e1 = 0 Then : If f15 = e7 Then : e2 = f7 : e1 = 1 : End If : End If
                                                                                                                        If e1 = 0 Then : If f15 = f7 Then : e2 = e7 : e1 = 1 : End If : End If
                                                                                                                        ' e1 is always 1 at this point, because the table 31
                                                                                                                        ' row was kept only when its key equals e7 or f7.
                                                                                                                        If e1 = 1 Then
                                                                                                                            ' e2 is gated like every other value of the chain.
                                                                                                                            If Not f2.fAdvantage_prize_4Z(e2) Then
                                                                                                                                ' As in the player branch, j here is whichever of
                                                                                                                                ' v11b and v11d (columns 4 and 5 of the L1 row) is not
                                                                                                                                ' the table 27 key v27b. If neither equals v27b, the
                                                                                                                                ' candidate is dropped.
                                                                                                                                i2 = 0 : If i2 = 0 Then : If v11b = v27b Then : j = v11d : i2 = 1 : End If : End If
                                                                                                                                ' This line only runs when v11b differs from v27b.
                                                                                                                                ' With v11b = 10, v11d = 14 and v27b = 14, j = 10.
                                                                                                                                If i2 = 0 Then : If v11d = v27b Then : j = v11b : i2 = 1 : End If : End If
                                                                                                                                If i2 = 1 Then
                                                                                                                                    ' j, the remaining column of the L1 row, must pass
                                                                                                                                    ' fAdvantage_prize_4Z before the move itself is
                                                                                                                                    ' tested.
                                                                                                                                    If Not f2.fAdvantage_prize_4Z(j) Then
                                                                                                                                        ' VB And binds tighter than Or, so this reads as
                                                                                                                                        ' (Igrok = "+" And Not danger) Or Igrok = "0".
                                                                                                                                        ' Unlike the player branch, the move must also pass
                                                                                                                                        ' fCourseIsResolved_2 with side 2, so it has to be
                                                                                                                                        ' allowed for both n = 1 and n = 2. Any Igrok other
                                                                                                                                        ' than "+" or "0" rejects every candidate.
                                                                                                                                        If f2.fCourseIsResolved_2(v2, n) And f2.fCourseIsResolved_2(v2, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(v2) Or Igrok = "0") Then
                                                                                                                                            ' The first complete chain in loop order wins. If no
                                                                                                                                            ' chain is found in the opponent tables, the Sub
                                                                                                                                            ' ends without writing vPozicIgrok or vFlag3.
                                                                                                                                            vPozicIgrok = v2 : vFlag3 = 1 : Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If

    End Sub
End Class

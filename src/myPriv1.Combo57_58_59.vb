' Searches precomputed position tables for a value that passes a set of f2 checks; on the first
' hit it stores that value in vPozicIgrok, sets vFlag3 to 1 and returns at once. fCombo57,
' fCombo58 and fCombo59 take a mode n. With 2 they screen values with fAdvantage_loss and
' fCheck_4Z over the Igrok tables (fCombo58 starts from vPozicProtivnik41). With 1 they use
' fAdvantage_prize_4Z and fCheck_4ZIgrok over the matching tables on the other side, and any other
' n does nothing. The nested loops chain the tables: a value read from one row is matched against
' the next table. Nothing here clears vFlag3 or vPozicIgrok, so when nothing matches both keep
' their earlier values.
Partial Public Class myPriv1

#Region "Privat Functions"

    ''' <summary>
    ''' Scans every board cell in row-major order and takes each table-24 row keyed by that cell. It
    ''' accepts the row's column-1 value either outright, when columns 4 and 5 both pass the
    ''' advantage check, or when a table-15 row keyed by that value pairs with column 4 or 5 through
    ''' the 4Z check. Because the cell loop sets the order, matches are found by ascending cell
    ''' index, not by table order.
    ''' </summary>
    Private Sub fCombo59(ByVal n As Integer)

        Dim i, j As Integer
        Dim k, l, m, n0, n1, n3 As Integer
        Dim p, p1, p2, p3, p4 As Integer
        Dim i0, j0, k0, p0, i1, j1, k1 As Integer
        Dim j2, j3, m1, n2, vi As Integer

        'fN_Win_4_4_Others_Advantage_1
        If n = 2 Then
            ' The n = 2 search runs only when Igrok holds the string "0"; otherwise this mode
            ' returns without touching vPozicIgrok or vFlag3.
            If Igrok = "0" Then
                For vvj = 0 To vSizePole2 - 1
                    For j = 0 To vSizePole2 - 1
                        ' Cells are numbered row by row. With vSizePole2 = 10, row vvj = 3 and
                        ' column j = 4 give vi = 3 * 10 + 4 = 34.
                        vi = vvj * vSizePole2 + j
                        n0 = vi
                        ' Only cells that fCourseIsResolved_2 reports as False for mode argument 1
                        ' are examined; the n = 1 branch passes 2 instead.
                        If f2.fCourseIsResolved_2(n0, 1) = False Then
                            For j2 = 0 To vNumPozicIgrok24 - 1
                                j1 = vPozicIgrok24(j2, 0)
                                ' Several table-24 rows may share the same column-0 cell; each is
                                ' tried in table order until one succeeds.
                                If j1 = n0 Then
                                    k = vPozicIgrok24(j2, 1)
                                    m = vPozicIgrok24(j2, 4)
                                    p = vPozicIgrok24(j2, 5)
                                    k0 = vPozicIgrok24(j2, 2)
                                    p0 = vPozicIgrok24(j2, 3)
                                    i0 = vPozicIgrok24(j2, 0)
                                    If True Then
                                        ' This shortcut comes before the table-15 search. If
                                        ' neither column-4 nor column-5 value is flagged by
                                        ' fAdvantage_loss, the candidate k is taken without any
                                        ' pairing check.
                                        If f2.fAdvantage_loss(m) = False And f2.fAdvantage_loss(p) = False Then
                                            ' The stored move is k, column 1 of the table-24 row,
                                            ' not the scanned cell n0.
                                            vPozicIgrok = k
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                        ''fComboN16_4_4_2
                                        For j3 = 0 To vNumPozicIgrok15 - 1
                                            j1 = vPozicIgrok15(j3, 0)
                                            ' Only table-15 rows whose column 0 equals the
                                            ' candidate k take part. Their columns 1 and 2 (m1,
                                            ' n1) are paired with m and p below.
                                            If j1 = k Then
                                                k1 = vPozicIgrok15(j3, 0)
                                                m1 = vPozicIgrok15(j3, 1)
                                                n1 = vPozicIgrok15(j3, 2)
                                                n2 = vPozicIgrok15(j3, 6)
                                                n3 = vPozicIgrok15(j3, 7)
                                                p2 = vPozicIgrok15(j3, 3)

                                                ' Columns 6 and 7 of the table-15 row must both be
                                                ' clear of fAdvantage_loss before any pairing is
                                                ' tried.
                                                If f2.fAdvantage_loss(n2) = False And f2.fAdvantage_loss(n3) = False Then
                                                    ' And binds tighter than Or, so this is an OR of
                                                    ' four AND-triples. Each triple checks one of m1 or
                                                    ' n1 against one of m or p with fCheck_4Z and
                                                    ' requires the two values left over to be clear. And
                                                    ' and Or do not short-circuit, so every f2 call in
                                                    ' the expression runs.
                                                    If (f2.fCheck_4Z(m1, m) = True And f2.fAdvantage_loss(n1) = False And f2.fAdvantage_loss(p) = False Or _
                                                    f2.fCheck_4Z(n1, m) = True And f2.fAdvantage_loss(m1) = False And f2.fAdvantage_loss(p) = False Or _
                                                    f2.fCheck_4Z(m1, p) = True And f2.fAdvantage_loss(n1) = False And f2.fAdvantage_loss(m) = False Or _
                                                    f2.fCheck_4Z(n1, p) = True And f2.fAdvantage_loss(m1) = False And f2.fAdvantage_loss(m) = False) Then
                                                        vPozicIgrok = k
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If

                                                End If

                                            End If

                                        Next j3

                                    End If

                                End If

                            Next j2

                        End If

                    Next
                Next

            End If
        End If

        'fN_Win_4_4_Others_Advantage_1
        If n = 1 Then
            ' Mirror of the n = 2 branch. It is gated on Protivnik being "0", reads the Protivnik
            ' tables and uses fAdvantage_prize_4Z in place of fAdvantage_loss.
            If Protivnik = "0" Then
                For vvj = 0 To vSizePole2 - 1
                    For j = 0 To vSizePole2 - 1
                        vi = vvj * vSizePole2 + j
                        n0 = vi
                        ' Mode argument 2 here, against 1 in the n = 2 branch, selects the other
                        ' side in fCourseIsResolved_2.
                        If f2.fCourseIsResolved_2(n0, 2) = False Then
                            For j2 = 0 To vNumPozicProtivnik24 - 1
                                j1 = vPozicProtivnik24(j2, 0)
                                If j1 = n0 Then
                                    k = vPozicProtivnik24(j2, 1)
                                    m = vPozicProtivnik24(j2, 4)
                                    p = vPozicProtivnik24(j2, 5)
                                    k0 = vPozicProtivnik24(j2, 2)
                                    p0 = vPozicProtivnik24(j2, 3)
                                    i0 = vPozicProtivnik24(j2, 0)
                                    If True Then
                                        ' As in the n = 2 branch, both column-4 and column-5
                                        ' values must be clear for the direct acceptance of k.
                                        If f2.fAdvantage_prize_4Z(m) = False And f2.fAdvantage_prize_4Z(p) = False Then
                                            vPozicIgrok = k
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                        ''fComboN16_4_4_2
                                        For j3 = 0 To vNumPozicProtivnik15 - 1
                                            j1 = vPozicProtivnik15(j3, 0)
                                            If j1 = k Then
                                                k1 = vPozicProtivnik15(j3, 0)
                                                m1 = vPozicProtivnik15(j3, 1)
                                                n1 = vPozicProtivnik15(j3, 2)
                                                n2 = vPozicProtivnik15(j3, 6)
                                                n3 = vPozicProtivnik15(j3, 7)
                                                p2 = vPozicProtivnik15(j3, 3)

                                                If f2.fAdvantage_prize_4Z(n2) = False And f2.fAdvantage_prize_4Z(n3) = False Then
                                                    ' Same four-way pairing as the n = 2 branch, but
                                                    ' tested with fCheck_4ZIgrok. And still binds before
                                                    ' Or, and all calls are evaluated.
                                                    If (f2.fCheck_4ZIgrok(m1, m) = True And f2.fAdvantage_prize_4Z(n1) = False And f2.fAdvantage_prize_4Z(p) = False Or _
                                                    f2.fCheck_4ZIgrok(n1, m) = True And f2.fAdvantage_prize_4Z(m1) = False And f2.fAdvantage_prize_4Z(p) = False Or _
                                                    f2.fCheck_4ZIgrok(m1, p) = True And f2.fAdvantage_prize_4Z(n1) = False And f2.fAdvantage_prize_4Z(m) = False Or _
                                                    f2.fCheck_4ZIgrok(n1, p) = True And f2.fAdvantage_prize_4Z(m1) = False And f2.fAdvantage_prize_4Z(m) = False) Then
                                                        ' Both modes write the result to vPozicIgrok; this
                                                        ' branch has no separate output field.
                                                        vPozicIgrok = k
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If

                                                End If

                                            End If

                                        Next j3


                                    End If

                                End If

                            Next j2

                        End If

                    Next
                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Chains three lookups: a row of table 41 gives keys u and v. u finds a candidate k in table
    ''' 20, and v finds table-24 rows whose values must pass the advantage checks directly or
    ''' through a table-15 pairing. The move stored is always k from table 20, even though most of
    ''' the tests are on the table-24 and table-15 rows reached through v.
    ''' </summary>
    Private Sub fCombo58(ByVal n As Integer)

        Dim i, j As Integer
        Dim i1 As Integer
        Dim k, l, m, n2 As Integer
        Dim p, p1, p2, p3, p4 As Integer
        Dim i0, j0, k0, p0 As Integer
        Dim k1, m1, u, v, w, n1, n3 As Integer
        Dim j2, j3 As Integer

        'fF_4_4_Takeaway_Mass_Advantage_1
        If n = 2 Then
            ' In mode 2 the outer loop reads vPozicProtivnik41 while every inner table is an Igrok
            ' table; mode 1 swaps these sides.
            For i = 0 To vNumPozicProtivnik41 - 1
                u = vPozicProtivnik41(i, 0)
                v = vPozicProtivnik41(i, 1)
                If True Then
                    ''f3_win_4_4
                    For j = 0 To vNumPozicIgrok20 - 1
                        w = vPozicIgrok20(j, 0)
                        ' Table-20 rows are joined on column 0 equal to u; each matching row
                        ' offers its column 1 as candidate k.
                        If w = u Then
                            k = vPozicIgrok20(j, 1)
                            ' A candidate flagged by fAdvantage_loss is dropped before any
                            ' table-24 row is examined.
                            If f2.fAdvantage_loss(k) = False And 2 < 3 Then
                                For j2 = 0 To vNumPozicIgrok24 - 1
                                    w = vPozicIgrok24(j2, 0)
                                    ' Table-24 rows are joined on column 0 equal to v, the second
                                    ' key from the same table-41 row, not on k.
                                    If w = v Then
                                        l = vPozicIgrok24(j2, 1)
                                        m = vPozicIgrok24(j2, 4)
                                        n2 = vPozicIgrok24(j2, 5)
                                        p1 = vPozicIgrok24(j2, 2)
                                        p2 = vPozicIgrok24(j2, 3)
                                        p = vPozicIgrok24(j2, 0)
                                        If True Then
                                            ' Direct acceptance needs l (column 1), m (column 4)
                                            ' and n2 (column 5) all clear of fAdvantage_loss; the
                                            ' table-15 search below runs only when this fails.
                                            If f2.fAdvantage_loss(l) = False And f2.fAdvantage_loss(m) = False And f2.fAdvantage_loss(n2) = False Then
                                                ' Stores k from table 20, not l from the table-24
                                                ' row that passed the test.
                                                vPozicIgrok = k
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                            ''fComboN16_4_4_2
                                            For j3 = 0 To vNumPozicIgrok15 - 1
                                                w = vPozicIgrok15(j3, 0)
                                                ' Table-15 rows are keyed by l; their columns 1 and
                                                ' 2 (n1, k0) are paired with m and n2, and columns 6
                                                ' and 7 (m1, n3) must be clear first.
                                                If w = l Then
                                                    i0 = vPozicIgrok15(j3, 0)
                                                    n1 = vPozicIgrok15(j3, 1)
                                                    k0 = vPozicIgrok15(j3, 2)
                                                    m1 = vPozicIgrok15(j3, 6)
                                                    n3 = vPozicIgrok15(j3, 7)
                                                    p0 = vPozicIgrok15(j3, 3)
                                                    If f2.fAdvantage_loss(m1) = False And f2.fAdvantage_loss(n3) = False Then
                                                        ' An OR of four AND-triples, since And binds before
                                                        ' Or. Each pairs n1 or k0 with m or n2 via fCheck_4Z
                                                        ' and requires the two remaining values to be clear
                                                        ' of fAdvantage_loss.
                                                        If f2.fCheck_4Z(n1, m) = True And f2.fAdvantage_loss(k0) = False And f2.fAdvantage_loss(n2) = False Or _
                                                        f2.fCheck_4Z(k0, m) = True And f2.fAdvantage_loss(n1) = False And f2.fAdvantage_loss(n2) = False Or _
                                                        f2.fCheck_4Z(n1, n2) = True And f2.fAdvantage_loss(k0) = False And f2.fAdvantage_loss(m) = False Or _
                                                        f2.fCheck_4Z(k0, n2) = True And f2.fAdvantage_loss(n1) = False And f2.fAdvantage_loss(m) = False Then
                                                            vPozicIgrok = k
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            Next j3

                                        End If

                                    End If


                                Next j2

                            End If
                        End If
                    Next j

                End If


            Next i


        End If

        'fF_4_4_Takeaway_Mass_Advantage_1
        If n = 1 Then
            ' Mirror of mode 2: starts from vPozicIgrok41, walks the Protivnik tables and screens
            ' with fAdvantage_prize_4Z.
            For i = 0 To vNumPozicIgrok41 - 1
                u = vPozicIgrok41(i, 0)
                v = vPozicIgrok41(i, 1)
                If True Then
                    ''f3_win_4_4
                    For j = 0 To vNumPozicProtivnik20 - 1
                        w = vPozicProtivnik20(j, 0)
                        If w = u Then
                            k = vPozicProtivnik20(j, 1)
                            ' Candidate k from vPozicProtivnik20 must be clear of
                            ' fAdvantage_prize_4Z before its linked table-24 rows are tried.
                            If f2.fAdvantage_prize_4Z(k) = False And 2 < 3 Then
                                For j2 = 0 To vNumPozicProtivnik24 - 1
                                    w = vPozicProtivnik24(j2, 0)
                                    If w = v Then
                                        l = vPozicProtivnik24(j2, 1)
                                        m = vPozicProtivnik24(j2, 4)
                                        n2 = vPozicProtivnik24(j2, 5)
                                        p1 = vPozicProtivnik24(j2, 2)
                                        p2 = vPozicProtivnik24(j2, 3)
                                        p = vPozicProtivnik24(j2, 0)
                                        If True Then
                                            ' Same three-value direct test as mode 2, using
                                            ' fAdvantage_prize_4Z on l, m and n2.
                                            If f2.fAdvantage_prize_4Z(l) = False And f2.fAdvantage_prize_4Z(m) = False And _
                                            f2.fAdvantage_prize_4Z(n2) = False Then
                                                vPozicIgrok = k
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                            ''fComboN16_4_4_2
                                            For j3 = 0 To vNumPozicProtivnik15 - 1
                                                w = vPozicProtivnik15(j3, 0)
                                                If w = l Then
                                                    i0 = vPozicProtivnik15(j3, 0)
                                                    n1 = vPozicProtivnik15(j3, 1)
                                                    k0 = vPozicProtivnik15(j3, 2)
                                                    m1 = vPozicProtivnik15(j3, 6)
                                                    n3 = vPozicProtivnik15(j3, 7)
                                                    p0 = vPozicProtivnik15(j3, 3)
                                                    If f2.fAdvantage_prize_4Z(m1) = False And f2.fAdvantage_prize_4Z(n3) = False Then
                                                        ' Same four pairings as mode 2, tested with
                                                        ' fCheck_4ZIgrok; every call in the expression is
                                                        ' evaluated.
                                                        If f2.fCheck_4ZIgrok(n1, m) = True And f2.fAdvantage_prize_4Z(k0) = False And _
                                                        f2.fAdvantage_prize_4Z(n2) = False Or _
                                                        f2.fCheck_4ZIgrok(k0, m) = True And f2.fAdvantage_prize_4Z(n1) = False And _
                                                        f2.fAdvantage_prize_4Z(n2) = False Or _
                                                        f2.fCheck_4ZIgrok(n1, n2) = True And f2.fAdvantage_prize_4Z(k0) = False And _
                                                        f2.fAdvantage_prize_4Z(m) = False Or _
                                                        f2.fCheck_4ZIgrok(k0, n2) = True And f2.fAdvantage_prize_4Z(n1) = False And _
                                                        f2.fAdvantage_prize_4Z(m) = False Then
                                                            ' The stored move is again k from table 20 of this
                                                            ' side.
                                                            vPozicIgrok = k
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            Next j3

                                        End If

                                    End If


                                Next j2

                            End If
                        End If
                    Next j

                End If


            Next i


        End If

    End Sub

    ''' <summary>
    ''' Pairs rows of table 27 that share a column-0 key and whose columns 3 and 4 differ. For each
    ''' paired row it finds a table-15 row keyed by its column 1 or 2 that shares a value with the
    ''' first row's columns 1 and 2. When the three leftover values stQueen1, stKiller1 and
    ''' stKiller2 all pass the advantage check, that table-15 key is stored.
    ''' </summary>
    Private Sub fCombo57(ByVal n As Integer)

        Dim i, j As Integer
        Dim u, v, w, x, y, z As Integer
        Dim k, l, m, n2 As Integer
        Dim p, p1, p2, p3, p4 As Integer
        Dim i0, j0, k0, p0 As Integer
        Dim k1, m1, n1, o2 As Integer
        Dim j2, u1, v1, x1, w0 As Integer
        Dim stKiller1, stKiller2 As Integer
        Dim stQueen1, stQueen2, stQueen3 As Integer


        'fN_1_2_1_0_3
        If n = 2 Then '' for myGlobalData.Igrok
            ' For each row i the key is w0, the pair (u, x) comes from columns 1 and 2, and (y, z)
            ' from columns 3 and 4.
            For i = 0 To vNumPozicIgrok27 - 1
                w0 = vPozicIgrok27(i, 0)
                u = vPozicIgrok27(i, 1)
                x = vPozicIgrok27(i, 2)
                y = vPozicIgrok27(i, 3)
                z = vPozicIgrok27(i, 4)
                If True Then
                    For j = 0 To vNumPozicIgrok27 - 1
                        w = vPozicIgrok27(j, 0)
                        ' The inner loop walks the same table and keeps rows with the same
                        ' column-0 key, so row i itself is revisited here.
                        If w = w0 Then
                            k = vPozicIgrok27(j, 0)
                            m = vPozicIgrok27(j, 1)
                            o2 = vPozicIgrok27(j, 2)
                            p = vPozicIgrok27(j, 3)
                            p1 = vPozicIgrok27(j, 4)
                            ' Columns 3 and 4 of the partner must differ from both y and z. When j
                            ' = i, p equals y and the test fails, so a row is never paired with
                            ' itself.
                            If p <> y And p <> z And p1 <> y And p1 <> z Then
                                For j2 = 0 To vNumPozicIgrok15 - 1
                                    w = vPozicIgrok15(j2, 0)
                                    ' Table-15 rows qualify when their column 0 equals either m or
                                    ' o2 of the partner row; w keeps that matched value for the
                                    ' checks below.
                                    If w = m OrElse w = o2 Then
                                        ' k is reused here and now holds the table-15 key, which
                                        ' is what gets stored on success.
                                        k = vPozicIgrok15(j2, 0)
                                        u1 = vPozicIgrok15(j2, 1)
                                        v1 = vPozicIgrok15(j2, 2)
                                        p0 = vPozicIgrok15(j2, 6)
                                        p2 = vPozicIgrok15(j2, 7)
                                        n1 = vPozicIgrok15(j2, 3)
                                        ' Column 3 of the table-15 row must differ from all four
                                        ' of p, p1, y and z. Columns 6 and 7 must be clear of
                                        ' fAdvantage_loss.
                                        If n1 <> p And n1 <> p1 And n1 <> y And n1 <> z And f2.fAdvantage_loss(p0) = False And f2.fAdvantage_loss(p2) = False Then
                                            ' k0 records whether stQueen1 was set. Because w
                                            ' already equals m or o2, one of the next two checks
                                            ' always sets k0 to 1.
                                            k0 = 0
                                            If k0 = 0 Then
                                                ' stQueen1 is the partner value that was not
                                                ' matched. If m equals o2, the first check wins and
                                                ' both give the same value.
                                                If w = m Then
                                                    stQueen1 = o2 : k0 = 1
                                                End If
                                            End If

                                            If k0 = 0 Then
                                                If w = o2 Then
                                                    stQueen1 = m : k0 = 1
                                                End If
                                            End If

                                            ' x1 records whether the table-15 pair (u1, v1) shares
                                            ' a value with (u, x). Both flags are reset for every
                                            ' table-15 row, so leftover stQueen and stKiller
                                            ' values from earlier rows are never used.
                                            x1 = 0
                                            If x1 = 0 Then
                                                ' The four checks are tried in this order, and the
                                                ' first shared value decides. For example, with u =
                                                ' 5, x = 8, u1 = 8 and v1 = 12, the second check
                                                ' matches, giving stKiller1 = 5 and stKiller2 = 12,
                                                ' the two values not shared.
                                                If u1 = u Then
                                                    stKiller1 = x : stKiller2 = v1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If u1 = x Then
                                                    stKiller1 = u : stKiller2 = v1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If v1 = u Then
                                                    stKiller1 = x : stKiller2 = u1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If v1 = x Then
                                                    stKiller1 = u : stKiller2 = u1 : x1 = 1
                                                End If
                                            End If


                                            ' Accepts only when both a queen and a killer pair
                                            ' were found and none of the three leftover values is
                                            ' flagged by fAdvantage_loss.
                                            If k0 = 1 And x1 = 1 Then
                                                If f2.fAdvantage_loss(stQueen1) = False And f2.fAdvantage_loss(stKiller1) = False And _
                                                f2.fAdvantage_loss(stKiller2) = False Then
                                                    ' The stored value is the table-15 key, which equals
                                                    ' either m or o2 of the partner row.
                                                    vPozicIgrok = k
                                                    vFlag3 = 1
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                                Next j2
                            End If
                        End If
                    Next
                End If
            Next
        End If

        If n = 1 Then '' for myGlobalData.Igrok
            ' Mirror of mode 2 over the Protivnik tables, screening with fAdvantage_prize_4Z. It
            ' uses the same self-exclusion, queen and killer logic.
            For i = 0 To vNumPozicProtivnik27 - 1
                w0 = vPozicProtivnik27(i, 0)
                u = vPozicProtivnik27(i, 1)
                x = vPozicProtivnik27(i, 2)
                y = vPozicProtivnik27(i, 3)
                z = vPozicProtivnik27(i, 4)
                If True Then
                    For j = 0 To vNumPozicProtivnik27 - 1
                        w = vPozicProtivnik27(j, 0)
                        If w = w0 Then
                            k = vPozicProtivnik27(j, 0)
                            m = vPozicProtivnik27(j, 1)
                            o2 = vPozicProtivnik27(j, 2)
                            p = vPozicProtivnik27(j, 3)
                            p1 = vPozicProtivnik27(j, 4)
                            If p <> y And p <> z And p1 <> y And p1 <> z Then
                                For j2 = 0 To vNumPozicProtivnik15 - 1
                                    w = vPozicProtivnik15(j2, 0)
                                    If w = m OrElse w = o2 Then
                                        k = vPozicProtivnik15(j2, 0)
                                        u1 = vPozicProtivnik15(j2, 1)
                                        v1 = vPozicProtivnik15(j2, 2)
                                        p0 = vPozicProtivnik15(j2, 6)
                                        p2 = vPozicProtivnik15(j2, 7)
                                        n1 = vPozicProtivnik15(j2, 3)
                                        ' As in mode 2, n1 must differ from p, p1, y and z, and
                                        ' columns 6 and 7 must be clear, here of
                                        ' fAdvantage_prize_4Z.
                                        If n1 <> p And n1 <> p1 And n1 <> y And n1 <> z And f2.fAdvantage_prize_4Z(p0) = False And f2.fAdvantage_prize_4Z(p2) = False Then
                                            k0 = 0
                                            If k0 = 0 Then
                                                If w = m Then
                                                    stQueen1 = o2 : k0 = 1
                                                End If
                                            End If

                                            If k0 = 0 Then
                                                If w = o2 Then
                                                    stQueen1 = m : k0 = 1
                                                End If
                                            End If

                                            x1 = 0
                                            If x1 = 0 Then
                                                If u1 = u Then
                                                    stKiller1 = x : stKiller2 = v1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If u1 = x Then
                                                    stKiller1 = u : stKiller2 = v1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If v1 = u Then
                                                    stKiller1 = x : stKiller2 = u1 : x1 = 1
                                                End If
                                            End If

                                            If x1 = 0 Then
                                                If v1 = x Then
                                                    stKiller1 = u : stKiller2 = u1 : x1 = 1
                                                End If
                                            End If


                                            If k0 = 1 And x1 = 1 Then
                                                ' Final acceptance needs stQueen1, stKiller1 and
                                                ' stKiller2 all clear of fAdvantage_prize_4Z.
                                                If f2.fAdvantage_prize_4Z(stQueen1) = False And f2.fAdvantage_prize_4Z(stKiller1) = False And _
                                                f2.fAdvantage_prize_4Z(stKiller2) = False Then
                                                    vPozicIgrok = k
                                                    vFlag3 = 1
                                                    Exit Sub
                                                End If
                                            End If

                                        End If
                                    End If
                                Next j2

                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes a table-24 row whose column-0 key appears in the one-dimensional table 35 and whose
    ''' column-1 value j occurs in any of the four columns of some table-30 row. If fPosRoundPos(j,
    ''' key) is True, j is stored as the move.
    ''' </summary>
    Private Sub fProtection_4_3_Mass35()
        'Protection_4_3_Mass35
        Dim i, j, h As Integer
        Dim a1 As Integer
        Dim k, l, m, n, o As Integer
        Dim p, p1, p2, p3, p4, p5, li As Integer
        Dim i1 As Integer
        ' Only columns 1 and 0 of each table-24 row take part in the decision, as j and p1.
        For li = 0 To vNumPozicProtivnik24 - 1
            j = vPozicProtivnik24(li, 1)
            l = vPozicProtivnik24(li, 4)
            m = vPozicProtivnik24(li, 5)
            n = vPozicProtivnik24(li, 2)
            o = vPozicProtivnik24(li, 3)
            p1 = vPozicProtivnik24(li, 0)
            For i = 0 To vNumPozicProtivnik35 - 1
                i1 = vPozicProtivnik35(i)
                'fProtection_6_2_34
                Dim j3 As Integer


                ' Table 35 holds single values compared with p1. If p1 appears there more than
                ' once, the table-30 scan is repeated for each copy with the same outcome.
                If i1 = p1 Then
                    For j3 = 0 To vNumPozicProtivnik30 - 1
                        k = vPozicProtivnik30(j3, 0)
                        l = vPozicProtivnik30(j3, 1)
                        m = vPozicProtivnik30(j3, 2)
                        n = vPozicProtivnik30(j3, 3)
                        ' The table-30 columns are read into l, m and n, replacing the table-24
                        ' values held in those variables. The test only asks whether j occurs
                        ' anywhere in the row.
                        If j = k OrElse j = l OrElse j = m OrElse j = n Then
                            'fP3_16
                            If f2.fPosRoundPos(j, p1) Then
                                ' The move stored is j, column 1 of the table-24 row, not its
                                ' column-0 key.
                                vPozicIgrok = j
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next j3
                End If
            Next i
        Next
    End Sub

#End Region

#Region "Privat Functions-Combo"

    ''' <summary>
    ''' Takes each Igrok table-24 row whose column-0 cell passes fCourseIsResolved and whose columns
    ''' 1, 4 and 5 pass fNotToLoseAdvantage against column 2. It then stores that cell if some
    ''' table-13 row keyed by it has five listed columns clear of fAdvantage_loss. Unlike the other
    ''' searches it has no mode and reads only Igrok tables.
    ''' </summary>
    Private Sub f3_Advantage_prize_18()
        Dim i, j As Integer
        Dim k, l, m, n, o, o1, p1, q1, li, i1 As Integer
        Dim j1, k1, k2, k3, k4, k5 As Integer
        For li = 0 To vNumPozicIgrok24 - 1
            j = vPozicIgrok24(li, 1)
            l = vPozicIgrok24(li, 4)
            m = vPozicIgrok24(li, 5)
            n = vPozicIgrok24(li, 2)
            o = vPozicIgrok24(li, 3)
            q1 = vPozicIgrok24(li, 0)
            ' All four calls must return True. Each passes column 2 (n) as the second argument
            ' with the fixed arguments -1 and 1, and And evaluates every call even after one
            ' fails.
            If f2.fCourseIsResolved(q1, 2) = True And f2.fNotToLoseAdvantage(j, n, -1, 1) = True And _
            f2.fNotToLoseAdvantage(l, n, -1, 1) = True And _
            f2.fNotToLoseAdvantage(m, n, -1, 1) = True Then
                'fA2_Prize_9
                For i1 = 0 To vNumPozicIgrok13 - 1
                    i = vPozicIgrok13(i1, 0)
                    ' Table-13 rows are joined on column 0 equal to the cell q1; several rows may
                    ' match, and each is tried in order.
                    If i = q1 Then
                        j1 = vPozicIgrok13(i1, 0)
                        k1 = vPozicIgrok13(i1, 3)
                        k2 = vPozicIgrok13(i1, 4)
                        k3 = vPozicIgrok13(i1, 5)
                        k4 = vPozicIgrok13(i1, 8)
                        k5 = vPozicIgrok13(i1, 9)
                        ' Columns 3, 4, 5, 8 and 9 of the table-13 row must all be clear of
                        ' fAdvantage_loss.
                        If f2.fAdvantage_loss(k1) = False And _
                        f2.fAdvantage_loss(k2) = False And _
                        f2.fAdvantage_loss(k3) = False And _
                        f2.fAdvantage_loss(k4) = False And _
                        f2.fAdvantage_loss(k5) = False Then
                            ' The stored move is the cell q1 itself, column 0 of the table-24 row.
                            vPozicIgrok = q1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next

    End Sub

#End Region

#Region "Privat Function-next"

#End Region

End Class

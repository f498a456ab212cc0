Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a start cell k11 from which rows of the pattern tables link cell to cell. The
    ''' chain is two table-15 rows starting at k11, a table-31 row starting at a cell of the
    ''' first row, a table-27 row starting at that same cell, and another table-15 row starting
    ''' at a cell of the table-27 row. n = 2 reads the vPozicIgrok tables and tests cells with
    ''' fAdvantage_loss. n = 1 reads the vPozicProtivnik tables and tests cells with
    ''' fAdvantage_prize_4Z. Any other n does nothing. On the first chain found, the cell goes
    ''' to vPozicIgrok, vFlag3 becomes 1 and the method returns.
    ''' </summary>
    Private Sub fCombo163(ByVal n As Integer)

        'ЧТОБЫ ИГРОК НЕ ШЕЛ S НА 1 И 8Z 2Z 4Z +1
        'ЗАПОЛНЕЮ ЭТУ ПОЗИЦИЮ 2 КАМНЯМИ

        Dim rAdvantage, rAdvantage1, rAdvantage2, rAdvantage3, rAdvantage4 As Integer
        ' i20 walks the rows of table 20, the only source of start cells. In each branch its loop
        ' is the outermost one, so one start cell k11 is searched through every deeper table
        ' before the next table-20 row is read.
        Dim i20 As Integer
        ' i15 and i152 index the first and second table-15 rows that both start at k11. i31 and
        ' i27 index tables 31 and 27, and ii152 indexes the last table-15 row. kk and jj take the
        ' cell a row did not start at when it could have started at either of two cells.
        Dim i15, i31, i27, i152, ii152, kk, jj As Integer

        ' k11 is the start cell and the only value written out on success. k12 and k13 are scratch
        ' holders for the column-0 cell of whichever row is being scanned. k13 in particular
        ' changes meaning, from the table-31 start to the table-27 start to the last table-15
        ' start, all within one pass.
        Dim k11, k12, k13 As Integer 'номер клетки
        ' k22 and k23 hold column 3 of the second and first table-15 rows. They stay fixed while
        ' every deeper loop runs, because the exclusion tests in tables 31, 27 and the last
        ' table-15 row compare against them.
        Dim k21, k22, k23 As Integer
        ' k32 keeps the start cell of the current table-31 row once k13 is reused. k41 holds
        ' column 3 of the last table-15 row and is only used in its exclusion test.
        Dim k31, k32, k41 As Integer
        ' dy21, dy22 and dy23 are reused gate results. dy21 serves the first table-15 row, dy22
        ' the second and the last table-15 rows, and dy23 the table-31 and table-27 rows. Each is
        ' assigned right before the If that reads it, so no stale value is ever tested.
        Dim dy21, dy22, dy23 As Boolean
        ' dv1 records that a row's start cell matched one of two cells and is reset before each
        ' use. dv2 only gates the table-27 scan.
        Dim dv1, dv2 As Boolean

        ' The m variables hold cells from columns 1 and 2 of a row (m33 and m23 from table 27).
        ' These are the cells through which one row links to the next: a following row starts at
        ' one of them or shares one of them.
        Dim m11, m12, m13 As Integer 'адвантаж клетки
        Dim m21, m22, m23 As Integer
        Dim m31, m32, m33 As Integer
        Dim m41, m42 As Integer
        ' The w variables hold cells from the higher columns, 6 and 7 of table 15 and 3 and 4 of
        ' tables 31 and 27. They feed the fAdvantage_loss or fAdvantage_prize_4Z tests and the
        ' inequality checks, and w31 alone also takes part in the shared-cell match.
        Dim w11, w12, w13 As Integer 'адвантаж клетки
        Dim w21, w22, w23 As Integer
        Dim w31, w32, w33 As Integer
        Dim w41, w42 As Integer

        ' a1 and a2 record whether the two cell-matching steps below found a shared cell. Each
        ' is set to 0 before its step runs.
        Dim a1, a2 As Integer


        ' When no chain is found, control falls through to End Sub and vPozicIgrok and vFlag3 keep
        ' whatever they held before the call. vFlag3 is only ever set to 1 here, so a caller can
        ' tell a hit from a miss only if vFlag3 was not already 1.
        If n = 2 Then

            ' Only the first vNumPozicIgrok20 rows are read. A count of 0 makes the loop run
            ' no times and leaves vPozicIgrok and vFlag3 untouched. Column indexes up to 5 are
            ' read, so the table needs at least six columns.
            For i20 = 0 To vNumPozicIgrok20 - 1

                ' k11 is the cell this table-20 row offers. Every later row is tied back to it,
                ' directly for the two table-15 rows and through their cells for tables 31 and 27
                ' and the last table-15 row.
                k11 = vPozicIgrok20(i20, 0)
                ' m11 is paired with k11 for fPosRoundPos and must also pass the fAdvantage_loss
                ' test. After that gate it takes no further part in the chain.
                m11 = vPozicIgrok20(i20, 1)

                k21 = vPozicIgrok20(i20, 3)
                w11 = vPozicIgrok20(i20, 4)

                k31 = vPozicIgrok20(i20, 5)

                ' A start cell is tried only when fPosRoundPos accepts the pair (k11, m11) and
                ' the column-1 cell m11 gives False from fAdvantage_loss.
                If f2.fPosRoundPos(k11, m11) = True And f2.fAdvantage_loss(m11) = False Then

                    ' Table 15 is scanned whole for rows whose column 0 equals k11, so its
                    ' rows need no ordering. Columns up to 7 are read, so it needs at least
                    ' eight columns.
                    For i15 = 0 To vNumPozicIgrok15 - 1

                        ' Only column 0 is read before the start test, so a row that starts
                        ' elsewhere costs a single array read.
                        k12 = vPozicIgrok15(i15, 0)

                        ' If no table-15 row starts at k11, this loop ends without entering the
                        ' deeper loops and the next table-20 row is tried.
                        If k12 = k11 Then 'номер клетки = номеру S под проверкой

                            ' m12 and m13 are the two cells of the first row from which the
                            ' table-31 row may start. The second row's cells are not used for that
                            ' test.
                            m12 = vPozicIgrok15(i15, 1)
                            m13 = vPozicIgrok15(i15, 2)

                            ' Columns 6 and 7 take no part in linking rows. They are only tested
                            ' with fAdvantage_loss, and a True from either drops this first row.
                            w12 = vPozicIgrok15(i15, 6)
                            w13 = vPozicIgrok15(i15, 7)

                            ' Column 3 of the first row is kept as k23. Later steps reject
                            ' rows whose column 3 or linked cells equal it.
                            k23 = vPozicIgrok15(i15, 3)

                            ' VB And does not short-circuit, so both fAdvantage_loss calls run
                            ' every time. The same holds for every And and Or test in this
                            ' method.
                            dy21 = f2.fAdvantage_loss(w12) = False And f2.fAdvantage_loss(w13) = False

                            ' A False dy21 skips the second table-15 pass and every deeper loop
                            ' for this first row, and the first-pass loop moves to its next row.
                            If dy21 = True Then

                                ' Second pass over table 15 for another row starting at k11.
                                ' Pairs are ordered, so each pair of rows is tried in both
                                ' orders and can lead to a different chain each time.
                                For i152 = 0 To vNumPozicIgrok15 - 1

                                    ' k12 can be reused because the first row's cells are already
                                    ' saved in m12, m13, w12, w13 and k23, so nothing from it is
                                    ' lost.
                                    k12 = vPozicIgrok15(i152, 0)

                                    ' Both rows must share k11 as column 0. Since a row cannot
                                    ' pair with itself, k11 needs at least two table-15 rows with
                                    ' different column-3 values before anything deeper runs.
                                    If k12 = k11 Then ' s - s 4z 8z 2z +1

                                        ' m21 and m22 are the second row's cells. The table-31 row
                                        ' must share one of them, but that match is tested only at
                                        ' the very bottom, after tables 27 and the last table-15
                                        ' row have been linked.
                                        m21 = vPozicIgrok15(i152, 1)
                                        m22 = vPozicIgrok15(i152, 2)

                                        ' As with the first row, these two cells are only tested
                                        ' with fAdvantage_loss and never used to link rows.
                                        w21 = vPozicIgrok15(i152, 6)
                                        w22 = vPozicIgrok15(i152, 7)

                                        ' k22 is compared with k23 at once. Later it is compared
                                        ' with w32 and with the table-27 cells w33 and w23.
                                        k22 = vPozicIgrok15(i152, 3)

                                        ' Requiring k22 <> k23 rejects pairing a row with
                                        ' itself. It also rejects two rows that share the same
                                        ' column 3.
                                        dy22 = k22 <> k23 And f2.fAdvantage_loss(w21) = False And f2.fAdvantage_loss(w22) = False

                                        ' When dy22 is False, the next second-row candidate is
                                        ' tried while the first row stays fixed.
                                        If dy22 = True Then

                                            ' The loops nest six deep over tables 20, 15, 15,
                                            ' 31, 27 and 15. The work grows with the product of
                                            ' their row counts, and only a hit cuts it short.
                                            For i31 = 0 To vNumPozicIgrok31 - 1

                                                ' The start test below uses the first row's cells
                                                ' m12 and m13, not the second row's cells.
                                                k13 = vPozicIgrok31(i31, 0)

                                                ' The table-31 row must start at one of the two
                                                ' cells m12, m13 of the first table-15 row.
                                                If k13 = m12 Or k13 = m13 Then ' номер 4z 8z 2z +1 - один из номеров e5 или f6 в  массиве скеме 31 и 152

                                                    ' k13 is overwritten by the table-27 and later
                                                    ' table-15 scans inside this same iteration. The
                                                    ' table-31 start cell is therefore kept in k32 for
                                                    ' the match against table 27.
                                                    k32 = vPozicIgrok31(i31, 0)
                                                    ' m31 and m32, together with w31 from column 3, are
                                                    ' the three table-31 cells searched for one shared
                                                    ' with the second table-15 row.
                                                    m31 = vPozicIgrok31(i31, 1)
                                                    m32 = vPozicIgrok31(i31, 2)

                                                    ' w32 from column 4 never links. It is kept apart
                                                    ' from k23 and k22 here, from w33 and w23 in the
                                                    ' table-27 step, and from k41 in the last row.
                                                    w31 = vPozicIgrok31(i31, 3)
                                                    w32 = vPozicIgrok31(i31, 4)

                                                    ' Column 4 of the table-31 row must not equal column
                                                    ' 3 of either table-15 row.
                                                    dy23 = w32 <> k23 And w32 <> k22

                                                    ' Example: k23 = 5, k22 = 9, w32 = 9 gives dy23 =
                                                    ' False, and this table-31 row is skipped.
                                                    If dy23 = True Then

                                                        ' The reset is needed because dv1 may still be True
                                                        ' from an earlier table-31 row or from the last-row
                                                        ' step of an earlier pass.
                                                        dv1 = False

                                                        ' The outer test already required k13 to equal m12
                                                        ' or m13, and k13 is unchanged since then. One of
                                                        ' these two tests therefore always matches, and dv1
                                                        ' ends True.
                                                        If dv1 = False Then 'e5-f6  e5 ---------------------------
                                                            If k13 = m12 Then

                                                                ' kk takes the first-row cell the table-31 row did
                                                                ' not start at. With m12 = 4, m13 = 6 and k13 = 4,
                                                                ' kk is 6.
                                                                kk = m13

                                                                dv1 = True

                                                            End If
                                                        End If

                                                        ' When m12 equals m13, the first test has already
                                                        ' set dv1 and this one is skipped. kk then equals
                                                        ' that shared value either way.
                                                        If dv1 = False Then 'e5-f6 f6 ---------------------------
                                                            If k13 = m13 Then

                                                                kk = m12

                                                                dv1 = True

                                                            End If

                                                        End If

                                                        If dv1 = True Then

                                                            ' dv2 is set True just before it is tested, so the
                                                            ' table-27 scan runs whenever dv1 is True.
                                                            dv2 = True

                                                            If dv2 = True Then

                                                                ' Table 27 is scanned whole for each accepted
                                                                ' table-31 row. Its row order decides which table-27
                                                                ' row reaches the last step first.
                                                                For i27 = 0 To vNumPozicIgrok27 - 1

                                                                    ' Overwriting k13 here is why the table-31 start
                                                                    ' cell was copied to k32 before this loop.
                                                                    k13 = vPozicIgrok27(i27, 0)

                                                                    ' Only table-27 rows that start at the same cell as
                                                                    ' the table-31 row go on. Columns 0 to 4 of table 27
                                                                    ' are read.
                                                                    If k13 = k32 Then ' номер 4z 8z 2z +1 - e4

                                                                        ' m33 and m23 are the two cells from which the last
                                                                        ' table-15 row may start. Whichever one it starts
                                                                        ' at, the other becomes jj.
                                                                        m33 = vPozicIgrok27(i27, 1)
                                                                        m23 = vPozicIgrok27(i27, 2)

                                                                        ' w33 and w23 only serve as exclusions, here against
                                                                        ' k23, k22 and w32, and later against the last row's
                                                                        ' k41.
                                                                        w33 = vPozicIgrok27(i27, 3)
                                                                        w23 = vPozicIgrok27(i27, 4)

                                                                        ' Both table-27 cells from columns 3 and 4 must
                                                                        ' differ from k23, k22 and w32.
                                                                        dy23 = w33 <> k23 And w23 <> k23 And w33 <> k22 And _
                                                                            w23 <> k22 And w33 <> w32 And w23 <> w32

                                                                        ' Example: k23 = 5, k22 = 9, w32 = 12, w33 = 14, w23
                                                                        ' = 9 fails at w23 <> k22, so this table-27 row is
                                                                        ' skipped.
                                                                        If dy23 = True Then ' e7-f5

                                                                            ' Unlike the first two table-15 passes, this one
                                                                            ' does not look for rows starting at k11. It follows
                                                                            ' the chain onward from the table-27 row.
                                                                            For ii152 = 0 To vNumPozicIgrok15 - 1

                                                                                ' k13 now means the start cell of the candidate last
                                                                                ' row, and the jj tests below read it.
                                                                                k13 = vPozicIgrok15(ii152, 0)

                                                                                ' The last table-15 row must start at either
                                                                                ' table-27 cell, m33 or m23.
                                                                                If k13 = m33 Or k13 = m23 Then ' номер 4z 8z 2z +1 =e7 или f5

                                                                                    ' m41 and m42 are the last row's cells. One of them
                                                                                    ' must equal rAdvantage2 or rAdvantage3, the two
                                                                                    ' table-31 cells left over after the shared-cell
                                                                                    ' match.
                                                                                    m41 = vPozicIgrok15(ii152, 1)
                                                                                    m42 = vPozicIgrok15(ii152, 2)

                                                                                    ' The last row's columns 6 and 7 are tested the same
                                                                                    ' way as those of the first two rows.
                                                                                    w41 = vPozicIgrok15(ii152, 6)
                                                                                    w42 = vPozicIgrok15(ii152, 7)

                                                                                    ' k41 is checked against four earlier cells in the
                                                                                    ' test below.
                                                                                    k41 = vPozicIgrok15(ii152, 3)

                                                                                    ' Its column 3 must differ from k23, w32, w33 and
                                                                                    ' w23. Its column 6 and 7 cells must both give False
                                                                                    ' from fAdvantage_loss.
                                                                                    dy22 = k41 <> k23 And k41 <> w32 And k41 <> w33 And k41 <> w23 And _
                                                                                        f2.fAdvantage_loss(w41) = False And f2.fAdvantage_loss(w42) = False

                                                                                    ' A False dy22 moves on to the next table-15 row
                                                                                    ' while the table-27 row stays fixed.
                                                                                    If dy22 = True Then

                                                                                        ' dv1 is shared with the earlier table-31 step and
                                                                                        ' is still True from there. Without this reset both
                                                                                        ' tests below would be skipped, and jj would keep
                                                                                        ' the value from a previous row.
                                                                                        dv1 = False

                                                                                        ' jj becomes the table-27 cell the row did not start
                                                                                        ' at. For example, with m33 = 7, m23 = 9 and a row
                                                                                        ' starting at 7, jj is 9. If m33 equals m23, the
                                                                                        ' first test wins.
                                                                                        If dv1 = False Then ' если e7 - f5 f5
                                                                                            ' The outer start test guarantees that k13 equals
                                                                                            ' m33 or m23. One of these two tests therefore
                                                                                            ' always matches, so jj is always set from the
                                                                                            ' current row.
                                                                                            If k13 = m33 Then

                                                                                                jj = m23

                                                                                                dv1 = True

                                                                                            End If
                                                                                        End If

                                                                                        ' If m33 = m23 = k13, this test is skipped and jj is
                                                                                        ' that same cell. For example, m33 = m23 = 7 gives
                                                                                        ' jj = 7.
                                                                                        If dv1 = False Then ' если e7 - f5 e7

                                                                                            If k13 = m23 Then

                                                                                                jj = m33

                                                                                                dv1 = True

                                                                                            End If
                                                                                        End If

                                                                                        ' From here on, each failed test falls through to
                                                                                        ' the next last-row candidate in table 15, and the
                                                                                        ' table-27 and earlier rows stay as they are.
                                                                                        If dv1 = True Then

                                                                                            ' The table-27 cell the last row did not start at
                                                                                            ' must give False from fAdvantage_loss.
                                                                                            If f2.fAdvantage_loss(jj) = False Then
                                                                                                ' a1 and the rAdvantage values live across all loop
                                                                                                ' passes. Resetting a1 here stops a 1 from an
                                                                                                ' earlier candidate from skipping the tests and
                                                                                                ' reusing its old cells.
                                                                                                a1 = 0

                                                                                                ' Finds the first cell shared by the table-31 row
                                                                                                ' (m31, m32, w31) and the second table-15 row (m21,
                                                                                                ' m22), testing in this order. rAdvantage1 gets the
                                                                                                ' table-15 cell not shared. rAdvantage2 and
                                                                                                ' rAdvantage3 get the two table-31 cells not shared.
                                                                                                ' Example: m21 = 10, m22 = 11, m31 = 11, m32 = 12,
                                                                                                ' w31 = 13. The first test fails and the second
                                                                                                ' matches, giving rAdvantage1 = 10, rAdvantage2 =
                                                                                                ' 12, rAdvantage3 = 13. With no shared cell, a1
                                                                                                ' stays 0 and the candidate is dropped.
                                                                                                If a1 = 0 Then
                                                                                                    ' Each of the six tests is guarded by a1 = 0, so the
                                                                                                    ' first shared cell found stops the rest. With m31 =
                                                                                                    ' m21 and also w31 = m22, only the first pairing is
                                                                                                    ' used.
                                                                                                    If m31 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m32
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If a1 = 0 Then
                                                                                                    ' This compares the same table-31 cell m31 with the
                                                                                                    ' other second-row cell m22. rAdvantage2 and
                                                                                                    ' rAdvantage3 come out the same as in the first
                                                                                                    ' case.
                                                                                                    If m31 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m32
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If a1 = 0 Then
                                                                                                    ' Here m32 is the shared candidate, so m31 moves
                                                                                                    ' into rAdvantage2 while w31 stays in rAdvantage3.
                                                                                                    If m32 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If a1 = 0 Then
                                                                                                    If m32 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If a1 = 0 Then
                                                                                                    ' When w31 is the shared cell, the two table-31
                                                                                                    ' cells from columns 1 and 2, m31 and m32, become
                                                                                                    ' rAdvantage2 and rAdvantage3.
                                                                                                    If w31 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = m32

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If a1 = 0 Then
                                                                                                    ' This is the last of the six tests. If it fails
                                                                                                    ' too, a1 stays 0 and nothing further runs for this
                                                                                                    ' last-row candidate.
                                                                                                    If w31 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = m32

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' rAdvantage1 to rAdvantage3 hold values from this
                                                                                                ' pass only when a1 is 1. Otherwise they still hold
                                                                                                ' values from an earlier pass, and this test keeps
                                                                                                ' them from being read.
                                                                                                If a1 = 1 Then

                                                                                                    ' The unshared table-15 cell must give False from
                                                                                                    ' fAdvantage_loss before the last row is linked.
                                                                                                    If f2.fAdvantage_loss(rAdvantage1) = False Then
                                                                                                        ' a2 is reset for the same reason as a1.
                                                                                                        a2 = 0
                                                                                                        ' Links the last table-15 row (m41, m42) to
                                                                                                        ' rAdvantage2 or rAdvantage3, first match winning.
                                                                                                        ' rAdvantage becomes the one of that pair not
                                                                                                        ' linked, and rAdvantage4 the other cell of the last
                                                                                                        ' row. Continuing the example: rAdvantage2 = 12,
                                                                                                        ' rAdvantage3 = 13, m41 = 13, m42 = 20. The second
                                                                                                        ' test matches, giving rAdvantage = 12 and
                                                                                                        ' rAdvantage4 = 20. With no link, a2 stays 0 and
                                                                                                        ' nothing is chosen.
                                                                                                        If a2 = 0 Then

                                                                                                            ' The link tests try m41 before m42, and rAdvantage2
                                                                                                            ' before rAdvantage3. With rAdvantage2 = 12,
                                                                                                            ' rAdvantage3 = 13, m41 = 12 and m42 = 13, the first
                                                                                                            ' test decides and gives rAdvantage = 13 and
                                                                                                            ' rAdvantage4 = 13.
                                                                                                            If m41 = rAdvantage2 Then

                                                                                                                rAdvantage = rAdvantage3
                                                                                                                rAdvantage4 = m42

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If a2 = 0 Then

                                                                                                            If m41 = rAdvantage3 Then

                                                                                                                rAdvantage = rAdvantage2
                                                                                                                rAdvantage4 = m42

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If a2 = 0 Then

                                                                                                            ' When only m42 links, rAdvantage4 takes m41, the
                                                                                                            ' last row's other cell.
                                                                                                            If m42 = rAdvantage2 Then

                                                                                                                rAdvantage = rAdvantage3
                                                                                                                rAdvantage4 = m41

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If a2 = 0 Then

                                                                                                            If m42 = rAdvantage3 Then

                                                                                                                rAdvantage = rAdvantage2
                                                                                                                rAdvantage4 = m41

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' a2 = 1 means rAdvantage and rAdvantage4 were set
                                                                                                        ' in this pass and are not left over from an earlier
                                                                                                        ' one.
                                                                                                        If a2 = 1 Then
                                                                                                            ' Both cells left at the ends of the chain must give
                                                                                                            ' False from fAdvantage_loss.
                                                                                                            If f2.fAdvantage_loss(rAdvantage) = False And _
                                                                                                                f2.fAdvantage_loss(rAdvantage4) = False Then

                                                                                                                ' fCourseIsResolved_2 must accept k11 for n. When
                                                                                                                ' Igrok is "+", fCheck_DangerousCagesAtDagger(k11)
                                                                                                                ' must also be False. When Igrok is "0", that result
                                                                                                                ' is ignored, though the call still runs because And
                                                                                                                ' and Or do not short-circuit. Any other Igrok value
                                                                                                                ' rejects every cell.
                                                                                                                If f2.fCourseIsResolved_2(k11, n) = True And _
                                                                                                                                ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(k11) = False) Or _
                                                                                                                                Igrok = "0") Then

                                                                                                                    ' Both branches write the chosen cell to this same
                                                                                                                    ' vPozicIgrok.
                                                                                                                    vPozicIgrok = k11
                                                                                                                    ' Besides vPozicIgrok and vFlag3, this method writes
                                                                                                                    ' no field, and every table is only read here.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Leaving here ends every loop at once, so the first
                                                                                                                    ' chain found in table row order wins. Reordering
                                                                                                                    ' any table can change the chosen cell.
                                                                                                                    Exit Sub
                                                                                                                End If

                                                                                                            End If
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

                                                                Next

                                                            End If

                                                        End If

                                                    End If

                                                End If
                                            Next

                                        End If

                                    End If ' s - s 4z 8z 2z +1

                                Next

                            End If

                        End If ' номер клетки = номеру s под проверкой

                    Next

                End If

            Next

        End If


        ' Runs the same search over the vPozicProtivnik tables with fAdvantage_prize_4Z in
        ' place of fAdvantage_loss. The notes above on columns, resets and match order apply
        ' here too.
        If n = 1 Then

            ' A zero vNumPozicProtivnik20 leaves vPozicIgrok and vFlag3 untouched.
            For i20 = 0 To vNumPozicProtivnik20 - 1

                ' The table-20 layout is read as in the other branch: start cell in column 0, its
                ' paired cell in column 1.
                k11 = vPozicProtivnik20(i20, 0)
                ' m11 goes to fPosRoundPos with k11 and must then give False from
                ' fAdvantage_prize_4Z. It is not used after that gate.
                m11 = vPozicProtivnik20(i20, 1)

                k21 = vPozicProtivnik20(i20, 3)
                w11 = vPozicProtivnik20(i20, 4)

                k31 = vPozicProtivnik20(i20, 5)

                ' From here on, m11 and every later cell are tested with fAdvantage_prize_4Z.
                If f2.fPosRoundPos(k11, m11) = True And f2.fAdvantage_prize_4Z(m11) = False Then

                    ' Each loop in this branch is bounded by its own vNumPozicProtivnik count, so
                    ' the row counts of the vPozicIgrok tables have no effect here.
                    For i15 = 0 To vNumPozicProtivnik15 - 1

                        ' As in the first branch, k12 holds column 0 only long enough for the
                        ' start test.
                        k12 = vPozicProtivnik15(i15, 0)

                        If k12 = k11 Then

                            ' m12 and m13 again become the only cells from which the table-31 row
                            ' may start.
                            m12 = vPozicProtivnik15(i15, 1)
                            m13 = vPozicProtivnik15(i15, 2)

                            ' These two cells are only tested with fAdvantage_prize_4Z and never
                            ' used to link rows.
                            w12 = vPozicProtivnik15(i15, 6)
                            w13 = vPozicProtivnik15(i15, 7)

                            ' k23 stays fixed for the whole chain built from this first row and is
                            ' checked against k22, w32, w33, w23 and k41.
                            k23 = vPozicProtivnik15(i15, 3)

                            ' If fAdvantage_prize_4Z(w12) is True, dy21 is False and this first
                            ' row is dropped, though the call for w13 still runs.
                            dy21 = f2.fAdvantage_prize_4Z(w12) = False And f2.fAdvantage_prize_4Z(w13) = False

                            If dy21 = True Then

                                ' Pairing runs over the same table again. With 3 rows starting at
                                ' k11 there are 9 ordered pairs, and the 3 self-pairs always fail
                                ' the column-3 test, so at most 6 pairs go deeper.
                                For i152 = 0 To vNumPozicProtivnik15 - 1

                                    k12 = vPozicProtivnik15(i152, 0)

                                    ' Only rows that start at k11, like the first row, can be the
                                    ' second row.
                                    If k12 = k11 Then

                                        ' m21 and m22 are used only at the bottom, in the
                                        ' shared-cell match against the table-31 row.
                                        m21 = vPozicProtivnik15(i152, 1)
                                        m22 = vPozicProtivnik15(i152, 2)

                                        ' As in the first pass, columns 6 and 7 are only tested
                                        ' here.
                                        w21 = vPozicProtivnik15(i152, 6)
                                        w22 = vPozicProtivnik15(i152, 7)

                                        ' k22 comes into the exclusion tests for the table-31 and
                                        ' table-27 rows.
                                        k22 = vPozicProtivnik15(i152, 3)

                                        ' With two rows at k11 whose column 3 are both 8, dy22 is
                                        ' False for every pairing of them.
                                        dy22 = k22 <> k23 And f2.fAdvantage_prize_4Z(w21) = False And f2.fAdvantage_prize_4Z(w22) = False

                                        If dy22 = True Then

                                            ' The table-31 start test depends only on the first
                                            ' row's m12 and m13. The second row enters only at the
                                            ' shared-cell match much deeper in.
                                            For i31 = 0 To vNumPozicProtivnik31 - 1

                                                k13 = vPozicProtivnik31(i31, 0)

                                                ' With m12 = 4 and m13 = 6, only table-31 rows
                                                ' starting at 4 or 6 go further.
                                                If k13 = m12 Or k13 = m13 Then

                                                    ' k32 copies column 0 because k13 is overwritten by
                                                    ' the table-27 and last table-15 scans.
                                                    k32 = vPozicProtivnik31(i31, 0)
                                                    ' m31 and m32 are two of the three cells tried in
                                                    ' the shared-cell match.
                                                    m31 = vPozicProtivnik31(i31, 1)
                                                    m32 = vPozicProtivnik31(i31, 2)

                                                    ' w31 is the third cell of that match. w32 is used
                                                    ' only in inequality tests.
                                                    w31 = vPozicProtivnik31(i31, 3)
                                                    w32 = vPozicProtivnik31(i31, 4)

                                                    ' w32 must differ from column 3 of both table-15
                                                    ' rows, or this table-31 row is skipped.
                                                    dy23 = w32 <> k23 And w32 <> k22

                                                    If dy23 = True Then

                                                        ' dv1 may still be True from an earlier pass, so it
                                                        ' is cleared before the two start tests.
                                                        dv1 = False

                                                        ' The start test above guarantees that one of these
                                                        ' two tests matches, so dv1 always ends True here.
                                                        If dv1 = False Then 'e5-f6  e5 ---------------------------
                                                            If k13 = m12 Then

                                                                ' kk takes the first-row cell the table-31 row did
                                                                ' not start at.
                                                                kk = m13

                                                                dv1 = True

                                                            End If
                                                        End If

                                                        ' This runs only when the table-31 row did not start
                                                        ' at m12.
                                                        If dv1 = False Then 'e5-f6 f6 ---------------------------
                                                            If k13 = m13 Then

                                                                kk = m12

                                                                dv1 = True

                                                            End If

                                                        End If

                                                        If dv1 = True Then

                                                            ' dv2 is True whenever this point is reached, so the
                                                            ' table-27 scan always runs after dv1 is set.
                                                            dv2 = True

                                                            If dv2 = True Then

                                                                ' Table 27 is scanned whole for each accepted
                                                                ' table-31 row, and its row order decides which
                                                                ' candidate reaches the last step first.
                                                                For i27 = 0 To vNumPozicProtivnik27 - 1

                                                                    ' Overwriting k13 here is the reason k32 was saved
                                                                    ' above.
                                                                    k13 = vPozicProtivnik27(i27, 0)

                                                                    ' Here too the table-27 row must start where the
                                                                    ' table-31 row starts, at k32, not at one of its
                                                                    ' cells.
                                                                    If k13 = k32 Then

                                                                        ' m33 and m23 are the cells the last table-15 row
                                                                        ' may start from.
                                                                        m33 = vPozicProtivnik27(i27, 1)
                                                                        m23 = vPozicProtivnik27(i27, 2)

                                                                        ' w33 and w23 are used only in inequality tests,
                                                                        ' here and against k41.
                                                                        w33 = vPozicProtivnik27(i27, 3)
                                                                        w23 = vPozicProtivnik27(i27, 4)

                                                                        ' The six inequalities keep both table-27 cells from
                                                                        ' columns 3 and 4 apart from three earlier cells:
                                                                        ' k23, k22 and w32.
                                                                        dy23 = w33 <> k23 And w23 <> k23 And w33 <> k22 And _
                                                                            w23 <> k22 And w33 <> w32 And w23 <> w32

                                                                        ' A False dy23 tries the next table-27 row with the
                                                                        ' same table-31 row.
                                                                        If dy23 = True Then

                                                                            ' This last table-15 pass follows the chain from the
                                                                            ' table-27 row and does not require a start at k11.
                                                                            For ii152 = 0 To vNumPozicProtivnik15 - 1

                                                                                ' k13 now holds the start cell of the candidate last
                                                                                ' row, and the jj tests below read it.
                                                                                k13 = vPozicProtivnik15(ii152, 0)

                                                                                ' With m33 = 7 and m23 = 9, only rows starting at 7
                                                                                ' or 9 are considered.
                                                                                If k13 = m33 Or k13 = m23 Then

                                                                                    ' m41 and m42 are matched later against rAdvantage2
                                                                                    ' and rAdvantage3.
                                                                                    m41 = vPozicProtivnik15(ii152, 1)
                                                                                    m42 = vPozicProtivnik15(ii152, 2)

                                                                                    ' These last-row cells are tested with
                                                                                    ' fAdvantage_prize_4Z in the gate below.
                                                                                    w41 = vPozicProtivnik15(ii152, 6)
                                                                                    w42 = vPozicProtivnik15(ii152, 7)

                                                                                    ' k41 is column 3 of the last row and is only used
                                                                                    ' in the exclusion test.
                                                                                    k41 = vPozicProtivnik15(ii152, 3)

                                                                                    ' k41 must differ from four cells. For example, k41
                                                                                    ' = 14 with w33 = 14 rejects the row whatever the
                                                                                    ' two fAdvantage_prize_4Z results are, though both
                                                                                    ' calls still run.
                                                                                    dy22 = k41 <> k23 And k41 <> w32 And k41 <> w33 And k41 <> w23 And _
                                                                                    f2.fAdvantage_prize_4Z(w41) = False And f2.fAdvantage_prize_4Z(w42) = False

                                                                                    ' A False dy22 moves on to the next table-15 row
                                                                                    ' while the table-27 row stays fixed.
                                                                                    If dy22 = True Then

                                                                                        ' The reset is needed because dv1 is still True from
                                                                                        ' the table-31 step of this same pass.
                                                                                        dv1 = False

                                                                                        ' With m33 = 7, m23 = 9 and a row starting at 7, jj
                                                                                        ' becomes 9.
                                                                                        If dv1 = False Then ' если e7 - f5 f5
                                                                                            If k13 = m33 Then

                                                                                                jj = m23

                                                                                                dv1 = True

                                                                                            End If
                                                                                        End If

                                                                                        ' This runs only when the row did not start at m33.
                                                                                        ' If m33 equals m23, it is skipped.
                                                                                        If dv1 = False Then ' если e7 - f5 e7

                                                                                            If k13 = m23 Then

                                                                                                jj = m33

                                                                                                dv1 = True

                                                                                            End If
                                                                                        End If

                                                                                        ' dv1 is True here, because the start test above
                                                                                        ' guarantees one of the two matches.
                                                                                        If dv1 = True Then

                                                                                            ' The table-27 cell the last row did not start at
                                                                                            ' must give False from fAdvantage_prize_4Z.
                                                                                            If f2.fAdvantage_prize_4Z(jj) = False Then
                                                                                                ' Clearing a1 stops a 1 left from an earlier pass
                                                                                                ' from skipping the shared-cell tests and reusing
                                                                                                ' old values.
                                                                                                a1 = 0

                                                                                                ' The same six tests, in the same order, find the
                                                                                                ' first cell shared by the table-31 row and the
                                                                                                ' second table-15 row.
                                                                                                If a1 = 0 Then
                                                                                                    If m31 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m32
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' This compares m31 with the other second-row cell,
                                                                                                ' m22.
                                                                                                If a1 = 0 Then
                                                                                                    If m31 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m32
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Here m32 is the shared candidate, so m31 moves
                                                                                                ' into rAdvantage2.
                                                                                                If a1 = 0 Then
                                                                                                    If m32 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Again m32 is the candidate, this time against m22,
                                                                                                ' and rAdvantage1 then takes m21.
                                                                                                If a1 = 0 Then
                                                                                                    If m32 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = w31

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' When w31 is shared, m31 and m32 become the two
                                                                                                ' leftover table-31 cells.
                                                                                                If a1 = 0 Then
                                                                                                    If w31 = m21 Then

                                                                                                        rAdvantage1 = m22
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = m32

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' If this last test fails too, a1 stays 0 and the
                                                                                                ' candidate is dropped.
                                                                                                If a1 = 0 Then
                                                                                                    If w31 = m22 Then

                                                                                                        rAdvantage1 = m21
                                                                                                        rAdvantage2 = m31
                                                                                                        rAdvantage3 = m32

                                                                                                        a1 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' rAdvantage1 to rAdvantage3 are read only when this
                                                                                                ' pass set them.
                                                                                                If a1 = 1 Then

                                                                                                    ' The unshared table-15 cell must give False from
                                                                                                    ' fAdvantage_prize_4Z before the last row is linked.
                                                                                                    If f2.fAdvantage_prize_4Z(rAdvantage1) = False Then
                                                                                                        ' Clearing a2 stops a 1 from an earlier pass from
                                                                                                        ' reusing old rAdvantage and rAdvantage4 values.
                                                                                                        a2 = 0
                                                                                                        If a2 = 0 Then

                                                                                                            ' m41 is tried against rAdvantage2 first. A match
                                                                                                            ' makes rAdvantage3 the unlinked table-31 cell.
                                                                                                            If m41 = rAdvantage2 Then

                                                                                                                rAdvantage = rAdvantage3

                                                                                                                rAdvantage4 = m42
                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' This runs only if m41 did not equal rAdvantage2.
                                                                                                        If a2 = 0 Then

                                                                                                            If m41 = rAdvantage3 Then

                                                                                                                rAdvantage = rAdvantage2
                                                                                                                rAdvantage4 = m42

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' When only m42 links, rAdvantage4 takes m41.
                                                                                                        If a2 = 0 Then

                                                                                                            If m42 = rAdvantage2 Then

                                                                                                                rAdvantage = rAdvantage3
                                                                                                                rAdvantage4 = m41

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' If none of the four link tests matches, a2 stays 0
                                                                                                        ' and this last-row candidate is dropped.
                                                                                                        If a2 = 0 Then

                                                                                                            If m42 = rAdvantage3 Then

                                                                                                                rAdvantage = rAdvantage2
                                                                                                                rAdvantage4 = m41

                                                                                                                a2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' a2 = 1 means rAdvantage and rAdvantage4 come from
                                                                                                        ' this pass.
                                                                                                        If a2 = 1 Then
                                                                                                            ' A True from either end cell drops this chain, and
                                                                                                            ' the scan of the last table-15 row goes on.
                                                                                                            If f2.fAdvantage_prize_4Z(rAdvantage) = False And _
                                                                                                                f2.fAdvantage_prize_4Z(rAdvantage4) = False Then

                                                                                                                ' Unlike the search over the vPozicIgrok tables,
                                                                                                                ' fCourseIsResolved_2 must accept k11 both with n
                                                                                                                ' (here 1) and with 2.
                                                                                                                If f2.fCourseIsResolved_2(k11, n) = True And _
                                                                                                                            f2.fCourseIsResolved_2(k11, 2) = True And _
                                                                                                                            ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(k11) = False) Or _
                                                                                                                            Igrok = "0") Then

                                                                                                                    ' Reaching here means every test in all six loops
                                                                                                                    ' has passed for the current rows.
                                                                                                                    vPozicIgrok = k11
                                                                                                                    ' vFlag3 is set to 1 only on a hit. A miss leaves it
                                                                                                                    ' unchanged.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Exit Sub here ends the search at the first chain
                                                                                                                    ' found in Protivnik table order. Falling out of all
                                                                                                                    ' the loops without a hit reaches End Sub with
                                                                                                                    ' nothing written.
                                                                                                                    Exit Sub
                                                                                                                End If

                                                                                                            End If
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

                    Next

                End If

            Next

        End If

    End Sub


End Class

' Move-selection routines that scan shared position tables (the vPozicIgrokNN and
' vPozicProtivnikNN arrays with their vNumPozic counters) for combinations of related rows, joined
' by matching the column 0 cell of one table against a cell of another. Candidate cells are
' filtered through predicates on f2, mainly fAdvantage_loss for the player side and
' fAdvantage_prize_4Z for the opponent side. Most routines report a result by writing a cell into
' vPozicIgrok, setting vFlag3 to 1 and returning at once, so the first match in loop order wins.
' f33_K3_Advantage_prize keeps the best-scoring candidate instead. f2F_3Z reports nothing directly
' and only appends matches to the 56 lists through fIfMass_56, without clearing them first.
Partial Public Class myPriv1
    ''' <summary>
    ''' Appends cell k1 to one of two side-specific lists: n = 1 writes to vPozicProtivnik56 and n =
    ''' 2 writes to vPozicIgrok56. Any other n stores nothing. The current counter is the write
    ''' index and is incremented afterwards. So two calls with n = 2 on an empty list fill entries 0
    ''' and 1 and leave vNumPozicIgrok56 at 2.
    ''' </summary>
    Private Sub fIfMass_56(ByVal k1 As Integer, ByVal n As Integer)
        '   n=1 Protivniki
        If vNumPozicIgrok56 > BLOCK_SIZE Then GoTo 10
        ' Both counters are checked before either append. Once either list has passed BLOCK_SIZE,
        ' calls are ignored for both sides, not just the full one. The test is strictly greater,
        ' so a counter equal to BLOCK_SIZE still allows a write at that index.
        If vNumPozicProtivnik56 > BLOCK_SIZE Then GoTo 10
        If n = 1 Then
            vPozicProtivnik56(vNumPozicProtivnik56) = k1
            vNumPozicProtivnik56 = vNumPozicProtivnik56 + 1
        End If
        If n = 2 Then
            vPozicIgrok56(vNumPozicIgrok56) = k1
            vNumPozicIgrok56 = vNumPozicIgrok56 + 1
        End If
10:
    End Sub
    ''' <summary>
    ''' Joins each 53-table row to every 27-table row with the same column 0 cell, once over the
    ''' player tables and once over the opponent tables. When the 53 row's column 1 cell (m) equals
    ''' column 1 or column 2 of that 27 row, the other of those two cells becomes j0. If the side's
    ''' f2 predicate rejects j0, the shared key s2 and then m are appended through fIfMass_56.
    ''' Nothing is returned, and vPozicIgrok and vFlag3 are left as they are.
    ''' </summary>
    Private Sub f2F_3Z()
        'f2 + F + 3Z 
        Dim k, a, m, i2, a1, e0, k1, j4, b3, f4, kp, c3, d3, e3, p2 As Integer
        Dim j0, s8, s2 As Integer
        '===================================================================

        For a = 0 To vNumPozicIgrok53 - 1
            s2 = vPozicIgrok53(a, 0)
            m = vPozicIgrok53(a, 1) 'f2
            j4 = vPozicIgrok53(a, 2)  'c-ce. Четверка
            k1 = vPozicIgrok53(a, 3) 'n-e. 
            ' The whole 27 table is rescanned for every 53 row, so the work grows with the product
            ' of the two counts.
            For f4 = 0 To vNumPozicIgrok27 - 1
                p2 = vPozicIgrok27(f4, 0)
                ' Acts as an equality join: only 27 rows keyed by the same cell as the 53 row go
                ' further.
                Select Case p2
                    Case s2
                        k = vPozicIgrok27(f4, 0)
                        s8 = vPozicIgrok27(f4, 1)
                        c3 = vPozicIgrok27(f4, 2)
                        d3 = vPozicIgrok27(f4, 3)
                        e3 = vPozicIgrok27(f4, 4)
                        Select Case True
                            Case True
                                ' vFlagB is reset for each joined 27 row. The two blocks below
                                ' make an either-or pick, and the first block wins if m equals
                                ' both s8 and c3. Example: s8 = 12, c3 = 40, m = 12 gives j0 = 40,
                                ' and the second block is skipped because vFlagB is already 1.
                                vFlagB = 0
                                Select Case vFlagB
                                    Case 0
                                        Select Case m
                                            Case s8
                                                j0 = c3
                                                vFlagB = 1
                                        End Select
                                End Select
                                Select Case vFlagB
                                    Case 0
                                        Select Case m
                                            Case c3
                                                j0 = s8
                                                vFlagB = 1
                                        End Select
                                End Select
                                ' j0 is meaningful only when m matched one of the two cells;
                                ' otherwise this 27 row adds nothing. Every qualifying row appends
                                ' two entries, so the same cell can appear many times when several
                                ' rows match.
                                Select Case vFlagB
                                    Case 1
                                        ' A False result from fAdvantage_loss on the partner cell
                                        ' is what triggers recording.
                                        If Not (f2.fAdvantage_loss(j0)) Then
                                            Call fIfMass_56(s2, 2)
                                            Call fIfMass_56(m, 2)
                                        End If
                                End Select
                        End Select
                End Select
            Next f4
        Next a
        ' Opponent pass, the same join over the opponent tables. fAdvantage_prize_4Z replaces
        ' fAdvantage_loss, and matches go to vPozicProtivnik56 (n = 1).
        For a = 0 To vNumPozicProtivnik53 - 1

            s2 = vPozicProtivnik53(a, 0)
            m = vPozicProtivnik53(a, 1) 'f2
            j4 = vPozicProtivnik53(a, 2)  'c-ce. Четверка
            k1 = vPozicProtivnik53(a, 3) 'n-e. 
            For f4 = 0 To vNumPozicProtivnik27 - 1

                p2 = vPozicProtivnik27(f4, 0)
                Select Case p2
                    Case s2
                        k = vPozicProtivnik27(f4, 0)
                        s8 = vPozicProtivnik27(f4, 1)
                        c3 = vPozicProtivnik27(f4, 2)
                        d3 = vPozicProtivnik27(f4, 3)
                        e3 = vPozicProtivnik27(f4, 4)
                        Select Case True
                            Case True
                                ' Same either-or selection as the player pass, again using the
                                ' vFlagB that this routine does not declare itself.
                                vFlagB = 0
                                Select Case vFlagB
                                    Case 0
                                        Select Case m
                                            Case s8
                                                j0 = c3
                                                vFlagB = 1
                                        End Select
                                End Select
                                Select Case vFlagB
                                    Case 0
                                        Select Case m
                                            Case c3
                                                j0 = s8
                                                vFlagB = 1
                                        End Select
                                End Select
                                Select Case vFlagB
                                    Case 1
                                        ' The opponent side records the pair only when
                                        ' fAdvantage_prize_4Z rejects the partner cell.
                                        If Not (f2.fAdvantage_prize_4Z(j0)) Then
                                            Call fIfMass_56(s2, 1)
                                            Call fIfMass_56(m, 1)
                                        End If
                                End Select
                        End Select
                End Select
            Next f4
        Next a
    End Sub
    ''' <summary>
    ''' Finds the first opponent 15 row that meets two tests. Its column 0 cell must head an
    ''' opponent 27 row whose columns 3 and 4 both differ from the 15 row's column 3. Its column 1
    ''' or column 2 cell must head a row of the opponent 20 table. That 15 row's column 0 cell
    ''' becomes vPozicIgrok with vFlag3 = 1, and the routine returns. With no match, vPozicIgrok and
    ''' vFlag3 keep their previous values.
    ''' </summary>
    Private Sub f2_4Z_3Z_Closing()
        'f2 + 4Z + 3Z . Закрытие. Закрывающий в зоне д30.
        '===========================================================================
        Dim s, a, b, c3, d3, f3, m, n, d, s19, s17, s20, k3 As Integer
        Dim i, d30, m30, n30, l27 As Integer
        Dim s1 As Integer  'счетчики
        Dim x1, x2, x3, c, e3, b3, e As Integer
        '------------------------
        For s = 0 To vNumPozicProtivnik15 - 1
            ' x1 is both the join key and the answer; a and c are the two cells looked up in the
            ' 20 table; e3 is compared with the 27 row's columns 3 and 4.
            x1 = vPozicProtivnik15(s, 0)
            a = vPozicProtivnik15(s, 1)
            c = vPozicProtivnik15(s, 2)
            d3 = vPozicProtivnik15(s, 6)
            m = vPozicProtivnik15(s, 7)
            e3 = vPozicProtivnik15(s, 3)

            For i = 0 To vNumPozicProtivnik27 - 1
                x2 = vPozicProtivnik27(i, 0)
                Select Case x2
                    Case x1
                        b = vPozicProtivnik27(i, 0)
                        d = vPozicProtivnik27(i, 1)
                        b3 = vPozicProtivnik27(i, 2)
                        c3 = vPozicProtivnik27(i, 3)
                        f3 = vPozicProtivnik27(i, 4)
                        Select Case True
                            ' The branch runs only when the 15 row's column 3 cell differs from
                            ' both exclusion cells of the joined 27 row. For example, e3 = 18
                            ' passes against c3 = 20, f3 = 22 but fails if either equals 18.
                            Case (c3 <> e3 And f3 <> e3)
                                ' d is reused as the loop index, so the value read into d from the
                                ' 27 row is replaced. x2 is reused as the 20-table key and is
                                ' reread on every pass.
                                For d = 0 To vNumPozicProtivnik20 - 1
                                    x2 = vPozicProtivnik20(d, 0)
                                    Select Case x2
                                        Case a, c
                                            e = vPozicProtivnik20(d, 1)
                                            ' The inner branch always runs, so the first 20-table
                                            ' row keyed by a or c ends the search. The decision
                                            ' does not depend on e.
                                            Select Case True
                                                Case True
                                                    ' The answer is the shared 15/27 key, not the cell
                                                    ' found in the 20 table.
                                                    vPozicIgrok = x1
                                                    vFlag3 = 1
                                                    Exit Sub
                                            End Select
                                    End Select
                                Next d
                        End Select
                End Select
            Next i
        Next s
    End Sub
    ''' <summary>
    ''' Walks opponent 15 rows whose column 0 cell heads an opponent 47 row with column 5 different
    ''' from the 15 row's column 3. For that 15 row's column 1 or column 2 cell found in the
    ''' opponent 20 table, the 20 row's column 1 cell e is the candidate. e must differ from the 47
    ''' row's column 3, pass f2.fPosRoundPos(x2, e), and head a row of the opponent 30 table. The
    ''' first such e becomes vPozicIgrok with vFlag3 = 1, and the routine returns.
    ''' </summary>
    Private Sub fProtection_2_F2_4Z_Plus_4Z_4()
        'Защита от 2 + Ф + 4Z-3Z. Поставить 4.
        Dim s, a, b, c, d, e, i1, m, n, d15, s19, s17, s20, k3, d30, m30, n30 As Integer
        '---------------------------------------
        Dim q, w, e3, c3, d3, x1, x2 As Integer
        For s = 0 To vNumPozicProtivnik15 - 1
            x1 = vPozicProtivnik15(s, 0)
            a = vPozicProtivnik15(s, 1)
            c = vPozicProtivnik15(s, 2)
            ' This column 6 value in d3 is replaced by column 3 of the joined 47 row before it is
            ' ever compared, so only the 47 value affects the result.
            d3 = vPozicProtivnik15(s, 6)
            m = vPozicProtivnik15(s, 7)
            e3 = vPozicProtivnik15(s, 3)
            Select Case True
                Case True

                    For i1 = 0 To vNumPozicProtivnik47 - 1
                        x2 = vPozicProtivnik47(i1, 0)
                        Select Case x2
                            Case x1
                                b = vPozicProtivnik47(i1, 0)
                                ' d3 and c3 here come from the 47 row and are the exclusion cells
                                ' used in the two later comparisons.
                                d3 = vPozicProtivnik47(i1, 3)
                                c3 = vPozicProtivnik47(i1, 5)
                                Select Case True
                                    ' Only the 15 row's column 3 is checked against the 47 row's
                                    ' column 5; e3 equal to c3 skips the whole 47 row.
                                    Case e3 <> c3
                                        For d = 0 To vNumPozicProtivnik20 - 1
                                            ' x2 holds the 20-table key, equal to a or c, at the
                                            ' fPosRoundPos call. The 30-table loop overwrites it
                                            ' afterwards, which is harmless because x2 is
                                            ' reassigned at the start of each d pass.
                                            x2 = vPozicProtivnik20(d, 0)
                                            Select Case x2
                                                Case a, c
                                                    e = vPozicProtivnik20(d, 1)

                                                    Select Case True
                                                        ' The candidate e must differ from the 47 row's
                                                        ' column 3 cell. And does not short-circuit, so
                                                        ' fPosRoundPos is called even when that comparison
                                                        ' already failed.
                                                        Case d3 <> e And f2.fPosRoundPos(x2, e)
                                                            For q = 0 To vNumPozicProtivnik30 - 1
                                                                x2 = vPozicProtivnik30(q, 0)
                                                                Select Case x2
                                                                    ' Membership test: for example, a 20 row (a, 57)
                                                                    ' that passed the checks yields 57 only if some
                                                                    ' opponent 30 row starts with 57; otherwise the
                                                                    ' search continues with the next 20 row.
                                                                    Case e
                                                                        vPozicIgrok = e
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                End Select
                                                            Next q
                                                    End Select
                                            End Select
                                        Next d
                                End Select
                        End Select
                    Next i1
            End Select
        Next s
    End Sub
    ''' <summary>
    ''' Searches one side's tables for a chain of five lookups: n = 2 uses the player tables with
    ''' fAdvantage_loss as the filter, n = 1 the opponent tables with fAdvantage_prize_4Z, and any
    ''' other n does nothing. From a 27 row it finds the 15 row keyed by its column 0, a 24 row
    ''' keyed by that 15 row's column 1 or 2, a second 15 row keyed by the 27 row's column 1 or 2,
    ''' and a 24 row keyed by an end of that second row. That last 24 key is written to vPozicIgrok.
    ''' </summary>
    Private Sub fCombo72(ByVal n As Integer)
        'n - parameter. 1=vPozicProtivnik; 2=vPozicIgrok 
        Dim s1, w1, e1 As Integer
        Dim a27, b27, c27, d27, e27 As Integer  'leaves27
        Dim a15, b15, c15, d15, e15, f15, g15, h15, i15, n15 As Integer
        Dim a24, b24, c24, d24, e24 As Integer
        Dim a20, e20, a30, c30, b53, c53, d53, e53 As Integer
        Dim f30, c12, h12, h13, i13, d13 As Integer, m As Integer
        Dim k33, m33, h33 As Integer
        Dim x1, x2, x3, x4, c As Integer
        Dim c29 As Integer
        Dim s, i, a0, k1, j4, d0, e0, s19, d33, e13 As Integer
        ' These are locals, so vFlagB here shadows the vFlagB that f2F_3Z uses without declaring
        ' it, and this routine leaves that other value untouched.
        Dim vFlagB, vFlagB1, vFlagB2 As Integer
        ' Player branch; every filter below uses fAdvantage_loss.
        If n = 2 Then
            For s1 = 0 To vNumPozicIgrok27 - 1
                ' b27 keys the first 15 lookup, c27 and a27 are the two alternative keys for the
                ' second 15 lookup, and d27 and e27 are exclusion cells.
                b27 = vPozicIgrok27(s1, 0)  'f2
                c27 = vPozicIgrok27(s1, 1)  'G
                a27 = vPozicIgrok27(s1, 2)
                d27 = vPozicIgrok27(s1, 3)
                e27 = vPozicIgrok27(s1, 4)
                Select Case True
                    Case True
                        For w1 = 0 To vNumPozicIgrok15 - 1
                            x1 = vPozicIgrok15(w1, 0)
                            Select Case x1
                                Case b27
                                    a15 = vPozicIgrok15(w1, 0)
                                    b15 = vPozicIgrok15(w1, 1)
                                    c15 = vPozicIgrok15(w1, 2)
                                    g15 = vPozicIgrok15(w1, 6)
                                    h15 = vPozicIgrok15(w1, 7)
                                    i15 = vPozicIgrok15(w1, 3)
                                    ' The first 15 row's column 3 cell must avoid both exclusion
                                    ' cells, and its columns 6 and 7 must be rejected by
                                    ' fAdvantage_loss. g15 and h15 are overwritten later with
                                    ' columns 1 and 2 of the second 15 row.
                                    If i15 <> d27 And i15 <> e27 And Not (f2.fAdvantage_loss(g15)) And Not (f2.fAdvantage_loss(h15)) Then
                                        For s = 0 To vNumPozicIgrok24 - 1
                                            x2 = vPozicIgrok24(s, 0)
                                            Select Case x2
                                                ' A 24 row keyed by either end cell of the first 15
                                                ' row. Its columns 2 and 3 (a0, k1) are kept so the
                                                ' second 24 row cannot repeat this pair and the
                                                ' second 15 row's column 3 can avoid them.
                                                Case b15, c15
                                                    c24 = vPozicIgrok24(s, 1)
                                                    d0 = vPozicIgrok24(s, 4)
                                                    e0 = vPozicIgrok24(s, 5)
                                                    a0 = vPozicIgrok24(s, 2)
                                                    k1 = vPozicIgrok24(s, 3)
                                                    j4 = vPozicIgrok24(s, 0)
                                                    ' Columns 1, 4 and 5 of this 24 row must all be
                                                    ' rejected by fAdvantage_loss before the chain goes
                                                    ' on.
                                                    If Not (f2.fAdvantage_loss(c24)) And Not (f2.fAdvantage_loss(d0)) And Not (f2.fAdvantage_loss(e0)) Then
                                                        ' Either-or pick of the other end: a key equal to
                                                        ' b15 gives s19 = c15, otherwise a key equal to c15
                                                        ' gives s19 = b15. With b15 = 30, c15 = 44 and a 24
                                                        ' row keyed 44, s19 becomes 30. If b15 equals c15,
                                                        ' the first block wins.
                                                        vFlagB2 = 0
                                                        Select Case vFlagB2
                                                            Case 0
                                                                Select Case x2
                                                                    Case b15
                                                                        s19 = c15
                                                                        vFlagB2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case vFlagB2
                                                            Case 0
                                                                Select Case x2
                                                                    Case c15
                                                                        s19 = b15
                                                                        vFlagB2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case vFlagB2
                                                            Case 1
                                                                ' The other end of the first 15 row must also be
                                                                ' rejected by fAdvantage_loss.
                                                                If Not (f2.fAdvantage_loss(s19)) Then
                                                                    For i = 0 To vNumPozicIgrok15 - 1
                                                                        x2 = vPozicIgrok15(i, 0)
                                                                        Select Case x2
                                                                            ' Second 15 row, keyed by either of the 27 row's
                                                                            ' columns 1 and 2; i is a separate index, so the w1
                                                                            ' scan resumes correctly afterwards.
                                                                            Case c27, a27
                                                                                f15 = vPozicIgrok15(i, 0)
                                                                                g15 = vPozicIgrok15(i, 1)
                                                                                h15 = vPozicIgrok15(i, 2)
                                                                                n15 = vPozicIgrok15(i, 6)
                                                                                i13 = vPozicIgrok15(i, 7)
                                                                                c12 = vPozicIgrok15(i, 3)
                                                                                ' The second 15 row's column 3 cell must avoid both
                                                                                ' 27 exclusions and the first 24 row's pair a0, k1.
                                                                                ' Its columns 6 and 7 must also be rejected by
                                                                                ' fAdvantage_loss.
                                                                                If c12 <> d27 And c12 <> e27 And c12 <> a0 And c12 <> k1 And Not (f2.fAdvantage_loss(n15)) And Not (f2.fAdvantage_loss(i13)) Then
                                                                                    ' Picks d33 as whichever of c27 and a27 did not key
                                                                                    ' this 15 row, by the same either-or pattern; if c27
                                                                                    ' equals a27, d33 = a27.
                                                                                    vFlagB = 0
                                                                                    Select Case vFlagB
                                                                                        Case 0
                                                                                            Select Case f15
                                                                                                Case c27
                                                                                                    d33 = a27
                                                                                                    vFlagB = 1
                                                                                            End Select
                                                                                    End Select
                                                                                    Select Case vFlagB
                                                                                        Case 0
                                                                                            Select Case f15
                                                                                                Case a27
                                                                                                    d33 = c27
                                                                                                    vFlagB = 1
                                                                                            End Select
                                                                                    End Select
                                                                                    Select Case vFlagB
                                                                                        Case 1
                                                                                            ' The 27 row cell not used as the key must also be
                                                                                            ' rejected by fAdvantage_loss.
                                                                                            If Not (f2.fAdvantage_loss(d33)) Then
                                                                                                For e1 = 0 To vNumPozicIgrok24 - 1
                                                                                                    x2 = vPozicIgrok24(e1, 0)
                                                                                                    Select Case x2
                                                                                                        ' The second 24 row is keyed by either end of the
                                                                                                        ' second 15 row; its key x2 is the candidate answer.
                                                                                                        Case g15, h15
                                                                                                            c24 = vPozicIgrok24(e1, 1)
                                                                                                            d0 = vPozicIgrok24(e1, 4)
                                                                                                            e0 = vPozicIgrok24(e1, 5)
                                                                                                            a24 = vPozicIgrok24(e1, 2)
                                                                                                            b24 = vPozicIgrok24(e1, 3)
                                                                                                            j4 = vPozicIgrok24(e1, 0)
                                                                                                            ' Skips a 24 row whose columns 2 and 3 are the same
                                                                                                            ' pair as the first 24 row in either order, e.g. (5,
                                                                                                            ' 9) against (9, 5). And binds tighter than Or,
                                                                                                            ' giving (a24 = a0 And b24 = k1) Or (a24 = k1 And
                                                                                                            ' b24 = a0). The jump lands at na2 inside the same
                                                                                                            ' Case, so the loop moves to the next e1.
                                                                                                            If a24 = a0 And b24 = k1 Or a24 = k1 And b24 = a0 Then GoTo na2
                                                                                                            ' The second 15 row's column 3 cell must also avoid
                                                                                                            ' this 24 row's pair, and columns 1, 4 and 5 of this
                                                                                                            ' 24 row must be rejected by fAdvantage_loss.
                                                                                                            If c12 <> a24 And c12 <> b24 And Not (f2.fAdvantage_loss(c24)) And Not (f2.fAdvantage_loss(d0)) And Not (f2.fAdvantage_loss(e0)) Then
                                                                                                                ' e13 becomes the end of the second 15 row that did
                                                                                                                ' not key this 24 row; g15 wins if both ends are
                                                                                                                ' equal.
                                                                                                                vFlagB1 = 0
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 0
                                                                                                                        Select Case x2
                                                                                                                            Case g15
                                                                                                                                e13 = h15
                                                                                                                                vFlagB1 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 0
                                                                                                                        Select Case x2
                                                                                                                            Case h15
                                                                                                                                e13 = g15
                                                                                                                                vFlagB1 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 1
                                                                                                                        ' Final gate: fCourseIsResolved_2 tests the
                                                                                                                        ' candidate with the same n that picked the side,
                                                                                                                        ' and e13 must be rejected by fAdvantage_loss. Exit
                                                                                                                        ' Sub leaves all five loops, so the first complete
                                                                                                                        ' chain in scan order wins.
                                                                                                                        If f2.fCourseIsResolved_2(x2, n) And Not (f2.fAdvantage_loss(e13)) Then
                                                                                                                            vPozicIgrok = x2
                                                                                                                            vFlag3 = 1
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            End If
' Target of the skip above; reaching it simply ends this Case, and the e1 loop continues.
na2:
                                                                                                    End Select
                                                                                                Next e1
                                                                                            End If
                                                                                    End Select
                                                                                End If
                                                                        End Select
                                                                    Next i
                                                                End If
                                                        End Select
                                                    End If
                                            End Select
                                        Next s
                                    End If
                            End Select
                        Next w1
                End Select
            Next s1
        End If
        ' Opponent branch: the same chain over the opponent tables, with fAdvantage_prize_4Z
        ' wherever the player branch uses fAdvantage_loss. The answer is still written to
        ' vPozicIgrok.
        If n = 1 Then
            For s1 = 0 To vNumPozicProtivnik27 - 1
                b27 = vPozicProtivnik27(s1, 0)  'f2
                c27 = vPozicProtivnik27(s1, 1)  'G
                a27 = vPozicProtivnik27(s1, 2)  'f-e
                d27 = vPozicProtivnik27(s1, 3)
                e27 = vPozicProtivnik27(s1, 4)
                Select Case True
                    Case True
                        For w1 = 0 To vNumPozicProtivnik15 - 1
                            x1 = vPozicProtivnik15(w1, 0)
                            Select Case x1
                                Case b27
                                    a15 = vPozicProtivnik15(w1, 0)
                                    b15 = vPozicProtivnik15(w1, 1)
                                    c15 = vPozicProtivnik15(w1, 2)
                                    g15 = vPozicProtivnik15(w1, 6)
                                    h15 = vPozicProtivnik15(w1, 7)
                                    i15 = vPozicProtivnik15(w1, 3)
                                    ' Same entry test as the player branch: column 3 avoids both
                                    ' 27 exclusions, and columns 6 and 7 must be rejected, here by
                                    ' fAdvantage_prize_4Z.
                                    If i15 <> d27 And i15 <> e27 And Not (f2.fAdvantage_prize_4Z(g15)) And Not (f2.fAdvantage_prize_4Z(h15)) Then
                                        For s = 0 To vNumPozicProtivnik24 - 1
                                            x2 = vPozicProtivnik24(s, 0)
                                            Select Case x2
                                                Case b15, c15
                                                    c24 = vPozicProtivnik24(s, 1)
                                                    d0 = vPozicProtivnik24(s, 4)
                                                    e0 = vPozicProtivnik24(s, 5)
                                                    a0 = vPozicProtivnik24(s, 2)
                                                    k1 = vPozicProtivnik24(s, 3)
                                                    j4 = vPozicProtivnik24(s, 0)
                                                    If Not (f2.fAdvantage_prize_4Z(c24)) And Not (f2.fAdvantage_prize_4Z(d0)) And Not (f2.fAdvantage_prize_4Z(e0)) Then
                                                        vFlagB2 = 0
                                                        Select Case vFlagB2
                                                            Case 0
                                                                Select Case x2
                                                                    Case b15
                                                                        s19 = c15
                                                                        vFlagB2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case vFlagB2
                                                            Case 0
                                                                Select Case x2
                                                                    Case c15
                                                                        s19 = b15
                                                                        vFlagB2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case vFlagB2
                                                            Case 1
                                                                If Not (f2.fAdvantage_prize_4Z(s19)) Then
                                                                    For i = 0 To vNumPozicProtivnik15 - 1
                                                                        x2 = vPozicProtivnik15(i, 0)
                                                                        Select Case x2
                                                                            Case c27, a27
                                                                                f15 = vPozicProtivnik15(i, 0)
                                                                                g15 = vPozicProtivnik15(i, 1)
                                                                                h15 = vPozicProtivnik15(i, 2)
                                                                                n15 = vPozicProtivnik15(i, 6)
                                                                                i13 = vPozicProtivnik15(i, 7)
                                                                                c12 = vPozicProtivnik15(i, 3)
                                                                                If c12 <> d27 And c12 <> e27 And c12 <> a0 And c12 <> k1 And Not (f2.fAdvantage_prize_4Z(n15)) And Not (f2.fAdvantage_prize_4Z(i13)) Then
                                                                                    vFlagB = 0
                                                                                    Select Case vFlagB
                                                                                        Case 0
                                                                                            Select Case f15
                                                                                                Case c27
                                                                                                    d33 = a27
                                                                                                    vFlagB = 1
                                                                                            End Select
                                                                                    End Select
                                                                                    Select Case vFlagB
                                                                                        Case 0
                                                                                            Select Case f15
                                                                                                Case a27
                                                                                                    d33 = c27
                                                                                                    vFlagB = 1
                                                                                            End Select
                                                                                    End Select
                                                                                    Select Case vFlagB
                                                                                        Case 1
                                                                                            If Not (f2.fAdvantage_prize_4Z(d33)) Then
                                                                                                For e1 = 0 To vNumPozicProtivnik24 - 1
                                                                                                    x2 = vPozicProtivnik24(e1, 0)
                                                                                                    Select Case x2
                                                                                                        Case g15, h15
                                                                                                            c24 = vPozicProtivnik24(e1, 1)
                                                                                                            d0 = vPozicProtivnik24(e1, 4)
                                                                                                            e0 = vPozicProtivnik24(e1, 5)
                                                                                                            a24 = vPozicProtivnik24(e1, 2)
                                                                                                            b24 = vPozicProtivnik24(e1, 3)
                                                                                                            j4 = vPozicProtivnik24(e1, 0)
                                                                                                            ' Same pair exclusion as the player branch, jumping
                                                                                                            ' to na1 to skip this 24 row.
                                                                                                            If a24 = a0 And b24 = k1 Or a24 = k1 And b24 = a0 Then GoTo na1
                                                                                                            If c12 <> a24 And c12 <> b24 And Not (f2.fAdvantage_prize_4Z(c24)) And Not (f2.fAdvantage_prize_4Z(d0)) And Not (f2.fAdvantage_prize_4Z(e0)) Then
                                                                                                                vFlagB1 = 0
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 0
                                                                                                                        Select Case x2
                                                                                                                            Case g15
                                                                                                                                e13 = h15
                                                                                                                                vFlagB1 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 0
                                                                                                                        Select Case x2
                                                                                                                            Case h15
                                                                                                                                e13 = g15
                                                                                                                                vFlagB1 = 1
                                                                                                                        End Select
                                                                                                                End Select
                                                                                                                Select Case vFlagB1
                                                                                                                    Case 1
                                                                                                                        ' fCourseIsResolved_2 receives n = 1 here, so the
                                                                                                                        ' side is passed through to the final check as well.
                                                                                                                        If f2.fCourseIsResolved_2(x2, n) And Not (f2.fAdvantage_prize_4Z(e13)) Then
                                                                                                                            vPozicIgrok = x2
                                                                                                                            vFlag3 = 1
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            End If
' Target of the pair-exclusion skip in the opponent branch.
na1:
                                                                                                    End Select
                                                                                                Next e1
                                                                                            End If
                                                                                    End Select
                                                                                End If
                                                                        End Select
                                                                    Next i
                                                                End If
                                                        End Select
                                                    End If
                                            End Select
                                        Next s
                                    End If
                            End Select
                        Next w1
                End Select
            Next s1
        End If
    End Sub
    ''' <summary>
    ''' Acts only when Igrok is "+"; any other value leaves state unchanged. Scans the player 29
    ''' table for cells b that fCourseIsResolved accepts with 2 and that
    ''' fCheck_DangerousCagesAtDagger does not flag, and whose column 2 cell g is not accepted by
    ''' fCourseIsResolved_2 with 2. g must key an opponent 24 row whose columns 1, 4 and 5 all fail
    ''' fAdvantage_prize_4Z. The qualifying b with the highest fCountSymbolsInRadius(b, 2, Igrok)
    ''' becomes the answer.
    ''' </summary>
    Private Sub f33_K3_Advantage_prize()
        'F3-K3.Поставить G тогда, когда нечего ставить лучше
        '=============================================================
        Dim a, b, c, d, e, f, g, h, i, j, k, l, m, n, p, q, r As Integer
        Dim cages As Integer
        Dim cagesNew As Integer
        Select Case Igrok
            Case "+"
                ' n = -1 means no candidate yet; the check after the loop relies on this value.
                n = -1
                ' Starting at 0 together with the <= test lets even a zero score record its cell.
                cages = 0
                For a = 0 To vNumPozicIgrok29 - 1
                    b = vPozicIgrok29(a, 0)
                    e = vPozicIgrok29(a, 1)
                    g = vPozicIgrok29(a, 2)
                    Select Case True
                        ' And evaluates all three operands, so both further f2 calls run even when
                        ' fCourseIsResolved already failed.
                        Case f2.fCourseIsResolved(b, 2) And Not (f2.fCheck_DangerousCagesAtDagger(b)) And Not (f2.fCourseIsResolved_2(g, 2))
                            ' A cell b is scored once for each matching 24 row, so a cell keyed by
                            ' several rows is evaluated repeatedly with the same score.
                            For h = 0 To vNumPozicProtivnik24 - 1
                                k = vPozicProtivnik24(h, 0)
                                Select Case k
                                    Case g
                                        l = vPozicProtivnik24(h, 1)
                                        m = vPozicProtivnik24(h, 4)
                                        p = vPozicProtivnik24(h, 5)
                                        q = vPozicProtivnik24(h, 2)
                                        r = vPozicProtivnik24(h, 3)
                                        c = vPozicProtivnik24(h, 0)
                                        Select Case True
                                            ' All three cells of the opponent 24 row must be
                                            ' rejected by fAdvantage_prize_4Z before b is scored.
                                            Case Not (f2.fAdvantage_prize_4Z(l)) And Not (f2.fAdvantage_prize_4Z(m)) And Not (f2.fAdvantage_prize_4Z(p))
                                                cagesNew = f2.fCountSymbolsInRadius(b, 2, Igrok)
                                                ' <= gives ties to the later candidate: with scores
                                                ' 3, 5, 5 in scan order, n ends at the third cell.
                                                Select Case cages <= cagesNew
                                                    Case True
                                                        cages = cagesNew
                                                        n = b
                                                End Select
                                        End Select
                                End Select
                            Next h
                    End Select
                Next a
                ' No early exit here: the answer is written only after every row is scored, and
                ' vPozicIgrok and vFlag3 stay as they were if nothing qualified.
                Select Case n <> -1
                    Case True
                        vPozicIgrok = n
                        vFlag3 = 1
                    Case Else
                End Select
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Acts only when Igrok is "+". Walks opponent 37 rows tagged 1 in column 1 whose cell p passes
    ''' fCourseIsResolved with 2 and is not flagged by fCheck_DangerousCagesAtDagger. p must also
    ''' head a player 20 row whose column 1 fails fAdvantage_loss_2, and a player 27 row in which
    ''' one of columns 1 and 2 fails fAdvantage_loss while the other is flagged by
    ''' fCheck_DangerousCagesAtDagger. The first such p becomes vPozicIgrok with vFlag3 = 1.
    ''' </summary>
    Private Sub fProtection_Mass37_Type1_4Z_3Z_Plus_3Z_DangerousCagesAtDagger()
        'Защита. F37(Type1).
        '4z-3Z+3z.Опасность "кошек" на d. Поставить "кошку"в выгодное поле.
        '================================================================================
        Dim a, p, b, c, e, f, g, h, j, k, m, n, q, r As Integer
        Select Case Igrok
            Case "+"
                For a = 0 To vNumPozicProtivnik37 - 1
                    p = vPozicProtivnik37(a, 0)
                    q = vPozicProtivnik37(a, 1)
                    ' Column 1 works as a tag; rows with any value other than 1 are skipped.
                    Select Case q
                        Case 1
                            Select Case True
                                ' And does not short-circuit, so fCheck_DangerousCagesAtDagger(p)
                                ' runs even when fCourseIsResolved fails.
                                Case f2.fCourseIsResolved(p, 2) And Not (f2.fCheck_DangerousCagesAtDagger(p))
                                    For m = 0 To vNumPozicIgrok20 - 1
                                        b = vPozicIgrok20(m, 0)
                                        Select Case b
                                            Case p
                                                c = vPozicIgrok20(m, 1)
                                                Select Case True
                                                    ' The 20 row's second cell must fail
                                                    ' fAdvantage_loss_2 before the player 27 rows are
                                                    ' searched; any 20 row keyed by p can open that
                                                    ' search.
                                                    Case Not (f2.fAdvantage_loss_2(c))
                                                        For n = 0 To vNumPozicIgrok27 - 1
                                                            ' b is reused as the 27-table key. The m loop is
                                                            ' unaffected because each of its passes reassigns b
                                                            ' from the 20 table.
                                                            b = vPozicIgrok27(n, 0)
                                                            Select Case b
                                                                Case p
                                                                    e = vPozicIgrok27(n, 0)
                                                                    f = vPozicIgrok27(n, 1)
                                                                    g = vPozicIgrok27(n, 2)
                                                                    h = vPozicIgrok27(n, 3)
                                                                    j = vPozicIgrok27(n, 4)
                                                                    Select Case True
                                                                        ' And binds tighter than Or: either f passes the
                                                                        ' loss test while g is flagged dangerous, or g
                                                                        ' passes while f is flagged. For example, f not a
                                                                        ' loss and g flagged is enough on its own, whatever
                                                                        ' g's loss result is.
                                                                        Case Not (f2.fAdvantage_loss(f)) And f2.fCheck_DangerousCagesAtDagger(g) Or Not (f2.fAdvantage_loss(g)) And f2.fCheck_DangerousCagesAtDagger(f)
                                                                            vPozicIgrok = p
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                    End Select
                                                            End Select
                                                        Next n
                                                End Select
                                        End Select
                                    Next m
                            End Select
                    End Select
                Next a
            Case Else
        End Select
    End Sub
End Class

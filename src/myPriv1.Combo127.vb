Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for one combination built from four lines. The first is a 20 row at square c. The
    ''' second is a 15 row that also starts at c. The third is a 15 row starting at one of that
    ''' row's squares. The last is a 20 row through one of the third row's squares. n = 2 scans the
    ''' Igrok tables with fAdvantage_loss, and n = 1 scans the Protivnik tables with
    ''' fAdvantage_prize_4Z. Any other n does nothing. On the first full match, square c goes to
    ''' myGlobalData.vPozicIgrok and the method returns, so table order decides which match wins.
    ''' </summary>
    Private Sub fCombo127(ByVal n As Integer)

        ' c1 is column 1 of the current first 20 row. It is tested before any 15 row is scanned,
        ' passed to fCheck_3Z together with f0, and used again to tell the first 20 row apart from
        ' candidates for the last one, so it must stay fixed for the whole k pass.
        Dim c1 As Integer, c2 As Integer
        ' k walks the 20 table from index 0 to the stored count minus one, so only the first
        ' vNumPozicIgrok20 rows take part. The table must hold at least that many rows or the read
        ' fails.
        Dim k As Integer
        ' d is shared by every loop below. Each Select Case reads the value set by the loop it
        ' sits in.
        Dim c, d, l1 As Integer
        Dim L As Integer
        Dim m As Integer

        ' A count of 0 makes its For run zero times, which leaves vFlag3 and vPozicIgrok
        ' untouched.
        If n = 2 Then
            '1. 4 винкс с малым четверным в ставке.
            For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' c, column 0 of the 20 row, is the square every later stage is anchored to and
                ' the value stored on success. Example: if row k holds 40 in column 0 and 41 in
                ' column 1, only 15 rows whose column 0 is 40 are followed, and 40 is what
                ' vPozicIgrok receives.
                c = myGlobalData.vPozicIgrok20(k, 0)
                c1 = myGlobalData.vPozicIgrok20(k, 1)
                c2 = myGlobalData.vPozicIgrok20(k, 3)
                L = myGlobalData.vPozicIgrok20(k, 4)
                m = myGlobalData.vPozicIgrok20(k, 5)
                ' Column 1 of the 20 row must pass the check too, not only the start square c.
                If Not myGlobalData.f2.fAdvantage_loss(c1) Then
                    ' l1 scans every Igrok 15 row for each 20 row whose c1 passes, and two more
                    ' full scans sit inside it. In the worst case the work is the 20 count squared
                    ' times the 15 count squared.
                    For l1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' Storing column 0 in d lets the Case c arm compare it with this k's start
                        ' square. The inner loops overwrite d, but only after this Select has
                        ' chosen its arm.
                        d = myGlobalData.vPozicIgrok15(l1, 0)
                        ' Only 15 rows whose column 0 equals c, that is lines starting at the same
                        ' square, are followed further.
                        Select Case d
                            ' c here is the start square of the current k row, so each 15 row is
                            ' matched against one 20 row at a time.
                            Case c
                                Dim m1 As Integer, m2 As Integer
                                Dim n1 As Integer, n2 As Integer
                                Dim x, y As Integer
                                ' Inside Case c, column 0 equals c, so m1 always holds c at this
                                ' point.
                                m1 = myGlobalData.vPozicIgrok15(l1, 0)
                                ' m2 and n1, columns 1 and 2, are the only squares where the
                                ' second 15 row may start. The one it does not start at later
                                ' becomes f0.
                                m2 = myGlobalData.vPozicIgrok15(l1, 1)
                                n1 = myGlobalData.vPozicIgrok15(l1, 2)
                                ' n2 and x, columns 6 and 7, are the squares of the first 15 row
                                ' that must pass fAdvantage_loss before a second 15 row is looked
                                ' for.
                                n2 = myGlobalData.vPozicIgrok15(l1, 6)
                                x = myGlobalData.vPozicIgrok15(l1, 7)
                                ' y, column 3, is kept only for the n4 <> y test. The inner loop
                                ' scans the whole 15 table, including row l1 itself. That row can
                                ' match only when its column 0 equals its own column 1 or 2, and
                                ' then its column 3 is y, so the test turns it away.
                                y = myGlobalData.vPozicIgrok15(l1, 3)
                                ' VB And does not short-circuit, so both checks always run, even
                                ' when the first one fails.
                                If Not myGlobalData.f2.fAdvantage_loss(n2) And Not myGlobalData.f2.fAdvantage_loss(x) Then
                                    ' This loop restarts from 0 for every first 15 row, so pairs
                                    ' of 15 rows are tried in table order and the earliest pair
                                    ' that leads to a full match wins.
                                    For L = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' d must be reloaded here on every pass. The d6 loop
                                        ' further down overwrites d, and the f0 choice below reads
                                        ' it, so a stale value would pick the wrong f0.
                                        d = myGlobalData.vPozicIgrok15(L, 0)
                                        Select Case d
                                            ' The second 15 row must start at m2 or n1, which are
                                            ' columns 1 and 2 of the first 15 row.
                                            Case m2, n1
                                                Dim n6 As Integer, m6 As Integer
                                                Dim m3 As Integer, n3 As Integer
                                                Dim m4 As Integer, n4 As Integer
                                                ' n6 is column 0 of the second row, which the Case
                                                ' above has already made equal to m2 or n1.
                                                n6 = myGlobalData.vPozicIgrok15(L, 0)
                                                ' m6 and m3, columns 1 and 2 of the second row, play
                                                ' the same part for the last 20 row that m2 and n1
                                                ' play for this row.
                                                m6 = myGlobalData.vPozicIgrok15(L, 1)
                                                m3 = myGlobalData.vPozicIgrok15(L, 2)
                                                ' n3 and m4, columns 6 and 7, are the second row's
                                                ' squares that must fail fAdvantage_loss, mirroring
                                                ' n2 and x on the first row.
                                                n3 = myGlobalData.vPozicIgrok15(L, 6)
                                                m4 = myGlobalData.vPozicIgrok15(L, 7)
                                                n4 = myGlobalData.vPozicIgrok15(L, 3)
                                                ' n4 <> y keeps column 3 of the second row different
                                                ' from column 3 of the first row.
                                                If n4 <> y And Not myGlobalData.f2.fAdvantage_loss(n3) And Not myGlobalData.f2.fAdvantage_loss(m4) Then
                                                    ' f0 is never reset. It is only read when e1 = 1,
                                                    ' though, and every block that sets e1 to 1 also
                                                    ' sets f0 first.
                                                    Dim f0 As Integer
                                                    Dim e1 As Integer
                                                    ' In VB a Dim inside a loop body with no initializer
                                                    ' keeps its value from the previous pass. The
                                                    ' explicit 0 stops a 1 left by an earlier second row
                                                    ' from letting a stale f0 through.
                                                    e1 = 0
                                                    ' f0 becomes the square of the pair m2/n1 that the
                                                    ' second row did not start at. Example: m2 = 14, n1
                                                    ' = 22 and a row starting at 22 give f0 = 14. The m2
                                                    ' test runs first, so if m2 = n1 the result is still
                                                    ' that same square.
                                                    If e1 = 0 Then
                                                        ' This choice runs before the d6 loop, while d still
                                                        ' holds the second row's start square.
                                                        Select Case d
                                                            Case m2
                                                                f0 = n1
                                                                e1 = 1
                                                        End Select
                                                    End If
                                                    If e1 = 0 Then
                                                        Select Case d
                                                            Case n1
                                                                f0 = m2
                                                                e1 = 1
                                                        End Select
                                                    End If
                                                    ' The Case m2, n1 guard means d equals one of the
                                                    ' two here, so one of the blocks above always sets
                                                    ' e1 and f0 before this test.
                                                    If e1 = 1 Then
                                                        ' fCheck_3Z gets c1 and f0 together with n, so the
                                                        ' same call serves both sides.
                                                        If Not myGlobalData.f2.fAdvantage_loss(f0) And _
                                                            Not myGlobalData.f2.fCheck_3Z(c1, f0, n) Then
                                                            ' d1 and d2 receive columns 0 and 1 of the candidate
                                                            ' last 20 row. h1, e5 and d5 receive columns 3 to 5.
                                                            Dim d1 As Integer, d2 As Integer
                                                            Dim h1 As Integer, e5 As Integer
                                                            Dim d5 As Integer
                                                            Dim d6 As Integer
                                                            ' d6 scans the full Igrok 20 table, row k included.
                                                            ' Row k can only reach the inner test when c equals
                                                            ' m6 or m3, and then the (c, c1) comparison skips
                                                            ' it.
                                                            For d6 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                ' From here d holds the last row's start square. f0
                                                                ' is already settled, and u0 below is chosen from
                                                                ' this new value. The next L pass reloads d before
                                                                ' it is read again.
                                                                d = myGlobalData.vPozicIgrok20(d6, 0)
                                                                Select Case d
                                                                    ' The last 20 row must start at m6 or m3, which are
                                                                    ' columns 1 and 2 of the second 15 row.
                                                                    Case m6, m3
                                                                        ' d1 repeats d. Together with d2 it is compared with
                                                                        ' c and c1. Example: with c = 40 and c1 = 41, a row
                                                                        ' reading 40, 41 or 41, 40 is skipped, while a row
                                                                        ' sharing only one of those squares goes on.
                                                                        d1 = myGlobalData.vPozicIgrok20(d6, 0)
                                                                        d2 = myGlobalData.vPozicIgrok20(d6, 1)
                                                                        h1 = myGlobalData.vPozicIgrok20(d6, 3)
                                                                        e5 = myGlobalData.vPozicIgrok20(d6, 4)
                                                                        d5 = myGlobalData.vPozicIgrok20(d6, 5)
                                                                        ' And binds tighter than Or, so this is true for the
                                                                        ' first 20 row (c, c1) in either order. That row is
                                                                        ' passed over through the empty Then branch, so the
                                                                        ' last line is always a different one.
                                                                        If d1 = c And d2 = c1 Or d1 = c1 And d2 = c Then
                                                                        Else
                                                                            ' Only column 1 of the last 20 row gets a loss check
                                                                            ' here. Its start square d is not tested; u0, the
                                                                            ' other square of m6/m3, is tested instead.
                                                                            If Not myGlobalData.f2.fAdvantage_loss(d2) Then
                                                                                Dim u0 As Integer
                                                                                Dim u2 As Integer
                                                                                ' u2 is reset on every pass for the same reason as
                                                                                ' e1: a block-level Dim keeps its old value.
                                                                                u2 = 0
                                                                                ' u0 is the other square of m6/m3, chosen the same
                                                                                ' way as f0 above.
                                                                                If u2 = 0 Then
                                                                                    ' Example: with m6 = 30 and m3 = 31, a last row
                                                                                    ' starting at 31 leaves this arm unmatched. The next
                                                                                    ' block then sets u0 = 30, which must fail
                                                                                    ' fAdvantage_loss.
                                                                                    Select Case d
                                                                                        Case m6
                                                                                            u0 = m3
                                                                                            u2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If u2 = 0 Then
                                                                                    Select Case d
                                                                                        Case m3
                                                                                            u0 = m6
                                                                                            u2 = 1
                                                                                    End Select
                                                                                End If
                                                                                ' d matched m6 or m3 in the Case above, so u2 is 1
                                                                                ' here on every path.
                                                                                If u2 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(u0) Then
                                                                                        ' Up to this point only the other squares were
                                                                                        ' checked. c itself is tested only in v. And and Or
                                                                                        ' here do not short-circuit, so
                                                                                        ' fCheck_DangerousCagesAtDagger is called even when
                                                                                        ' Igrok is "0".
                                                                                        Dim v As Boolean
                                                                                        ' With Igrok "+", c must also not be flagged by
                                                                                        ' fCheck_DangerousCagesAtDagger. With "0", it is
                                                                                        ' accepted without that check. Any other value makes
                                                                                        ' v False.
                                                                                        v = _
                                                                                            myGlobalData.f2.fCourseIsResolved_2(c, _
                                                                                                                           n) And _
                                                                                            ((myGlobalData.Igrok = "+" And _
                                                                                              Not _
                                                                                              myGlobalData.f2. _
                                                                                                  fCheck_DangerousCagesAtDagger( _
                                                                                                                            c)) Or _
                                                                                             myGlobalData.Igrok = "0")
                                                                                        ' If v is False, the loops continue, and the next
                                                                                        ' last 20 row, second 15 row or first 20 row is
                                                                                        ' tried.
                                                                                        If v Then
                                                                                            ' The chosen square goes to vPozicIgrok whichever
                                                                                            ' side is scanned. Exit Sub ends all loops at the
                                                                                            ' first match.
                                                                                            myGlobalData.vPozicIgrok = c
                                                                                            ' vFlag3 is only ever set to 1 in this method, on a
                                                                                            ' match. Nothing here clears it, so its 0 state must
                                                                                            ' come from elsewhere.
                                                                                            vFlag3 = 1
                                                                                            ' n is 2 here, so leaving at once also skips the n =
                                                                                            ' 1 block, which could not run anyway.
                                                                                            Exit Sub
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
            Next
        End If
        ' Same search on the Protivnik tables, with every loss check replaced by
        ' fAdvantage_prize_4Z.
        If n = 1 Then
            '1. 4 винкс с малым четверным в ставке.
            For k = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' Columns are read in the same order as in the Igrok branch: c from column 0, c1
                ' from column 1, and columns 3 to 5 into c2, L and m.
                c = myGlobalData.vPozicProtivnik20(k, 0)
                c1 = myGlobalData.vPozicProtivnik20(k, 1)
                c2 = myGlobalData.vPozicProtivnik20(k, 3)
                L = myGlobalData.vPozicProtivnik20(k, 4)
                m = myGlobalData.vPozicProtivnik20(k, 5)
                ' fAdvantage_prize_4Z takes the place of fAdvantage_loss here and in every later
                ' square test of this branch. A square passes when the call returns False.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(c1) Then
                    ' l1 scans the Protivnik 15 table, so all four lines of a match come from this
                    ' side's tables only.
                    For l1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        d = myGlobalData.vPozicProtivnik15(l1, 0)
                        Select Case d
                            ' As in the Igrok branch, only 15 rows starting at c are followed.
                            Case c
                                Dim m1 As Integer, m2 As Integer
                                Dim n1 As Integer, n2 As Integer
                                Dim x, y As Integer
                                ' Inside Case c, m1 equals c. m2 and n1 are the allowed starts for
                                ' the second row, n2 and x are the squares to test, and y is kept
                                ' for the n4 <> y test.
                                m1 = myGlobalData.vPozicProtivnik15(l1, 0)
                                m2 = myGlobalData.vPozicProtivnik15(l1, 1)
                                n1 = myGlobalData.vPozicProtivnik15(l1, 2)
                                n2 = myGlobalData.vPozicProtivnik15(l1, 6)
                                x = myGlobalData.vPozicProtivnik15(l1, 7)
                                y = myGlobalData.vPozicProtivnik15(l1, 3)
                                ' Both prize checks run even when n2 already fails, because And
                                ' does not short-circuit.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(n2) And Not myGlobalData.f2.fAdvantage_prize_4Z(x) Then
                                    ' L again rescans the whole Protivnik 15 table, row l1
                                    ' included. The n4 <> y test below turns that row away if it
                                    ' matches.
                                    For L = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        ' d is reloaded on every pass for the same reason as in
                                        ' the Igrok branch: the d6 loop changes it, and the f0
                                        ' choice reads it.
                                        d = myGlobalData.vPozicProtivnik15(L, 0)
                                        Select Case d
                                            Case m2, n1
                                                Dim n6 As Integer, m6 As Integer
                                                Dim m3 As Integer, n3 As Integer
                                                Dim m4 As Integer, n4 As Integer
                                                ' n6 equals m2 or n1 by the Case. m6 and m3 are the
                                                ' allowed starts for the last 20 row, and n3 and m4
                                                ' are the squares to test.
                                                n6 = myGlobalData.vPozicProtivnik15(L, 0)
                                                m6 = myGlobalData.vPozicProtivnik15(L, 1)
                                                m3 = myGlobalData.vPozicProtivnik15(L, 2)
                                                n3 = myGlobalData.vPozicProtivnik15(L, 6)
                                                m4 = myGlobalData.vPozicProtivnik15(L, 7)
                                                n4 = myGlobalData.vPozicProtivnik15(L, 3)
                                                ' All three conditions are evaluated even when n4
                                                ' equals y, since they are joined by And.
                                                If n4 <> y And Not myGlobalData.f2.fAdvantage_prize_4Z(n3) And Not _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(m4) Then
                                                    Dim f0 As Integer
                                                    Dim e1 As Integer
                                                    ' This reset is needed because e1 keeps its value
                                                    ' across passes of the L loop.
                                                    e1 = 0
                                                    If e1 = 0 Then
                                                        Select Case d
                                                            Case m2
                                                                f0 = n1
                                                                e1 = 1
                                                        End Select
                                                    End If
                                                    If e1 = 0 Then
                                                        Select Case d
                                                            Case n1
                                                                f0 = m2
                                                                e1 = 1
                                                        End Select
                                                    End If
                                                    If e1 = 1 Then
                                                        ' n is 1 here, so fCheck_3Z receives this side's
                                                        ' value for the pair c1, f0, while the Igrok branch
                                                        ' passes 2 for the same kind of pair.
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(f0) And Not _
                                                            myGlobalData.f2.fCheck_3Z(c1, f0, n) Then
                                                            Dim d1 As Integer, d2 As Integer
                                                            Dim h1 As Integer, e5 As Integer
                                                            Dim d5 As Integer
                                                            Dim d6 As Integer
                                                            ' d6 scans the Protivnik 20 table. Row k is excluded
                                                            ' only by the (c, c1) test below.
                                                            For d6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                d = myGlobalData.vPozicProtivnik20(d6, 0)
                                                                Select Case d
                                                                    Case m6, m3
                                                                        d1 = myGlobalData.vPozicProtivnik20(d6, 0)
                                                                        d2 = myGlobalData.vPozicProtivnik20(d6, 1)
                                                                        h1 = myGlobalData.vPozicProtivnik20(d6, 3)
                                                                        e5 = myGlobalData.vPozicProtivnik20(d6, 4)
                                                                        d5 = myGlobalData.vPozicProtivnik20(d6, 5)
                                                                        ' A row is skipped only when both of its first two
                                                                        ' squares match c and c1 in either order. A row
                                                                        ' sharing just one of them goes on to the checks.
                                                                        If d1 = c And d2 = c1 Or d1 = c1 And d2 = c Then
                                                                        Else
                                                                            ' Only d2 of the last row gets the prize check here.
                                                                            ' u0 is tested next, and the start square d is not
                                                                            ' tested.
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z( _
                                                                                d2) Then
                                                                                Dim u0 As Integer
                                                                                Dim u2 As Integer
                                                                                ' u2 must start at 0 on each candidate last row, or
                                                                                ' a 1 from an earlier row would reuse its u0.
                                                                                u2 = 0
                                                                                If u2 = 0 Then
                                                                                    Select Case d
                                                                                        Case m6
                                                                                            u0 = m3
                                                                                            u2 = 1
                                                                                    End Select
                                                                                End If
                                                                                ' If the last row starts at m6, the first block has
                                                                                ' already set u0 = m3 and u2 = 1, so this block is
                                                                                ' skipped.
                                                                                If u2 = 0 Then
                                                                                    Select Case d
                                                                                        Case m3
                                                                                            u0 = m6
                                                                                            u2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If u2 = 1 Then
                                                                                    ' u0 is the last square test before v. If it fails,
                                                                                    ' the d6 loop moves to the next 20 row.
                                                                                    If Not _
                                                                                        myGlobalData.f2.fAdvantage_prize_4Z( _
                                                                                            u0) Then
                                                                                        ' Every part of v is evaluated, because And and Or
                                                                                        ' do not short-circuit. With n = 1,
                                                                                        ' fCourseIsResolved_2 is asked about c for both 1
                                                                                        ' and 2, and both calls must return True.
                                                                                        Dim v As Boolean
                                                                                        ' Besides fCourseIsResolved_2(c, n), this side also
                                                                                        ' requires fCourseIsResolved_2(c, 2), which is the
                                                                                        ' call the Igrok branch makes.
                                                                                        v = _
                                                                                            myGlobalData.f2. _
                                                                                                fCourseIsResolved_2(c, n) And _
                                                                                            myGlobalData.f2. _
                                                                                                fCourseIsResolved_2(c, 2) And _
                                                                                            ((myGlobalData.Igrok = "+" _
                                                                                              And _
                                                                                              Not _
                                                                                              myGlobalData.f2. _
                                                                                                  fCheck_DangerousCagesAtDagger( _
                                                                                                                            c)) Or _
                                                                                             myGlobalData.Igrok = "0")
                                                                                        ' If v is False, the search keeps going in table
                                                                                        ' order, so a later combination can still produce a
                                                                                        ' match.
                                                                                        If v Then
                                                                                            ' As in the other branch, c is stored and the search
                                                                                            ' stops at the first match.
                                                                                            myGlobalData.vPozicIgrok = c
                                                                                            ' The Protivnik scan writes into vPozicIgrok, the
                                                                                            ' same field the Igrok branch uses, so a caller
                                                                                            ' reads one place for either n.
                                                                                            vFlag3 = 1
                                                                                            ' Exit Sub leaves all five nested loops at once.
                                                                                            ' Without it the scan would continue, and a later
                                                                                            ' match would overwrite vPozicIgrok.
                                                                                            Exit Sub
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
            Next
        End If
    End Sub
End Class

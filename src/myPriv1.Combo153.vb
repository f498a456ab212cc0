' Searches for a square i23 to play by following chains of linked rows through four position
' tables, and on the first chain that qualifies it writes that square to vPozicIgrok, sets vFlag3
' to 1 and stops. The value of n picks the data set: 2 walks the vPozicIgrok20, 15, 27, 27 and 24
' tables and filters with f2.fAdvantage_loss, while 1 walks the matching vPozicProtivnik tables
' and filters with f2.fAdvantage_prize_4Z. Any other n does nothing. At each level a row is kept
' only when its first column equals a value taken from the row chosen one level up. At each fork,
' the member of the pair that was not followed must also pass the filter. vFlag3 is never cleared
' here, so only a value of 0 set before the call tells a caller that nothing was found.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' Gives its result only through shared state. The Return in the deepest test leaves all five
    ''' nested loops at once, so when several chains qualify, the row order in each table decides
    ''' which i23 wins.
    ''' </summary>
    Private Sub fCombo153(ByVal n As Integer)
        ' сверхурочный пункт нашего A-11
        ' ищем пары пунктов в A-26 - B-22,B-23 - кроме g1={A-1,A-4,A-5},g2={A-10,A-14,A-16},g3={A-2,A-3,A-8}
        Dim lFlag5 As Integer
        Dim lFlag6 As Integer
        Dim lFlag7 As Integer
        ' fGogol, fGogol1 and fGogol2 hold the other member of that pair, the one not followed, so
        ' it can be passed to the filter.
        Dim fGogol As Integer
        Dim fGogol1 As Integer
        Dim fGogol2 As Integer
        ' There is one loop counter per table level. i1002 and i1003 both walk table 27
        ' independently, so a single row can serve at both levels.
        Dim i1000 As Integer, i1001 As Integer, i1002 As Integer, i1003 As Integer, i1004 As Integer
        Dim iRec As Integer, iRec10 As Integer
        ' i13 is rewritten with the key column at the top of every loop. Each level must finish
        ' reading it before entering the next loop. After an inner loop ends, i13 holds that
        ' loop's last key until the outer loop reassigns it.
        Dim i11 As Integer, i13 As Integer
        Dim i21 As Integer, i22 As Integer, i23 As Integer, i24 As Integer, i25 As Integer
        Dim i31 As Integer, i32 As Integer, i33 As Integer, i34 As Integer, i35 As Integer
        Dim i41 As Integer, i42 As Integer, i43 As Integer, i44 As Integer, i45 As Integer
        Dim i51 As Integer, i52 As Integer, i53 As Integer, i54 As Integer, i55 As Integer
        Dim i62 As Integer, i63 As Integer, i64 As Integer, i65 As Integer
        ' This is the branch for n = 2. The tables, their counts and the filter all come from the
        ' vPozicIgrok family.
        If n = 2 Then
            ' Walks every row of table 20. A count of 0 gives an upper bound of -1, so the loop
            ' body never runs and nothing is found.
            For i1000 = 0 To vNumPozicIgrok20 - 1
                ' Column 0 links to the keys of table 15, and column 1 is the square that the
                ' filter below tests.
                i11 = vPozicIgrok20(i1000, 0)
                i21 = vPozicIgrok20(i1000, 1)
                i31 = vPozicIgrok20(i1000, 3)
                i41 = vPozicIgrok20(i1000, 4)
                i51 = vPozicIgrok20(i1000, 5)
                ' A table-20 row is dropped when fAdvantage_loss returns True for its column 1.
                ' The same test is applied later to every square that is passed over at a fork.
                If Not f2.fAdvantage_loss(i21) Then
                    ' Several table-15 rows may share the key i11. Each of them starts its own
                    ' search.
                    For i1001 = 0 To vNumPozicIgrok15 - 1
                        i13 = vPozicIgrok15(i1001, 0)
                        Select Case i13
                            Case i11
                                ' Columns 1 and 2 (i22, i32) form the pair whose members can lead
                                ' into table 27. Column 3 (i62) is a value that no later row may
                                ' contain in its pair columns.
                                iRec10 = vPozicIgrok15(i1001, 0)
                                i22 = vPozicIgrok15(i1001, 1)
                                i32 = vPozicIgrok15(i1001, 2)
                                i42 = vPozicIgrok15(i1001, 6)
                                i52 = vPozicIgrok15(i1001, 7)
                                i62 = vPozicIgrok15(i1001, 3)
                                ' The condition is constant, so the block always runs.
                                If True Then
                                    ' Scans table 27 for rows keyed by either member of the pair.
                                    For i1002 = 0 To vNumPozicIgrok27 - 1
                                        i13 = vPozicIgrok27(i1002, 0)
                                        Select Case i13
                                            ' Case i22, i32 matches when the key equals either
                                            ' value. If i22 = i32, a row is still visited only
                                            ' once.
                                            Case i22, i32
                                                ' i23 is this row's key, which is the square finally
                                                ' reported. i33 and i43 lead to level three, and i53
                                                ' with i63 form the pair that later rows must not
                                                ' repeat.
                                                i23 = vPozicIgrok27(i1002, 0)
                                                i33 = vPozicIgrok27(i1002, 1)
                                                i43 = vPozicIgrok27(i1002, 2)
                                                i53 = vPozicIgrok27(i1002, 3)
                                                i63 = vPozicIgrok27(i1002, 4)
                                                ' Drops a row whose pair contains i62. For example,
                                                ' with i62 = 30, a row with (5, 30) is skipped and a
                                                ' row with (5, 9) continues.
                                                If Not (i53 = i62) And Not (i63 = i62) Then
                                                    ' The flag is reset for each candidate row, so a
                                                    ' match from an earlier row cannot carry over.
                                                    lFlag5 = 0
                                                    ' комбинация - пропуск i13 при подходе по строке i22 либо по строке i32
                                                    If lFlag5 = 0 Then
                                                        ' When the key equals i22, fGogol takes i32. The
                                                        ' second test runs only if this one did not fire, so
                                                        ' when i22 = i32 this case wins and fGogol equals
                                                        ' both.
                                                        Select Case i13
                                                            Case i22
                                                                fGogol = i32
                                                                lFlag5 = 1
                                                        End Select
                                                    End If
                                                    ' For example, with i22 = 7, i32 = 12 and a row key
                                                    ' of 12, the first case fails and this one sets
                                                    ' fGogol to 7.
                                                    If lFlag5 = 0 Then
                                                        Select Case i13
                                                            Case i32
                                                                fGogol = i22
                                                                lFlag5 = 1
                                                        End Select
                                                    End If
                                                    ' The Case above already guarantees that i13 is i22
                                                    ' or i32, so lFlag5 is always 1 here.
                                                    If lFlag5 = 1 Then
                                                        ' The pair member that was not followed must pass
                                                        ' the filter, or the whole table-27 row is
                                                        ' abandoned.
                                                        If Not f2.fAdvantage_loss(fGogol) Then
                                                            ' A second pass over table 27 looks for rows keyed
                                                            ' by i33 or i43 of the level-two row.
                                                            For i1003 = 0 To vNumPozicIgrok27 - 1
                                                                i13 = vPozicIgrok27(i1003, 0)
                                                                Select Case i13
                                                                    ' Matching either member lets the chain continue
                                                                    ' from whichever one appears as a key.
                                                                    Case i33, i43
                                                                        ' i34 and i44 lead into table 24. i54 and i64 are
                                                                        ' this level's pair, checked against the level-two
                                                                        ' pair.
                                                                        i24 = vPozicIgrok27(i1003, 0)
                                                                        i34 = vPozicIgrok27(i1003, 1)
                                                                        i44 = vPozicIgrok27(i1003, 2)
                                                                        i54 = vPozicIgrok27(i1003, 3)
                                                                        i64 = vPozicIgrok27(i1003, 4)
                                                                        ' Skips a row whose pair equals the level-two pair
                                                                        ' in either order. The Then branch is empty, so only
                                                                        ' the Else branch does work. For example, with (i53,
                                                                        ' i63) = (5, 9), a row with (9, 5) is skipped and
                                                                        ' one with (5, 8) goes on.
                                                                        If i54 = i53 And i64 = i63 Or i54 = i63 And i64 = i53 Then
                                                                        Else
                                                                            If True Then
                                                                                ' Reset for each row, as with lFlag5.
                                                                                lFlag6 = 0
                                                                                ' комбинация - пропуск i13 при подходе по строке i33 либо по строке i43
                                                                                If lFlag6 = 0 Then
                                                                                    ' The same choice as above applies: a key equal to
                                                                                    ' i33 makes fGogol1 = i43, otherwise a key equal to
                                                                                    ' i43 makes it i33. This case has priority when i33
                                                                                    ' = i43.
                                                                                    Select Case i13
                                                                                        Case i33
                                                                                            fGogol1 = i43
                                                                                            lFlag6 = 1
                                                                                    End Select
                                                                                End If
                                                                                If lFlag6 = 0 Then
                                                                                    Select Case i13
                                                                                        Case i43
                                                                                            fGogol1 = i33
                                                                                            lFlag6 = 1
                                                                                    End Select
                                                                                End If
                                                                                ' It is always 1 here, because the Case at this
                                                                                ' level guarantees that the key is i33 or i43.
                                                                                If lFlag6 = 1 Then
                                                                                    ' The level-three member that was not followed must
                                                                                    ' pass the filter before table 24 is searched.
                                                                                    If Not f2.fAdvantage_loss(fGogol1) Then
                                                                                        ' Table 24 uses its own column order. Column 1 is
                                                                                        ' the square to test, and columns 2 and 3 are the
                                                                                        ' pair.
                                                                                        For i1004 = 0 To vNumPozicIgrok24 - 1
                                                                                            i13 = vPozicIgrok24(i1004, 0)
                                                                                            Select Case i13
                                                                                                ' Rows are keyed by either member of the level-three
                                                                                                ' row's i34 and i44.
                                                                                                Case i34, i44
                                                                                                    i25 = vPozicIgrok24(i1004, 1)
                                                                                                    i35 = vPozicIgrok24(i1004, 4)
                                                                                                    i45 = vPozicIgrok24(i1004, 5)
                                                                                                    i55 = vPozicIgrok24(i1004, 2)
                                                                                                    i65 = vPozicIgrok24(i1004, 3)
                                                                                                    iRec = vPozicIgrok24(i1004, 0)
                                                                                                    ' Rejects a row whose pair matches the level-two
                                                                                                    ' pair (i53, i63) or the level-three pair (i54, i64)
                                                                                                    ' in either order. In a valid chain, the three pairs
                                                                                                    ' all differ as unordered sets.
                                                                                                    If i55 = i53 And i65 = i63 Or i55 = i63 And i65 = i53 Or i55 = i54 And i65 = i64 Or i55 = i64 And i65 = i54 Or i55 = i54 And i65 = i64 Or i55 = i64 And i65 = i54 Then
                                                                                                    Else
                                                                                                        ' The pair must also avoid i62, and column 1 must
                                                                                                        ' pass the filter. VB And does not short-circuit, so
                                                                                                        ' fAdvantage_loss(i25) is called even when an i62
                                                                                                        ' test has already failed.
                                                                                                        If Not (i55 = i62) And Not (i65 = i62) And Not f2.fAdvantage_loss(i25) Then
                                                                                                            ' The third fork uses the same scheme with i34 and
                                                                                                            ' i44. When they are equal, fGogol2 takes i44.
                                                                                                            lFlag7 = 0
                                                                                                            ' комбинация - пропуск i13 при подходе по строке i34 либо по строке i44
                                                                                                            If lFlag7 = 0 Then
                                                                                                                Select Case i13
                                                                                                                    Case i34
                                                                                                                        fGogol2 = i44
                                                                                                                        lFlag7 = 1
                                                                                                                End Select
                                                                                                            End If
                                                                                                            If lFlag7 = 0 Then
                                                                                                                Select Case i13
                                                                                                                    Case i44
                                                                                                                        fGogol2 = i34
                                                                                                                        lFlag7 = 1
                                                                                                                End Select
                                                                                                            End If
                                                                                                            ' It is always 1 here, because the Case on i34 and
                                                                                                            ' i44 guarantees a match.
                                                                                                            If lFlag7 = 1 Then
                                                                                                                ' The last square passed over must pass the filter
                                                                                                                ' before the chain is accepted.
                                                                                                                If Not f2.fAdvantage_loss(fGogol2) Then
                                                                                                                    ' The final gate has two parts. fCourseIsResolved_2
                                                                                                                    ' must accept i23 for side n. Then, because And
                                                                                                                    ' binds tighter than Or, either Igrok is "+" and
                                                                                                                    ' fCheck_DangerousCagesAtDagger rejects i23, or
                                                                                                                    ' Igrok is "0". Any other Igrok fails. Every call in
                                                                                                                    ' this line is made, whatever the earlier results.
                                                                                                                    If f2.fCourseIsResolved_2(i23, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i23) Or Igrok = "0") Then
                                                                                                                        ' The reported square is the level-two key, which
                                                                                                                        ' equals whichever of i22 or i32 the chain went
                                                                                                                        ' through, not a square from tables 24 or 20.
                                                                                                                        vPozicIgrok = i23
                                                                                                                        vFlag3 = 1
                                                                                                                        ' Leaves the method at once, so the n = 1 branch
                                                                                                                        ' below is never reached after a hit. The two
                                                                                                                        ' branches cannot both run anyway, because n has a
                                                                                                                        ' single value.
                                                                                                                        Return
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next i1004
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next i1003
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next i1002
                                End If
                        End Select
                    Next i1001
                End If
            Next i1000
        End If
        ' This is the branch for n = 1. It has the same five-level walk as above over the
        ' vPozicProtivnik tables, with fAdvantage_prize_4Z as the filter.
        If n = 1 Then
            ' Each level reads the same column positions as the n = 2 branch, so both table
            ' families must share that layout.
            For i1000 = 0 To vNumPozicProtivnik20 - 1
                i11 = vPozicProtivnik20(i1000, 0)
                i21 = vPozicProtivnik20(i1000, 1)
                i31 = vPozicProtivnik20(i1000, 3)
                i41 = vPozicProtivnik20(i1000, 4)
                i51 = vPozicProtivnik20(i1000, 5)
                ' Here a row is dropped when fAdvantage_prize_4Z returns True for its column 1.
                ' The n = 2 branch uses fAdvantage_loss for this test.
                If Not f2.fAdvantage_prize_4Z(i21) Then
                    For i1001 = 0 To vNumPozicProtivnik15 - 1
                        i13 = vPozicProtivnik15(i1001, 0)
                        Select Case i13
                            Case i11
                                ' Column 3 (i62) again gives the value that every later pair must
                                ' avoid.
                                iRec10 = vPozicProtivnik15(i1001, 0)
                                i22 = vPozicProtivnik15(i1001, 1)
                                i32 = vPozicProtivnik15(i1001, 2)
                                i42 = vPozicProtivnik15(i1001, 6)
                                i52 = vPozicProtivnik15(i1001, 7)
                                i62 = vPozicProtivnik15(i1001, 3)
                                If True Then
                                    ' Level two scans vPozicProtivnik27 for rows keyed by i22 or
                                    ' i32.
                                    For i1002 = 0 To vNumPozicProtivnik27 - 1
                                        i13 = vPozicProtivnik27(i1002, 0)
                                        Select Case i13
                                            Case i22, i32
                                                i23 = vPozicProtivnik27(i1002, 0)
                                                i33 = vPozicProtivnik27(i1002, 1)
                                                i43 = vPozicProtivnik27(i1002, 2)
                                                i53 = vPozicProtivnik27(i1002, 3)
                                                i63 = vPozicProtivnik27(i1002, 4)
                                                ' Drops a row whose pair (i53, i63) contains i62, as
                                                ' in the other branch.
                                                If Not (i53 = i62) And Not (i63 = i62) Then
                                                    lFlag5 = 0
                                                    ' комбинация - пропуск i13 при подходе по строке i22 либо по строке i32
                                                    If lFlag5 = 0 Then
                                                        ' The same priority holds: the i22 case is tried
                                                        ' first, so fGogol is i32 when both members are
                                                        ' equal.
                                                        Select Case i13
                                                            Case i22
                                                                fGogol = i32
                                                                lFlag5 = 1
                                                        End Select
                                                    End If
                                                    If lFlag5 = 0 Then
                                                        Select Case i13
                                                            Case i32
                                                                fGogol = i22
                                                                lFlag5 = 1
                                                        End Select
                                                    End If
                                                    If lFlag5 = 1 Then
                                                        ' The pair member that was not followed is tested
                                                        ' with fAdvantage_prize_4Z.
                                                        If Not f2.fAdvantage_prize_4Z(fGogol) Then
                                                            ' Level three is again a second pass over the same
                                                            ' table 27, keyed by i33 or i43.
                                                            For i1003 = 0 To vNumPozicProtivnik27 - 1
                                                                i13 = vPozicProtivnik27(i1003, 0)
                                                                Select Case i13
                                                                    Case i33, i43
                                                                        i24 = vPozicProtivnik27(i1003, 0)
                                                                        i34 = vPozicProtivnik27(i1003, 1)
                                                                        i44 = vPozicProtivnik27(i1003, 2)
                                                                        i54 = vPozicProtivnik27(i1003, 3)
                                                                        i64 = vPozicProtivnik27(i1003, 4)
                                                                        ' Skips a repeat of the level-two pair, in either
                                                                        ' order.
                                                                        If i54 = i53 And i64 = i63 Or i54 = i63 And i64 = i53 Then
                                                                        Else
                                                                            If True Then
                                                                                lFlag6 = 0
                                                                                ' комбинация - пропуск i13 при подходе по строке i33 либо по строке i43
                                                                                If lFlag6 = 0 Then
                                                                                    Select Case i13
                                                                                        Case i33
                                                                                            fGogol1 = i43
                                                                                            lFlag6 = 1
                                                                                    End Select
                                                                                End If
                                                                                If lFlag6 = 0 Then
                                                                                    Select Case i13
                                                                                        Case i43
                                                                                            fGogol1 = i33
                                                                                            lFlag6 = 1
                                                                                    End Select
                                                                                End If
                                                                                ' lFlag6 is always 1 here, for the same reason as in
                                                                                ' the n = 2 branch.
                                                                                If lFlag6 = 1 Then
                                                                                    If Not f2.fAdvantage_prize_4Z(fGogol1) Then
                                                                                        ' Level four reads vPozicProtivnik24 with the same
                                                                                        ' column order as vPozicIgrok24.
                                                                                        For i1004 = 0 To vNumPozicProtivnik24 - 1
                                                                                            i13 = vPozicProtivnik24(i1004, 0)
                                                                                            Select Case i13
                                                                                                Case i34, i44
                                                                                                    i25 = vPozicProtivnik24(i1004, 1)
                                                                                                    i35 = vPozicProtivnik24(i1004, 4)
                                                                                                    i45 = vPozicProtivnik24(i1004, 5)
                                                                                                    i55 = vPozicProtivnik24(i1004, 2)
                                                                                                    i65 = vPozicProtivnik24(i1004, 3)
                                                                                                    iRec = vPozicProtivnik24(i1004, 0)
                                                                                                    ' Rejects a row whose pair repeats either earlier
                                                                                                    ' pair in either order.
                                                                                                    If i55 = i53 And i65 = i63 Or i55 = i63 And i65 = i53 Or i55 = i54 And i65 = i64 Or i55 = i64 And i65 = i54 Or i55 = i54 And i65 = i64 Or i55 = i64 And i65 = i54 Then
                                                                                                    Else
                                                                                                        ' The i62 exclusion and the filter on i25 apply here
                                                                                                        ' too. All three operands are evaluated.
                                                                                                        If Not (i55 = i62) And Not (i65 = i62) And Not f2.fAdvantage_prize_4Z(i25) Then
                                                                                                            lFlag7 = 0
                                                                                                            ' комбинация - пропуск i13 при подходе по строке i34 либо по строке i44
                                                                                                            If lFlag7 = 0 Then
                                                                                                                Select Case i13
                                                                                                                    Case i34
                                                                                                                        fGogol2 = i44
                                                                                                                        lFlag7 = 1
                                                                                                                End Select
                                                                                                            End If
                                                                                                            If lFlag7 = 0 Then
                                                                                                                Select Case i13
                                                                                                                    Case i44
                                                                                                                        fGogol2 = i34
                                                                                                                        lFlag7 = 1
                                                                                                                End Select
                                                                                                            End If
                                                                                                            If lFlag7 = 1 Then
                                                                                                                ' The last square passed over must pass
                                                                                                                ' fAdvantage_prize_4Z.
                                                                                                                If Not f2.fAdvantage_prize_4Z(fGogol2) Then
                                                                                                                    ' Unlike the n = 2 gate, this one requires
                                                                                                                    ' fCourseIsResolved_2 to accept i23 both for side n
                                                                                                                    ' (1) and for side 2. The Igrok test is unchanged.
                                                                                                                    If f2.fCourseIsResolved_2(i23, n) And f2.fCourseIsResolved_2(i23, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i23) Or Igrok = "0") Then
                                                                                                                        ' The result goes to vPozicIgrok even in this
                                                                                                                        ' branch, so callers read both cases from the same
                                                                                                                        ' field.
                                                                                                                        vPozicIgrok = i23
                                                                                                                        vFlag3 = 1
                                                                                                                        Return
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next i1004
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next i1003
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next i1002
                                End If
                        End Select
                    Next i1001
                End If
            Next i1000
        End If
    End Sub
End Class

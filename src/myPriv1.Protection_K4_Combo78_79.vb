Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a square poz10 from vPozicProtivnik20 that links rows of the 30, 13, 20, 27, 24
    ''' and 15 tables. Every step needs the squares it checks to give False from
    ''' f2.fAdvantage_prize_4Z. On the first full match the method stores poz10 in vPozicIgrok, sets
    ''' the field vFlag3 to 1 and returns. Otherwise it changes neither. Each level loops over a
    ''' whole table, so the worst-case cost is the product of the row counts.
    ''' </summary>
    Private Sub fProtection_K4_Combo79()


        ' j, k, l and m start as columns 0, 3, 4 and 5 of the matched 13 row, but deeper stages
        ' reuse them: k later holds the one of o and h not at the 27 square, l holds column 1 of a
        ' 24 row, m holds column 0 of a 15 row and j holds the unshared 15 entry. So each name
        ' holds different data at different depths.
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        ' n, together with s and aa, holds the three squares of the 13 row that remain once poz10
        ' is taken out. o and h later hold the two of those three that are left once the second 20
        ' square is taken out.
        Dim n As Integer
        Dim o As Integer
        ' r keeps column 0 of the current 27 row, which is the same value as poz27 and p0. t holds
        ' column 1 of the row found in the second pass over the 20 table.
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer
        ' aa and h are set only inside their first-match chains, and they are read only after that
        ' chain's flag is 1. So values left from an earlier row never reach a test.
        Dim aa As Integer
        Dim h As Integer
        ' u, v, w and q0 come from columns 5, 2, 3 and 0 of the current 24 row. v and w form the
        ' pair compared with the 27 row, and q0 always equals p0 because only 24 rows at p0 are
        ' read.
        Dim u, v, w, q0 As Integer
        ' n1, o1, ab, ac and s0 come from columns 1, 2, 6, 7 and 3 of the current 15 row. n1 and
        ' o1 are paired against the 27 row, and ab and ac must give False.
        Dim n1, o1, ab, ac, s0 As Integer
        ' s1, t1 and aa1 are columns 1, 2 and 4 of the current 27 row, and they stay set while the
        ' 24 and 15 loops below run. aa2 is column 4 of the 24 row.
        Dim s1, t1, aa1, aa2 As Integer
        ' x0 to x2 are scratch values that each new 30 or 13 row overwrites, so at each use they
        ' hold the columns of the row read just before. x3 is column 3 of the 27 row, and x6 and
        ' x7 are columns 8 and 9 of the 13 row.
        Dim x0, x1, x2, x3, x6, x7 As Integer
        ' p0 keeps the matched 27 square for the 24 filter. y0 and z0 are one-shot flags that stop
        ' a chain of If blocks after its first matching branch, in the same way as vFlag4 and the
        ' local vFlag3.
        Dim p0, y0, z0 As Integer

        ' ii indexes the 27 table and iii the second pass over the 20 table. i is not a loop index
        ' here; it receives the 27 entry left over after the 15 pairing.
        Dim i, ii, iii As Integer
        ' i10, i30, i13, i24 and i15 index the nested scans of the tables with those numbers, and
        ' each of these loops restarts from row 0 for every row of the loop around it.
        Dim i10, i30, i13, i20, i27, i24, i15 As Integer
        ' Each poz value holds column 0 of the current row of the table with the same number, and
        ' poz10 is the only one that can become the result.
        Dim poz10, poz30, poz13, poz20, poz27, poz24, poz15 As Integer
        ' poz4z is column 1 of the outer 20 row and must give False for that row to be searched at
        ' all. poz3p is column 3 of the same row.
        Dim poz4z, poz3p As Integer

        ' The local vFlag3 shadows the class field of the same name. Inside this method a plain
        ' vFlag3 is the local, and only Me.vFlag3 reaches the field.
        Dim vFlag2, vFlag3, vFlag4 As Integer

        ' Rows 0 to count-1 are read, so the count must not exceed the array's first dimension. A
        ' count of 0 skips the whole search and leaves vPozicIgrok and the field untouched.
        For i10 = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 of the 20 table is the candidate square. Columns 0, 1, 3, 4 and 5 are read,
            ' so the table needs at least six columns, and an index past its bounds raises
            ' IndexOutOfRangeException.
            poz10 = vPozicProtivnik20(i10, 0)
            poz4z = vPozicProtivnik20(i10, 1)
            poz3p = vPozicProtivnik20(i10, 3)
            x0 = vPozicProtivnik20(i10, 4)
            x1 = vPozicProtivnik20(i10, 5)


            ' Rows whose column 1 square already gives True are skipped before any inner table is
            ' scanned.
            If f2.fAdvantage_prize_4Z(poz4z) = False Then

                ' The 30 table is scanned in full for every 20 row that passes the gate, and each
                ' 30 row that contains poz10 starts the whole deeper search again. At least four
                ' columns of this table are read.
                For i30 = 0 To vNumPozicProtivnik30 - 1
                    poz30 = vPozicProtivnik30(i30, 0)
                    ' x0 to x2 take columns 1 to 3 of this 30 row, replacing the values read from
                    ' the 20 row.
                    x0 = vPozicProtivnik30(i30, 1)
                    x1 = vPozicProtivnik30(i30, 2)
                    x2 = vPozicProtivnik30(i30, 3)

                    ' poz10 must equal column 0 or one of columns 1 to 3 of this 30 row. Only
                    ' whether it occurs matters, not which column it is in.
                    Select Case poz10
                        ' A Case list matches when poz10 equals any one of the four values, so
                        ' duplicates among them make no difference.
                        Case poz30, x0, x1, x2
                            vFlag2 = 1
                        Case Else
                            vFlag2 = 0
                    End Select


                    ' vFlag2 is the match flag at every nesting level. Each use is assigned just
                    ' before its test, so inner loops that overwrite it do not change a decision
                    ' already taken further out.
                    If vFlag2 = 1 Then

                        ' Nothing from the 30 row feeds the 13 search, so for one 20 row the same
                        ' 13 rows are checked again for each matching 30 row. The 13 table needs
                        ' at least ten columns because columns 8 and 9 are read.
                        For i13 = 0 To vNumPozicProtivnik13 - 1
                            poz13 = vPozicProtivnik13(i13, 0)
                            ' x0 to x2 are overwritten again, now with columns 3 to 5 of the 13
                            ' row, and these are the values the split below uses.
                            x0 = vPozicProtivnik13(i13, 3)
                            x1 = vPozicProtivnik13(i13, 4)
                            x2 = vPozicProtivnik13(i13, 5)

                            ' poz10 must match column 0 or columns 3 to 5 of the 13 row. That
                            ' guarantees one of the four branches below fires.
                            Select Case poz10
                                ' Columns 1 and 2 of the 13 row take no part in this match, and
                                ' they are not read anywhere in this method.
                                Case poz13, x0, x1, x2
                                    vFlag2 = 1
                                Case Else
                                    vFlag2 = 0
                            End Select

                            If vFlag2 = 1 Then

                                ' At this point j equals poz13 and k, l and m equal x0, x1 and x2.
                                ' They are copies that later stages overwrite with values from
                                ' other rows.
                                j = vPozicProtivnik13(i13, 0)
                                k = vPozicProtivnik13(i13, 3)
                                l = vPozicProtivnik13(i13, 4)
                                m = vPozicProtivnik13(i13, 5)
                                ' x6 and x7 take no part in the poz10 match. They serve only as
                                ' the pair that must both give False.
                                x6 = vPozicProtivnik13(i13, 8)
                                x7 = vPozicProtivnik13(i13, 9)

                                ' And evaluates both operands, so f2.fAdvantage_prize_4Z runs for
                                ' both squares even when the first one already returns True.
                                If f2.fAdvantage_prize_4Z(x6) = False And f2.fAdvantage_prize_4Z(x7) = False Then

                                    ' Puts the three squares of the 13 row other than poz10 into
                                    ' n, s and aa. Example: poz13 = 5, x0 = 7, x1 = 9, x2 = 11
                                    ' with poz10 = 9 gives n = 5, s = 7, aa = 11. If poz10 appears
                                    ' in two columns, the earlier column wins, because vFlag4
                                    ' blocks the later branches.
                                    vFlag4 = 0
                                    ' The first test always passes because vFlag4 was just
                                    ' cleared. The later tests pass only while no earlier branch
                                    ' has fired.
                                    If vFlag4 = 0 Then
                                        If poz10 = poz13 Then
                                            n = x0
                                            s = x1
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x0 Then
                                            n = poz13
                                            s = x1
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x1 Then
                                            n = poz13
                                            s = x0
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x2 Then
                                            n = poz13
                                            s = x0
                                            aa = x1
                                            vFlag4 = 1
                                        End If
                                    End If


                                    ' The extra 1 = 1 test is always True and adds no condition,
                                    ' here and at the other places it appears.
                                    If vFlag4 = 1 Then
                                        If 1 = 1 Then

                                            ' This is a second, independent pass over
                                            ' vPozicProtivnik20 with its own index. It looks for a
                                            ' row whose column 0 is one of n, s or aa, and column
                                            ' 1 of that row must give False.
                                            For iii = 0 To vNumPozicProtivnik20 - 1
                                                ' Every 20 row whose column 0 is n, s or aa is
                                                ' followed in turn, so one 13 row can branch into as
                                                ' many searches as there are such rows.
                                                poz20 = vPozicProtivnik20(iii, 0)
                                                Select Case poz20
                                                    Case n, s, aa
                                                        vFlag2 = 1
                                                    Case Else
                                                        vFlag2 = 0
                                                End Select
                                                If vFlag2 = 1 Then

                                                    ' Column 1 of the second 20 row plays the same role
                                                    ' that poz4z played for the outer row: it must give
                                                    ' False for this row to be used.
                                                    t = vPozicProtivnik20(iii, 1)

                                                    ' A True result for t drops only this second 20 row,
                                                    ' and the pass goes on with the next one.
                                                    If f2.fAdvantage_prize_4Z(t) = False Then


                                                        ' o and h become the two of n, s and aa other than
                                                        ' poz20. For example, with n = 5, s = 7, aa = 11 and
                                                        ' poz20 = 7, this gives o = 5 and h = 11.
                                                        vFlag3 = 0
                                                        ' As with vFlag4, the first test always passes.
                                                        ' Because poz20 matched one of n, s or aa, one of
                                                        ' the three branches is sure to fire.
                                                        If vFlag3 = 0 Then
                                                            If poz20 = n Then
                                                                o = s
                                                                h = aa
                                                                vFlag3 = 1
                                                            End If
                                                        End If
                                                        If vFlag3 = 0 Then
                                                            If poz20 = s Then
                                                                o = n
                                                                h = aa
                                                                vFlag3 = 1
                                                            End If
                                                        End If
                                                        If vFlag3 = 0 Then
                                                            If poz20 = aa Then
                                                                o = n
                                                                h = s
                                                                vFlag3 = 1
                                                            End If
                                                        End If


                                                        ' vFlag3 is always 1 here, for the reason given
                                                        ' above, so this test never rejects a row.
                                                        If vFlag3 = 1 Then
                                                            If 1 = 1 Then

                                                                ' Scans vPozicProtivnik27 for rows at o or h.
                                                                ' Columns 1 to 4 are kept for the 24 and 15 checks
                                                                ' below, and p0 keeps the matched square so the 24
                                                                ' table can be matched against it.
                                                                For ii = 0 To vNumPozicProtivnik27 - 1
                                                                    ' The 27 table needs at least five columns, because
                                                                    ' columns 0 to 4 are read.
                                                                    poz27 = vPozicProtivnik27(ii, 0)
                                                                    Select Case poz27
                                                                        Case o, h
                                                                            vFlag2 = 1
                                                                        Case Else
                                                                            vFlag2 = 0
                                                                    End Select
                                                                    If vFlag2 = 1 Then


                                                                        p0 = poz27

                                                                        ' s1 and t1 (columns 1 and 2) go to the pairing with
                                                                        ' the 15 row. x3 and aa1 (columns 3 and 4) go to the
                                                                        ' pair test against the 24 row.
                                                                        r = vPozicProtivnik27(ii, 0)
                                                                        s1 = vPozicProtivnik27(ii, 1)
                                                                        t1 = vPozicProtivnik27(ii, 2)
                                                                        x3 = vPozicProtivnik27(ii, 3)
                                                                        aa1 = vPozicProtivnik27(ii, 4)

                                                                        ' poz27 already matched o or h, so one branch always
                                                                        ' fires. k is reset to the one not at poz27,
                                                                        ' replacing the value it took from the 13 row. For
                                                                        ' example, poz27 = 5 with o = 5, h = 11 gives k =
                                                                        ' 11.
                                                                        y0 = 0
                                                                        ' Only two branches are needed because poz27 matched
                                                                        ' o or h. If o and h are equal, the first branch
                                                                        ' fires and k gets the same square as poz27.
                                                                        If y0 = 0 Then
                                                                            If poz27 = o Then
                                                                                k = h
                                                                                y0 = 1
                                                                            End If
                                                                        End If

                                                                        If y0 = 0 Then
                                                                            If poz27 = h Then
                                                                                k = o
                                                                                y0 = 1
                                                                            End If
                                                                        End If

                                                                        If y0 = 1 Then
                                                                            ' The square left between o and h must give False
                                                                            ' before any 24 row is looked at. A True result
                                                                            ' drops this 27 row and moves on to the next one.
                                                                            If f2.fAdvantage_prize_4Z(k) = False Then


                                                                                ' Only 24 rows whose column 0 equals p0, the square
                                                                                ' of the 27 row, are used.
                                                                                For i24 = 0 To vNumPozicProtivnik24 - 1
                                                                                    ' The 24 table needs at least six columns because
                                                                                    ' columns 0 to 5 are read. Every row at p0 is tried,
                                                                                    ' not just the first.
                                                                                    poz24 = vPozicProtivnik24(i24, 0)
                                                                                    If poz24 = p0 Then
                                                                                        ' l is overwritten with column 1 of the 24 row,
                                                                                        ' replacing the 13 row's column 4 that it held
                                                                                        ' before.
                                                                                        l = vPozicProtivnik24(i24, 1)
                                                                                        aa2 = vPozicProtivnik24(i24, 4)
                                                                                        u = vPozicProtivnik24(i24, 5)

                                                                                        ' v and w, columns 2 and 3, form the pair checked
                                                                                        ' against x3 and aa1 from the 27 row.
                                                                                        v = vPozicProtivnik24(i24, 2)
                                                                                        w = vPozicProtivnik24(i24, 3)
                                                                                        q0 = vPozicProtivnik24(i24, 0)
                                                                                        ' Rejects the 24 row when its columns 2 and 3 hold
                                                                                        ' the same pair as columns 3 and 4 of the 27 row, in
                                                                                        ' either order. For example, x3 = 4, aa1 = 6 rejects
                                                                                        ' v = 6, w = 4.
                                                                                        If (x3 = v And aa1 = w) Or (aa1 = v And x3 = w) Then

                                                                                        Else

                                                                                            ' Columns 1, 4 and 5 of the 24 row must all give
                                                                                            ' False. With And, all three calls always run.
                                                                                            If f2.fAdvantage_prize_4Z(l) = False And f2.fAdvantage_prize_4Z(aa2) = False And f2.fAdvantage_prize_4Z(u) = False Then
                                                                                                If 1 = 1 Then

                                                                                                    ' Uses only rows of vPozicProtivnik15 at poz10. m is
                                                                                                    ' overwritten with column 0, replacing the value
                                                                                                    ' from the 13 row.
                                                                                                    For i15 = 0 To vNumPozicProtivnik15 - 1
                                                                                                        ' The 15 table needs at least eight columns because
                                                                                                        ' columns 0 to 7 are read. Like the other levels, it
                                                                                                        ' is scanned from row 0 for every 24 row that
                                                                                                        ' passes.
                                                                                                        poz15 = vPozicProtivnik15(i15, 0)
                                                                                                        Select Case poz15
                                                                                                            ' Matching on poz10 ties the end of the chain back
                                                                                                            ' to the outer candidate.
                                                                                                            Case poz10
                                                                                                                vFlag2 = 1
                                                                                                            Case Else
                                                                                                                vFlag2 = 0
                                                                                                        End Select
                                                                                                        If vFlag2 = 1 Then



                                                                                                            ' m now equals poz10, since only rows at poz10 reach
                                                                                                            ' this point.
                                                                                                            m = vPozicProtivnik15(i15, 0)
                                                                                                            n1 = vPozicProtivnik15(i15, 1)
                                                                                                            o1 = vPozicProtivnik15(i15, 2)
                                                                                                            ab = vPozicProtivnik15(i15, 6)
                                                                                                            ac = vPozicProtivnik15(i15, 7)
                                                                                                            ' s0 keeps column 3 of the 15 row. The tests below
                                                                                                            ' read only columns 1, 2, 6 and 7.
                                                                                                            s0 = vPozicProtivnik15(i15, 3)

                                                                                                            ' Columns 6 and 7 of the 15 row must both give
                                                                                                            ' False.
                                                                                                            If f2.fAdvantage_prize_4Z(ab) = False And f2.fAdvantage_prize_4Z(ac) = False Then

                                                                                                                ' Looks for a square shared between columns 1 and 2
                                                                                                                ' of the 27 row (s1, t1) and columns 1 and 2 of the
                                                                                                                ' 15 row (n1, o1). j gets the 15 entry that is not
                                                                                                                ' shared, and i gets the 27 entry that is not
                                                                                                                ' shared. Example: s1 = 4, t1 = 6, n1 = 6, o1 = 8
                                                                                                                ' matches at t1 = n1 and gives j = 8, i = 4. s1 is
                                                                                                                ' tried before t1, so if both are shared the s1
                                                                                                                ' pairing wins. If nothing is shared, z0 stays 0 and
                                                                                                                ' this 15 row is passed over.
                                                                                                                z0 = 0
                                                                                                                ' z0 is cleared for each 15 row, so a pairing found
                                                                                                                ' for an earlier row does not carry over.
                                                                                                                If z0 = 0 Then
                                                                                                                    ' The four tests cover every way one of s1 and t1
                                                                                                                    ' can equal one of n1 and o1. n1 is also tried
                                                                                                                    ' before o1, so for example s1 = n1 = o1 = 4 gives j
                                                                                                                    ' = o1 = 4 and i = t1.
                                                                                                                    If s1 = n1 Then
                                                                                                                        j = o1
                                                                                                                        i = t1
                                                                                                                        z0 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If z0 = 0 Then
                                                                                                                    If s1 = o1 Then
                                                                                                                        j = n1
                                                                                                                        i = t1
                                                                                                                        z0 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If z0 = 0 Then
                                                                                                                    If t1 = n1 Then
                                                                                                                        j = o1
                                                                                                                        i = s1
                                                                                                                        z0 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If z0 = 0 Then
                                                                                                                    If t1 = o1 Then
                                                                                                                        j = n1
                                                                                                                        i = s1
                                                                                                                        z0 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' z0 is 0 only when s1, t1, n1 and o1 share no
                                                                                                                ' square. In that case i and j are not reassigned
                                                                                                                ' and are not used for this row.
                                                                                                                If z0 = 1 Then
                                                                                                                    ' Both leftover squares, one from the 15 row and one
                                                                                                                    ' from the 27 row, must give False before poz10 is
                                                                                                                    ' accepted.
                                                                                                                    If f2.fAdvantage_prize_4Z(j) = False And f2.fAdvantage_prize_4Z(i) = False Then
                                                                                                                        ' The first row combination that passes every check
                                                                                                                        ' decides the result, so changing the order of any
                                                                                                                        ' loop can change which poz10 is chosen. Exit Sub
                                                                                                                        ' leaves all the nested loops at once.
                                                                                                                        vPozicIgrok = poz10
                                                                                                                        ' Me. is required here: the local vFlag3 declared
                                                                                                                        ' above shadows the field, so a plain vFlag3 would
                                                                                                                        ' set only the local and callers would never see the
                                                                                                                        ' match.
                                                                                                                        Me.vFlag3 = 1

                                                                                                                        Exit Sub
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


                                                                    End If

                                                                Next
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

                Next
            End If


        Next


    End Sub

    ''' <summary>
    ''' Starts like fProtection_K4_Combo79 (a 20 row, a 30 row, a 13 row, then a second 20 row) but
    ''' takes a longer chain after that. Next come the 27 row at that second 20 square, a second 13
    ''' row at column 1 or 2 of that 27 row, and a 24 row at column 3 or 4 of that 13 row. Last is a
    ''' second 27 row at o or y, which must not repeat the earlier pairs. The result is reported the
    ''' same way: vPozicIgrok and Me.vFlag3 = 1 on the first match, nothing changed otherwise.
    ''' </summary>
    Private Sub fProtection_K4_Combo78()

        ' j, k, l and m first take columns 0, 3, 4 and 5 of the outer 13 row. The i13b loop then
        ' replaces them with the same columns of the second 13 row, and from that point every test
        ' uses the second row's values.
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        ' o and y hold the two leftover 13 squares other than the second 20 square. The second 27
        ' scan matches on them, and l0 is set to the one not at that 27 row.
        Dim o As Integer
        ' v first holds column 1 of the second 20 row for its gate test, then column 2 of each 24
        ' row for the pair tests.
        Dim v As Integer
        Dim y As Integer
        ' z, with n and aa, holds the three squares of the outer 13 row other than poz10.
        Dim z As Integer
        Dim aa As Integer
        ' h keeps the second 20 square, which is the only column 0 value the first 27 scan
        ' accepts.
        Dim h As Integer
        ' r, s, t and aa1 are columns 0, 1, 2 and 4 of the first 27 row. s and t choose the second
        ' 13 row, and x3 with aa1 is the pair that the 24 row and the second 27 row must not
        ' repeat.
        Dim r, s, t, aa1 As Integer
        ' u1, aa2, u, w and q0 are columns 1, 4, 5, 3 and 0 of the current 24 row. q0 is k or l,
        ' and it must then appear in column 1 or 2 of the second 27 row.
        Dim u1, aa2, u, w, q0 As Integer
        ' r1, s1 and t1 are columns 0, 1 and 2 of the second 27 row, and s1 and t1 are searched
        ' for q0.
        Dim r1, s1, t1 As Integer
        ' x0 to x2 are scratch values overwritten by each 30 row and then each 13 row. x3 is
        ' column 3 of the first 27 row, x4 and x5 are columns 3 and 4 of the second one, and x6
        ' and x7 are columns 8 and 9 of a 13 row.
        Dim x0, x1, x2, x3, x4, x5, x6, x7 As Integer
        ' w0 is the other of s and t, and m0 and aa0 are the two of k, l and m other than the 24
        ' square.
        Dim w0, m0, aa0 As Integer
        ' l0, n0 and o0 are the three leftover squares that are tested together just before a
        ' match is accepted.
        Dim l0, n0, o0 As Integer
        ' b0 to f0 are one-shot flags. Each is cleared before its own chain of If blocks, so only
        ' the first matching branch assigns, and d0, e0 and f0 also record whether their branch
        ' was found at all.
        Dim b0, c0, d0, e0, f0 As Integer

        ' ii indexes the first 27 scan and iii the second pass over the 20 table.
        Dim i, ii, iii As Integer
        ' i13 and i13b both walk the 13 table, and ii and i27 both walk the 27 table. Keeping the
        ' indexes separate lets the inner pass run without moving the outer one.
        Dim i10, i30, i13, i13b, i20, i27, i24 As Integer
        ' Each poz value holds column 0 of the current row of its table. poz13 and poz27 are each
        ' reused by two nested passes.
        Dim poz10, poz30, poz13, poz20, poz27, poz24 As Integer
        ' poz4z is column 1 of the outer 20 row and gates the whole search for that row. poz3p is
        ' column 3 of the same row.
        Dim poz4z, poz3p As Integer

        ' vFlag2 is the match flag for the 30, outer 13, first 27 and second 27 tests. Each is set
        ' right before its own If, so inner writes do not alter an outer decision already made.
        Dim vFlag2 As Integer
        ' This local vFlag3 shadows the class field as well, so the result must be written through
        ' Me.vFlag3.
        Dim vFlag3 As Integer
        ' vFlag4 first guards the split of the outer 13 row, then serves as the match flag in the
        ' i13b and i24 loops.
        Dim vFlag4 As Integer
        ' vFlag5 is the match flag for the second 20 pass only, and no deeper level writes it.
        Dim vFlag5 As Integer



        ' The same count rule as in fProtection_K4_Combo79 applies. An empty table at any level
        ' means nothing is found.
        For i10 = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 of the 20 row is the candidate. Columns 0, 1, 3, 4 and 5 are read, so the
            ' table needs at least six columns.
            poz10 = vPozicProtivnik20(i10, 0)
            poz4z = vPozicProtivnik20(i10, 1)
            poz3p = vPozicProtivnik20(i10, 3)
            x0 = vPozicProtivnik20(i10, 4)
            x1 = vPozicProtivnik20(i10, 5)


            ' A 20 row whose column 1 gives True is skipped before any other table is touched.
            If f2.fAdvantage_prize_4Z(poz4z) = False Then

                ' As in fProtection_K4_Combo79, nothing from the 30 row is passed on, so each
                ' matching 30 row repeats the same deeper search.
                For i30 = 0 To vNumPozicProtivnik30 - 1
                    poz30 = vPozicProtivnik30(i30, 0)
                    x0 = vPozicProtivnik30(i30, 1)
                    x1 = vPozicProtivnik30(i30, 2)
                    x2 = vPozicProtivnik30(i30, 3)

                    ' poz10 must appear in column 0 or in one of columns 1 to 3 of the 30 row.
                    Select Case poz10
                        Case poz30, x0, x1, x2
                            vFlag2 = 1
                        Case Else
                            vFlag2 = 0
                    End Select

                    If vFlag2 = 1 Then

                        ' The 13 table must have at least ten columns, since columns 8 and 9 are
                        ' read here and again in the i13b pass.
                        For i13 = 0 To vNumPozicProtivnik13 - 1
                            poz13 = vPozicProtivnik13(i13, 0)
                            x0 = vPozicProtivnik13(i13, 3)
                            x1 = vPozicProtivnik13(i13, 4)
                            x2 = vPozicProtivnik13(i13, 5)

                            ' poz10 must be column 0 or one of columns 3 to 5 of the outer 13 row,
                            ' so one of the split branches below is sure to fire.
                            Select Case poz10
                                Case poz13, x0, x1, x2
                                    vFlag2 = 1
                                Case Else
                                    vFlag2 = 0
                            End Select

                            If vFlag2 = 1 Then
                                ' These values of j, k, l and m are replaced by the i13b pass
                                ' before any later test reads them.
                                j = vPozicProtivnik13(i13, 0)
                                k = vPozicProtivnik13(i13, 3)
                                l = vPozicProtivnik13(i13, 4)
                                m = vPozicProtivnik13(i13, 5)
                                x6 = vPozicProtivnik13(i13, 8)
                                x7 = vPozicProtivnik13(i13, 9)

                                ' And runs both calls, and the outer 13 row is used only if
                                ' columns 8 and 9 both give False.
                                If f2.fAdvantage_prize_4Z(x6) = False And f2.fAdvantage_prize_4Z(x7) = False Then
                                    ' Splits as in fProtection_K4_Combo79, with the second
                                    ' leftover in z. For example, poz13 = 5, x0 = 7, x1 = 9, x2 =
                                    ' 11 and poz10 = 7 give n = 5, z = 9 and aa = 11.
                                    vFlag4 = 0
                                    If vFlag4 = 0 Then
                                        If poz10 = poz13 Then
                                            n = x0
                                            z = x1
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x0 Then
                                            n = poz13
                                            z = x1
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x1 Then
                                            n = poz13
                                            z = x0
                                            aa = x2
                                            vFlag4 = 1
                                        End If
                                    End If
                                    If vFlag4 = 0 Then
                                        If poz10 = x2 Then
                                            n = poz13
                                            z = x0
                                            aa = x1
                                            vFlag4 = 1
                                        End If
                                    End If


                                    ' vFlag4 is 1 here because poz10 matched one of the four
                                    ' columns.
                                    If vFlag4 = 1 Then
                                        If 1 = 1 Then

                                            ' Every 20 row at n, z or aa is followed in turn. This
                                            ' pass has its own index, iii, and does not move i10.
                                            For iii = 0 To vNumPozicProtivnik20 - 1
                                                poz20 = vPozicProtivnik20(iii, 0)
                                                Select Case poz20
                                                    Case n, z, aa
                                                        vFlag5 = 1
                                                    Case Else
                                                        vFlag5 = 0
                                                End Select
                                                If vFlag5 = 1 Then

                                                    ' h keeps this 20 row's square. The first 27 scan
                                                    ' below matches on h itself, not on o or y as in
                                                    ' fProtection_K4_Combo79.
                                                    h = poz20
                                                    v = vPozicProtivnik20(iii, 1)

                                                    ' Column 1 of the second 20 row must give False, as
                                                    ' column 1 of the outer row did.
                                                    If f2.fAdvantage_prize_4Z(v) = False Then


                                                        ' o and y become the two of n, z and aa other than
                                                        ' poz20. These are the squares the second 27 scan
                                                        ' looks for.
                                                        vFlag3 = 0
                                                        ' For example, n = 5, z = 9, aa = 11 and poz20 = 9
                                                        ' give o = 5 and y = 11, while h stays 9.
                                                        If vFlag3 = 0 Then
                                                            If poz20 = n Then
                                                                o = z
                                                                y = aa
                                                                vFlag3 = 1
                                                            End If
                                                        End If
                                                        If vFlag3 = 0 Then
                                                            If poz20 = z Then
                                                                o = n
                                                                y = aa
                                                                vFlag3 = 1
                                                            End If
                                                        End If
                                                        If vFlag3 = 0 Then
                                                            If poz20 = aa Then
                                                                o = n
                                                                y = z
                                                                vFlag3 = 1
                                                            End If
                                                        End If


                                                        ' vFlag3 is always 1 here because poz20 matched n, z
                                                        ' or aa.
                                                        If vFlag3 = 1 Then
                                                            If 1 = 1 Then

                                                                ' This first 27 scan takes the row at h. Its columns
                                                                ' 1 and 2 (s, t) lead to the 13 table, and its
                                                                ' columns 3 and 4 (x3, aa1) form the pair used by
                                                                ' both rejection tests.
                                                                For ii = 0 To vNumPozicProtivnik27 - 1
                                                                    ' Only 27 rows whose column 0 equals h pass, and at
                                                                    ' least five columns of the table are read.
                                                                    poz27 = vPozicProtivnik27(ii, 0)
                                                                    Select Case poz27
                                                                        Case h
                                                                            vFlag2 = 1
                                                                        Case Else
                                                                            vFlag2 = 0
                                                                    End Select
                                                                    If vFlag2 = 1 Then


                                                                        ' r equals h for every row that reaches this point.
                                                                        r = vPozicProtivnik27(ii, 0)
                                                                        s = vPozicProtivnik27(ii, 1)
                                                                        t = vPozicProtivnik27(ii, 2)
                                                                        x3 = vPozicProtivnik27(ii, 3)
                                                                        aa1 = vPozicProtivnik27(ii, 4)


                                                                        ' This is a second pass over vPozicProtivnik13 with
                                                                        ' its own index, i13b. It overwrites poz13, j, k, l,
                                                                        ' m, x6, x7 and vFlag4. The outer i13 loop reads
                                                                        ' these again at the start of each iteration, and
                                                                        ' vFlag4 has already been tested for this i13 row,
                                                                        ' so the outer loop is not disturbed.
                                                                        For i13b = 0 To vNumPozicProtivnik13 - 1
                                                                            ' Only 13 rows whose column 0 is s or t pass. The
                                                                            ' second 13 row is found through the first 27 row,
                                                                            ' not through poz10.
                                                                            poz13 = vPozicProtivnik13(i13b, 0)
                                                                            Select Case poz13
                                                                                Case s, t
                                                                                    vFlag4 = 1
                                                                                Case Else
                                                                                    vFlag4 = 0
                                                                            End Select
                                                                            If vFlag4 = 1 Then


                                                                                ' k and l, columns 3 and 4 of the second 13 row,
                                                                                ' pick the 24 rows. m, column 5, is the third square
                                                                                ' for the m0 and aa0 split.
                                                                                j = vPozicProtivnik13(i13b, 0)
                                                                                k = vPozicProtivnik13(i13b, 3)
                                                                                l = vPozicProtivnik13(i13b, 4)
                                                                                m = vPozicProtivnik13(i13b, 5)
                                                                                x6 = vPozicProtivnik13(i13b, 8)
                                                                                x7 = vPozicProtivnik13(i13b, 9)
                                                                                ' As with the outer row, columns 8 and 9 of the
                                                                                ' second 13 row must both give False.
                                                                                If f2.fAdvantage_prize_4Z(x6) = False And f2.fAdvantage_prize_4Z(x7) = False Then
                                                                                    ' w0 is the other of s and t; for example, s = 3, t
                                                                                    ' = 8 with poz13 = 8 gives w0 = 3. w0 must give
                                                                                    ' False.
                                                                                    b0 = 0
                                                                                    If b0 = 0 Then
                                                                                        If poz13 = s Then
                                                                                            w0 = t
                                                                                            b0 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If b0 = 0 Then
                                                                                        If poz13 = t Then
                                                                                            w0 = s
                                                                                            b0 = 1
                                                                                        End If
                                                                                    End If

                                                                                    ' b0 is always 1 here since poz13 matched s or t. If
                                                                                    ' s equals t, the first branch fires and w0 equals
                                                                                    ' poz13.
                                                                                    If b0 = 1 Then
                                                                                        If f2.fAdvantage_prize_4Z(w0) = False Then


                                                                                            ' Takes 24 rows whose column 0 is k or l, which are
                                                                                            ' columns 3 and 4 of the second 13 row.
                                                                                            For i24 = 0 To vNumPozicProtivnik24 - 1
                                                                                                ' Every 24 row at k or l is tried. The table needs
                                                                                                ' at least six columns, since columns 0 to 5 are
                                                                                                ' read.
                                                                                                poz24 = vPozicProtivnik24(i24, 0)
                                                                                                Select Case poz24
                                                                                                    Case k, l
                                                                                                        vFlag4 = 1
                                                                                                    Case l
                                                                                                        vFlag4 = 1
                                                                                                    Case Else
                                                                                                        vFlag4 = 0
                                                                                                End Select
                                                                                                If vFlag4 = 1 Then

                                                                                                    ' u1, aa2 and u are the three 24 squares that must
                                                                                                    ' all give False below.
                                                                                                    u1 = vPozicProtivnik24(i24, 1)
                                                                                                    aa2 = vPozicProtivnik24(i24, 4)
                                                                                                    u = vPozicProtivnik24(i24, 5)

                                                                                                    ' v is reused here and now holds column 2 of the 24
                                                                                                    ' row. The 20 row's column 1, which it held before,
                                                                                                    ' was already tested, and the pair check further
                                                                                                    ' down uses this new value.
                                                                                                    v = vPozicProtivnik24(i24, 2)
                                                                                                    w = vPozicProtivnik24(i24, 3)
                                                                                                    ' q0 is the 24 square itself, either k or l, and it
                                                                                                    ' must later be found in column 1 or 2 of the second
                                                                                                    ' 27 row.
                                                                                                    q0 = vPozicProtivnik24(i24, 0)

                                                                                                    ' Rejects the 24 row when columns 2 and 3 repeat the
                                                                                                    ' first 27 row's pair, x3 and aa1, in either order.
                                                                                                    ' The empty Then branch means the row is skipped.
                                                                                                    If (x3 = v And aa1 = w) Or (aa1 = v And x3 = w) Then
                                                                                                        'nothing
                                                                                                    Else


                                                                                                        ' With And, all three calls run even when one
                                                                                                        ' already gives True.
                                                                                                        If f2.fAdvantage_prize_4Z(u1) = False And f2.fAdvantage_prize_4Z(aa2) = False And f2.fAdvantage_prize_4Z(u) = False Then

                                                                                                            ' m0 and aa0 become the two of k, l and m other than
                                                                                                            ' poz24. For example, k = 2, l = 5, m = 9 with poz24
                                                                                                            ' = 5 gives m0 = 2, aa0 = 9.
                                                                                                            c0 = 0
                                                                                                            If c0 = 0 Then
                                                                                                                If poz24 = k Then
                                                                                                                    m0 = l
                                                                                                                    aa0 = m
                                                                                                                    c0 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If c0 = 0 Then
                                                                                                                If poz24 = l Then
                                                                                                                    m0 = k
                                                                                                                    aa0 = m
                                                                                                                    c0 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If c0 = 0 Then
                                                                                                                If poz24 = m Then
                                                                                                                    m0 = k
                                                                                                                    aa0 = l
                                                                                                                    c0 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            ' c0 is 1 whenever this point is reached, since
                                                                                                            ' poz24 matched k or l.
                                                                                                            If c0 = 1 Then

                                                                                                                ' This second scan of vPozicProtivnik27 uses its own
                                                                                                                ' index, i27, separate from the ii loop, and looks
                                                                                                                ' for rows at o or y.
                                                                                                                For i27 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                    ' The 27 table is walked again from row 0 for every
                                                                                                                    ' 24 row that passes. The second 27 row is found
                                                                                                                    ' through o and y, the two leftovers of the outer 13
                                                                                                                    ' row.
                                                                                                                    poz27 = vPozicProtivnik27(i27, 0)
                                                                                                                    Select Case poz27
                                                                                                                        Case o, y
                                                                                                                            vFlag2 = 1
                                                                                                                        Case Else
                                                                                                                            vFlag2 = 0
                                                                                                                    End Select
                                                                                                                    If vFlag2 = 1 Then

                                                                                                                        ' x4 and x5, columns 3 and 4 of this row, form the
                                                                                                                        ' pair compared below, and s1 and t1 are searched
                                                                                                                        ' for q0.
                                                                                                                        r1 = vPozicProtivnik27(i27, 0)
                                                                                                                        s1 = vPozicProtivnik27(i27, 1)
                                                                                                                        t1 = vPozicProtivnik27(i27, 2)
                                                                                                                        x4 = vPozicProtivnik27(i27, 3)
                                                                                                                        x5 = vPozicProtivnik27(i27, 4)

                                                                                                                        ' Rejects this second 27 row when its columns 3 and
                                                                                                                        ' 4 repeat the first 27 row's pair (x3, aa1) or the
                                                                                                                        ' 24 row's pair (v, w), in either order.
                                                                                                                        If (x3 = x4 And aa1 = x5) Or (aa1 = x4 And x3 = x5) Or (v = x4 And w = x5) Or (w = x4 And v = x5) Then
                                                                                                                            'nothing
                                                                                                                        Else

                                                                                                                            ' d0 always becomes 1 here because poz27 is o or y.
                                                                                                                            ' l0 is the one of the two that is not at poz27.
                                                                                                                            d0 = 0
                                                                                                                            ' For example, o = 5, y = 11 and poz27 = 11 give l0
                                                                                                                            ' = 5. If o equals y, the first branch fires and l0
                                                                                                                            ' equals poz27.
                                                                                                                            If d0 = 0 Then
                                                                                                                                If poz27 = o Then
                                                                                                                                    l0 = y
                                                                                                                                    d0 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If d0 = 0 Then
                                                                                                                                If poz27 = y Then
                                                                                                                                    l0 = o
                                                                                                                                    d0 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' n0 is the entry in columns 1 and 2 of this 27 row
                                                                                                                            ' other than q0, the 24 square. If q0 is in neither
                                                                                                                            ' column, e0 stays 0 and the row is rejected.
                                                                                                                            e0 = 0
                                                                                                                            ' For example, q0 = 2, s1 = 2 and t1 = 6 give n0 =
                                                                                                                            ' 6. If s1 and t1 both equal q0, the first branch
                                                                                                                            ' fires and n0 is q0 as well.
                                                                                                                            If e0 = 0 Then
                                                                                                                                If q0 = s1 Then
                                                                                                                                    n0 = t1
                                                                                                                                    e0 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If e0 = 0 Then
                                                                                                                                If q0 = t1 Then
                                                                                                                                    n0 = s1
                                                                                                                                    e0 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' poz10 must be m0 or aa0, and o0 is the other one.
                                                                                                                            ' For example, m0 = 2, aa0 = 9, poz10 = 9 gives o0 =
                                                                                                                            ' 2.
                                                                                                                            f0 = 0
                                                                                                                            ' Unlike d0, f0 is not assured. m0 and aa0 come from
                                                                                                                            ' the second 13 row, and nothing earlier makes poz10
                                                                                                                            ' one of them, so f0 can stay 0 and the row is then
                                                                                                                            ' rejected.
                                                                                                                            If f0 = 0 Then
                                                                                                                                If poz10 = m0 Then
                                                                                                                                    o0 = aa0
                                                                                                                                    f0 = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If f0 = 0 Then
                                                                                                                                If poz10 = aa0 Then
                                                                                                                                    o0 = m0
                                                                                                                                    f0 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' All three leftover squares must have been found
                                                                                                                            ' and must give False before poz10 is accepted.
                                                                                                                            If d0 = 1 And e0 = 1 And f0 = 1 Then
                                                                                                                                ' With And, all three calls run even if one already
                                                                                                                                ' gives True. A True from any of them lets the
                                                                                                                                ' search go on with the next row of the i27 loop.
                                                                                                                                If f2.fAdvantage_prize_4Z(l0) = False And f2.fAdvantage_prize_4Z(n0) = False And f2.fAdvantage_prize_4Z(o0) = False Then
                                                                                                                                    ' Only poz10 leaves the method. The other squares
                                                                                                                                    ' found along the chain are locals and are gone once
                                                                                                                                    ' it returns.
                                                                                                                                    vPozicIgrok = poz10
                                                                                                                                    ' Me. is required for the same reason as in
                                                                                                                                    ' fProtection_K4_Combo79: the local vFlag3 shadows
                                                                                                                                    ' the class field, so only Me.vFlag3 reaches it.
                                                                                                                                    Me.vFlag3 = 1
                                                                                                                                    ' Leaving here skips the remaining rows of every
                                                                                                                                    ' table, so a later combination that would also pass
                                                                                                                                    ' is never seen.
                                                                                                                                    Exit Sub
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
                                                                                End If


                                                                            End If
                                                                        Next




                                                                    End If

                                                                Next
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

                Next
            End If


        Next


    End Sub

End Class

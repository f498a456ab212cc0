Partial Public Class myPriv1

    ''' <summary>
    ''' This scans only the opponent's tables. It chains a 20 row, a 30 row, a 13 row, a 27 row,
    ''' three 24 rows and a 15 row that all connect through shared cells, with every pair of 24/27
    ''' cells distinct. On the first full match it records d11 as the move, sets vFlag3 to 1 and
    ''' returns. If any count is 0, or nothing matches, it returns with vPozicIgrok and vFlag3
    ''' unchanged.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_13_Plus_11B_13Z_Plus_13Z_23_Plus_11B_33_12_Plus_13_12()
        ' VB gives every name in this Dim list the type Integer from the one trailing As Integer.
        ' Many of these names are reassigned at deeper levels with other table columns, so a name
        ' means whatever column was stored in it last on the current path, not what its first read
        ' suggests.
        Dim d11, d12, d13, d14, d15, d16, d17, d18, d111, d112, d113, d114, d115, d116, d117, d118, d211, d212, d213, d214, d215, d216, d217, d218, d311, d312, d313, d314, d315, d316, d317, d318 As Integer
        ' d5, d6, d7, d8 and d10 are the first-match flags of the split chains. Each one is set
        ' back to 0 right before its chain, so a match left over from an earlier row can never
        ' make a later row skip its own split.
        Dim d5, d6, d7, d8, d10, d19, d21, d23, d24, d25, d26, d27, d28, d31, d33, d34, d219, d221, d224, d319, d320, d321, d411, d422, d423 As Integer
        '=======================================================при ходах в 13 делается проверка
        'встречаются ситуации:
        '    0      -
        '14Z 14 11B 13
        For b1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' d113 to d115 (columns 3 to 5) are the allowed cells for the first pair test. d16
            ' (column 1) is tested here and again at the very end against the first 24 row.
            d11 = myGlobalData.vPozicProtivnik20(b1, 0)
            ' d16 is read once for each 20 row and never reassigned in this method. The final
            ' comparison with d25 and d117, deep inside the scans, therefore sees the same value
            ' that passed the fAdvantage_prize_4Z test just below.
            d16 = myGlobalData.vPozicProtivnik20(b1, 1)
            ' d113, d114 and d115 are not assigned anywhere else in this method, so all nested
            ' scans under this 20 row compare against the same three cells.
            d113 = myGlobalData.vPozicProtivnik20(b1, 3)
            d114 = myGlobalData.vPozicProtivnik20(b1, 4)
            d115 = myGlobalData.vPozicProtivnik20(b1, 5)
            ' All tests in this method use fAdvantage_prize_4Z because every table read is an
            ' opponent table.
            If Not myGlobalData.f2.fAdvantage_prize_4Z(d16) Then
                ' With vNumPozicProtivnik30 equal to 0 the For body never runs. The whole nested
                ' search is then skipped for every 20 row, and the method returns without a move.
                For b4 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Only columns 0 to 2 of the 30 row are compared. Any one of the three being
                    ' equal to d11 is enough to open the 13 scan.
                    d12 = myGlobalData.vPozicProtivnik30(b4, 0)
                    d17 = myGlobalData.vPozicProtivnik30(b4, 1)
                    d112 = myGlobalData.vPozicProtivnik30(b4, 2)
                    ' The values read from the 30 row serve only as a gate: d12, d17 and d112 are
                    ' overwritten by the 13 row just below. The 13 scan therefore runs once for
                    ' every 30 row that contains d11.
                    If d11 = d12 Or d11 = d17 Or d11 = d112 Then
                        ' Apart from being reached, the 13 scan takes nothing from the current 30
                        ' row. Each 13 row is judged against d11 alone, starting again from row 0
                        ' every time.
                        For bb = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            ' d12, d17, d112 and d116 now hold columns 0, 3, 4 and 5 of the 13
                            ' row. Columns 1 and 2 of this table are not read.
                            d12 = myGlobalData.vPozicProtivnik13(bb, 0)
                            d17 = myGlobalData.vPozicProtivnik13(bb, 3)
                            d112 = myGlobalData.vPozicProtivnik13(bb, 4)
                            d116 = myGlobalData.vPozicProtivnik13(bb, 5)
                            ' A 13 row goes further only if d11 sits in one of the four cell
                            ' columns. Columns 8 and 9 are tested separately, after they have been
                            ' copied out.
                            If d11 = d12 Or d11 = d17 Or d11 = d112 Or d11 = d116 Then
                                d21 = myGlobalData.vPozicProtivnik13(bb, 0)
                                d26 = myGlobalData.vPozicProtivnik13(bb, 3)
                                d213 = myGlobalData.vPozicProtivnik13(bb, 4)
                                d215 = myGlobalData.vPozicProtivnik13(bb, 5)
                                ' Columns 8 and 9 go into names of their own because d12 to d116
                                ' must keep the four cell values intact until the split chain
                                ' below has used them.
                                d219 = myGlobalData.vPozicProtivnik13(bb, 8)
                                d221 = myGlobalData.vPozicProtivnik13(bb, 9)
                                ' Columns 8 and 9 of the 13 row must both fail fAdvantage_prize_4Z
                                ' before its cells are split up below.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(d219) And Not myGlobalData.f2.fAdvantage_prize_4Z(d221) Then
                                    ' d5 is reset for each accepted 13 row, so one chain result
                                    ' never carries over to the next row of the bb loop.
                                    d5 = 0
                                    ' This is a first-match-wins chain. d13, d18 and d214 get the
                                    ' three cells of the 13 row other than d11, with columns 0, 3,
                                    ' 4 and 5 tried in that order. For example, with cells (50,
                                    ' 51, 52, 53) and d11 = 52, they become 50, 51 and 53. If d11
                                    ' appears in two columns, only the first is dropped.
                                    If d5 = 0 Then
                                        ' Column 0 holds d11, so the other three cells come from
                                        ' columns 3, 4 and 5.
                                        If d11 = d12 Then
                                            d13 = d17
                                            d18 = d112
                                            d214 = d116
                                            d5 = 1
                                        End If
                                    End If
                                    If d5 = 0 Then
                                        ' Column 3 holds d11, so the other three cells come from
                                        ' columns 0, 4 and 5.
                                        If d11 = d17 Then
                                            d13 = d12
                                            d18 = d112
                                            d214 = d116
                                            d5 = 1
                                        End If
                                    End If
                                    If d5 = 0 Then
                                        ' Column 4 holds d11, so the other three cells come from
                                        ' columns 0, 3 and 5.
                                        If d11 = d112 Then
                                            d13 = d12
                                            d18 = d17
                                            d214 = d116
                                            d5 = 1
                                        End If
                                    End If
                                    If d5 = 0 Then
                                        ' Column 5 holds d11, so the other three cells come from
                                        ' columns 0, 3 and 4.
                                        If d11 = d116 Then
                                            d13 = d12
                                            d18 = d17
                                            d214 = d112
                                            d5 = 1
                                        End If
                                    End If
                                    ' One of the four branches above always fires. The test before
                                    ' the column 8/9 check already required d11 to equal one of
                                    ' these same four values, so d5 is 1 whenever this point is
                                    ' reached.
                                    If d5 = 1 Then
                                        ' The If True carries no condition, so the first 24 scan
                                        ' runs for every 13 row that reached this point.
                                        If True Then
                                            ' This first 24 scan looks only for rows that start at
                                            ' d11 itself. With vNumPozicProtivnik24 equal to 0,
                                            ' neither this scan nor the two later 24 scans can
                                            ' run.
                                            For ba = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                d12 = myGlobalData.vPozicProtivnik24(ba, 0)
                                                ' A Case with a variable value is compared at run
                                                ' time, so this is a plain equality test against
                                                ' d11. Rows starting anywhere else fall to the empty
                                                ' Case Else.
                                                Select Case d12
                                                    Case d11
                                                        ' d14, d25 and d117 are kept for the last stage.
                                                        ' d31/d318 is the first pair that every later pair
                                                        ' is compared against.
                                                        d14 = myGlobalData.vPozicProtivnik24(ba, 1)
                                                        ' d25 and d117 are compared with d16 at the very
                                                        ' end, and d14 must turn up in column 1 or 2 of the
                                                        ' final 15 row. Because these three are stored here,
                                                        ' the 24 row that later feeds those checks is the
                                                        ' one current in the ba loop.
                                                        d25 = myGlobalData.vPozicProtivnik24(ba, 4)
                                                        d117 = myGlobalData.vPozicProtivnik24(ba, 5)
                                                        d31 = myGlobalData.vPozicProtivnik24(ba, 2)
                                                        d318 = myGlobalData.vPozicProtivnik24(ba, 3)
                                                        d411 = myGlobalData.vPozicProtivnik24(ba, 0)
                                                        ' And binds tighter than Or, so this is an Or of six
                                                        ' pairs. Columns 2 and 3 of the 24 row must be two
                                                        ' different positions out of d113, d114 and d115, in
                                                        ' either order. With those three equal to 7, 8 and
                                                        ' 9, the pair (9, 7) passes, while (7, 10) and (7,
                                                        ' 7) do not.
                                                        If d31 = d113 And d318 = d114 Or _
                                                        d31 = d114 And d318 = d113 Or _
                                                        d31 = d113 And d318 = d115 Or _
                                                        d31 = d115 And d318 = d113 Or _
                                                        d31 = d114 And d318 = d115 Or _
                                                        d31 = d115 And d318 = d114 Then
                                                            ' The 27 table is scanned from row 0 for every first
                                                            ' 24 row whose pair passed. It looks for 27 rows
                                                            ' that start at one of the three cells of the 13 row
                                                            ' other than d11.
                                                            For c11 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                ' d21 is reused as the column-0 value by every loop
                                                                ' inside this one, at each of their reads. Any test
                                                                ' against the value read here, such as the d6 chain,
                                                                ' must run before the next inner loop starts.
                                                                d21 = myGlobalData.vPozicProtivnik27(c11, 0)
                                                                ' Case d13, d18, d214 matches when d21 equals any of
                                                                ' the three. If two of them hold the same value, the
                                                                ' row is still taken only once per pass.
                                                                Select Case d21
                                                                    Case d13, d18, d214
                                                                        d15 = myGlobalData.vPozicProtivnik27(c11, 0)
                                                                        ' Columns 1 and 2 of the 27 row (d27, d216) are the
                                                                        ' two cells at which the second 24 row may start.
                                                                        ' Columns 3 and 4 (d224, d311) form the second pair
                                                                        ' that later 24 rows must not repeat.
                                                                        d27 = myGlobalData.vPozicProtivnik27(c11, 1)
                                                                        d216 = myGlobalData.vPozicProtivnik27(c11, 2)
                                                                        d224 = myGlobalData.vPozicProtivnik27(c11, 3)
                                                                        d311 = myGlobalData.vPozicProtivnik27(c11, 4)
                                                                        ' The empty Then branch skips any 27 row whose
                                                                        ' columns 3 and 4 form the same unordered pair as
                                                                        ' d31/d318. Only a row bringing a new pair goes on.
                                                                        If d224 = d31 And d311 = d318 Or d224 = d318 And d311 = d31 Then
                                                                        Else
                                                                            '---------------------------------------------------
                                                                            If True Then
                                                                                ' The Select above guarantees d21 is one of d13, d18
                                                                                ' and d214, so d6 always becomes 1. d15 and d218 get
                                                                                ' the other two, and the earlier value read into d15
                                                                                ' is replaced.
                                                                                d6 = 0
                                                                                If d6 = 0 Then
                                                                                    If d21 = d13 Then
                                                                                        d15 = d18
                                                                                        d218 = d214
                                                                                        d6 = 1
                                                                                    End If
                                                                                End If
                                                                                ' For example, with d13 = 50, d18 = 51, d214 = 53
                                                                                ' and a 27 row starting at 51, this second branch
                                                                                ' fires: d15 becomes 50 and d218 becomes 53. Those
                                                                                ' two cells are where the third 24 row may start.
                                                                                If d6 = 0 Then
                                                                                    If d21 = d18 Then
                                                                                        d15 = d13
                                                                                        d218 = d214
                                                                                        d6 = 1
                                                                                    End If
                                                                                End If
                                                                                If d6 = 0 Then
                                                                                    If d21 = d214 Then
                                                                                        d15 = d13
                                                                                        d218 = d18
                                                                                        d6 = 1
                                                                                    End If
                                                                                End If
                                                                                If d6 = 1 Then
                                                                                    If True Then
                                                                                        ' The second 24 scan starts again from row 0 for
                                                                                        ' each accepted 27 row, so the same 24 row can be
                                                                                        ' found again under a different 27 row. It looks
                                                                                        ' only for rows starting at d27 or d216.
                                                                                        For ca = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                            d21 = myGlobalData.vPozicProtivnik24(ca, 0)
                                                                                            Select Case d21
                                                                                                Case d27, d216
                                                                                                    ' Columns 1, 4 and 5 of this row (d118, d24, d217)
                                                                                                    ' must all fail fAdvantage_prize_4Z a few lines
                                                                                                    ' down. Columns 2 and 3 (d33, d319) become the third
                                                                                                    ' pair.
                                                                                                    d118 = myGlobalData.vPozicProtivnik24(ca, 1)
                                                                                                    d24 = myGlobalData.vPozicProtivnik24(ca, 4)
                                                                                                    d217 = myGlobalData.vPozicProtivnik24(ca, 5)
                                                                                                    d33 = myGlobalData.vPozicProtivnik24(ca, 2)
                                                                                                    d319 = myGlobalData.vPozicProtivnik24(ca, 3)
                                                                                                    d422 = myGlobalData.vPozicProtivnik24(ca, 0)
                                                                                                    ' This skips a 24 row whose columns 2 and 3 repeat
                                                                                                    ' either pair already collected, d31/d318 or
                                                                                                    ' d224/d311, in either order.
                                                                                                    If d33 = d31 And d319 = d318 Or _
                                                                                                    d33 = d318 And d319 = d31 Or _
                                                                                                    d33 = d224 And d319 = d311 Or _
                                                                                                    d33 = d311 And d319 = d224 Or _
                                                                                                    d33 = d224 And d319 = d311 Or _
                                                                                                    d33 = d311 And d319 = d224 Then
                                                                                                    Else
                                                                                                        '---------------------------------------------------
                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(d118) And _
                                                                                                        Not myGlobalData.f2.fAdvantage_prize_4Z(d24) And _
                                                                                                        Not myGlobalData.f2.fAdvantage_prize_4Z(d217) Then
                                                                                                            ' d8 is also reused further down. Each use resets it
                                                                                                            ' to 0 first, so the two uses do not affect each
                                                                                                            ' other.
                                                                                                            d8 = 0
                                                                                                            If d8 = 0 Then
                                                                                                                If d21 = d27 Then
                                                                                                                    d23 = d216
                                                                                                                    d8 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' For example, with d27 = 60, d216 = 61 and a 24 row
                                                                                                            ' starting at 61, the first branch does not match,
                                                                                                            ' this one does, and d23 becomes 60.
                                                                                                            If d8 = 0 Then
                                                                                                                If d21 = d216 Then
                                                                                                                    d23 = d27
                                                                                                                    d8 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' The Select above guarantees d21 is d27 or d216, so
                                                                                                            ' d8 is always 1 here. d23 holds the other cell,
                                                                                                            ' which must also fail fAdvantage_prize_4Z.
                                                                                                            If d8 = 1 Then
                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(d23) Then
                                                                                                                    ' The third 24 scan looks for rows starting at d15
                                                                                                                    ' or d218, the two 13 cells left once the 27 row has
                                                                                                                    ' taken one. It starts again from row 0 for each
                                                                                                                    ' second 24 row that passed.
                                                                                                                    For cb = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                        d21 = myGlobalData.vPozicProtivnik24(cb, 0)
                                                                                                                        Select Case d21
                                                                                                                            Case d15, d218
                                                                                                                                ' As in the second 24 stage, columns 1, 4 and 5 are
                                                                                                                                ' tested and columns 2 and 3 form the pair to
                                                                                                                                ' compare.
                                                                                                                                d211 = myGlobalData.vPozicProtivnik24(cb, 1)
                                                                                                                                d28 = myGlobalData.vPozicProtivnik24(cb, 4)
                                                                                                                                d312 = myGlobalData.vPozicProtivnik24(cb, 5)
                                                                                                                                d34 = myGlobalData.vPozicProtivnik24(cb, 2)
                                                                                                                                d320 = myGlobalData.vPozicProtivnik24(cb, 3)
                                                                                                                                ' d423 saves column 0 of this 24 row. The 15 loop
                                                                                                                                ' below reassigns d21 before its Select Case runs,
                                                                                                                                ' so without this copy the 15 row could not be
                                                                                                                                ' matched against the 24 start cell.
                                                                                                                                d423 = myGlobalData.vPozicProtivnik24(cb, 0)
                                                                                                                                ' The pair from this 24 row must differ from all
                                                                                                                                ' three pairs collected so far: d31/d318, d224/d311
                                                                                                                                ' and d33/d319.
                                                                                                                                If d34 = d31 And d320 = d318 Or _
                                                                                                                                d34 = d318 And d320 = d31 Or _
                                                                                                                                d34 = d224 And d320 = d311 Or _
                                                                                                                                d34 = d311 And d320 = d224 Or _
                                                                                                                                d34 = d224 And d320 = d311 Or _
                                                                                                                                d34 = d311 And d320 = d224 Or _
                                                                                                                                d34 = d33 And d320 = d319 Or _
                                                                                                                                d34 = d319 And d320 = d33 Or _
                                                                                                                                d34 = d33 And d320 = d319 Or _
                                                                                                                                d34 = d319 And d320 = d33 Then
                                                                                                                                Else
                                                                                                                                    ' All three of columns 1, 4 and 5 of the third 24
                                                                                                                                    ' row must fail fAdvantage_prize_4Z, the same test
                                                                                                                                    ' the second 24 row had to pass.
                                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(d211) And _
                                                                                                                                    Not myGlobalData.f2.fAdvantage_prize_4Z(d28) And _
                                                                                                                                    Not myGlobalData.f2.fAdvantage_prize_4Z(d312) Then
                                                                                                                                        d10 = 0
                                                                                                                                        If d10 = 0 Then
                                                                                                                                            ' For example, with d15 = 50, d218 = 53 and a 24 row
                                                                                                                                            ' starting at 50, this branch fires and d313 becomes
                                                                                                                                            ' 53.
                                                                                                                                            If d21 = d15 Then
                                                                                                                                                d313 = d218
                                                                                                                                                d10 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If d10 = 0 Then
                                                                                                                                            If d21 = d218 Then
                                                                                                                                                d313 = d15
                                                                                                                                                d10 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' This holds the same way as for d8: d21 is d15 or
                                                                                                                                        ' d218, so d313 is the other one.
                                                                                                                                        If d10 = 1 Then
                                                                                                                                            ' The 13 cell not used by the third 24 row must also
                                                                                                                                            ' fail fAdvantage_prize_4Z, just as d23 had to for
                                                                                                                                            ' the 27 pair.
                                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(d313) Then
                                                                                                                                                ' The 15 scan is the deepest stage, and the only
                                                                                                                                                ' place where vPozicIgrok and vFlag3 are assigned.
                                                                                                                                                ' With vNumPozicProtivnik15 equal to 0, this method
                                                                                                                                                ' can never make a move.
                                                                                                                                                For b12 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                                                                    d21 = myGlobalData.vPozicProtivnik15(b12, 0)
                                                                                                                                                    Select Case d21
                                                                                                                                                        ' d423 equals d21 because both are column 0 of the
                                                                                                                                                        ' same 24 row. The 15 rows taken are therefore those
                                                                                                                                                        ' starting at the current d15/d218 cell.
                                                                                                                                                        Case d423
                                                                                                                                                            d315 = myGlobalData.vPozicProtivnik15(b12, 0)
                                                                                                                                                            ' d17 is reused for column 1 of the 15 row. Its
                                                                                                                                                            ' earlier 30 and 13 values were used only by the
                                                                                                                                                            ' gate and the d5 split, both finished by this
                                                                                                                                                            ' depth.
                                                                                                                                                            d17 = myGlobalData.vPozicProtivnik15(b12, 1)
                                                                                                                                                            d316 = myGlobalData.vPozicProtivnik15(b12, 2)
                                                                                                                                                            d212 = myGlobalData.vPozicProtivnik15(b12, 6)
                                                                                                                                                            d314 = myGlobalData.vPozicProtivnik15(b12, 7)
                                                                                                                                                            ' The six cells d321 is compared with are d31/d318
                                                                                                                                                            ' from the first 24 row, d224/d311 from the 27 row
                                                                                                                                                            ' and d34/d320 from the third 24 row.
                                                                                                                                                            d321 = myGlobalData.vPozicProtivnik15(b12, 3)
                                                                                                                                                            ' Column 3 of the 15 row must be none of the six
                                                                                                                                                            ' cells in those pairs, and columns 6 and 7 must
                                                                                                                                                            ' both fail fAdvantage_prize_4Z.
                                                                                                                                                            If Not d321 = d31 And _
                                                                                                                                                            Not d321 = d318 And _
                                                                                                                                                            Not d321 = d224 And _
                                                                                                                                                            Not d321 = d311 And _
                                                                                                                                                            Not d321 = d34 And _
                                                                                                                                                            Not d321 = d320 And _
                                                                                                                                                            Not myGlobalData.f2.fAdvantage_prize_4Z(d212) And _
                                                                                                                                                            Not myGlobalData.f2.fAdvantage_prize_4Z(d314) Then
                                                                                                                                                                ' d7 is reset for each 15 row that passed the column
                                                                                                                                                                ' 3, 6 and 7 tests, so a previous row's match cannot
                                                                                                                                                                ' count for this one.
                                                                                                                                                                d7 = 0
                                                                                                                                                                If d7 = 0 Then
                                                                                                                                                                    ' d14 is column 1 of the first 24 row, read near the
                                                                                                                                                                    ' top. The 15 row must hold it in column 1 or 2, and
                                                                                                                                                                    ' d12 takes the other one. For example, with d14 =
                                                                                                                                                                    ' 40, column 1 = 41 and column 2 = 40, d12 is 41. If
                                                                                                                                                                    ' neither column equals d14 the row is skipped. If
                                                                                                                                                                    ' both do, the column-1 branch wins.
                                                                                                                                                                    If d17 = d14 Then
                                                                                                                                                                        ' d12 is reused to hold the 15 row's other cell. Its
                                                                                                                                                                        ' earlier 13 and 24 values are not read again past
                                                                                                                                                                        ' those stages.
                                                                                                                                                                        d12 = d316
                                                                                                                                                                        d7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                If d7 = 0 Then
                                                                                                                                                                    If d316 = d14 Then
                                                                                                                                                                        d12 = d17
                                                                                                                                                                        d7 = 1
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                                If d7 = 1 Then
                                                                                                                                                                    ' The other 15 cell must fail fAdvantage_prize_4Z
                                                                                                                                                                    ' before the last check goes back to the first 24
                                                                                                                                                                    ' row's columns 4 and 5.
                                                                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(d12) Then
                                                                                                                                                                        d8 = 0
                                                                                                                                                                        If d8 = 0 Then
                                                                                                                                                                            ' d16 is still column 1 of the outer 20 row. d19 is
                                                                                                                                                                            ' whichever of d25 and d117 (columns 4 and 5 of the
                                                                                                                                                                            ' first 24 row) is not d16. If neither equals d16,
                                                                                                                                                                            ' no move comes from this row.
                                                                                                                                                                            If d25 = d16 Then
                                                                                                                                                                                d19 = d117
                                                                                                                                                                                d8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        ' For example, with d16 = 70, d25 = 71 and d117 =
                                                                                                                                                                        ' 70, the first branch misses, this one fires and
                                                                                                                                                                        ' d19 becomes 71.
                                                                                                                                                                        If d8 = 0 Then
                                                                                                                                                                            If d117 = d16 Then
                                                                                                                                                                                d19 = d25
                                                                                                                                                                                d8 = 1
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                        If d8 = 1 Then
                                                                                                                                                                            ' Failing fAdvantage_prize_4Z with d19 is the last
                                                                                                                                                                            ' cell test. After it, only fCourseIsResolved_2 on
                                                                                                                                                                            ' d11 with argument 2 decides whether the move is
                                                                                                                                                                            ' taken.
                                                                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(d19) Then
                                                                                                                                                                                ' The only move this method can make is d11, the
                                                                                                                                                                                ' column-0 cell of the outer 20 row. Every stage
                                                                                                                                                                                ' inside only decides whether to take it. Exit Sub
                                                                                                                                                                                ' ends all the scans, so the first qualifying
                                                                                                                                                                                ' combination in table order wins.
                                                                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(d11, 2) Then
                                                                                                                                                                                    ' vPozicIgrok and vFlag3 are assigned only here in
                                                                                                                                                                                    ' this method. Every path that does not reach this
                                                                                                                                                                                    ' point leaves both as they were.
                                                                                                                                                                                    myGlobalData.vPozicIgrok = d11
                                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                                    ' Exit Sub leaves all eight nested For loops (b1,
                                                                                                                                                                                    ' b4, bb, ba, c11, ca, cb, b12) at once.
                                                                                                                                                                                    Exit Sub
                                                                                                                                                                                End If
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        ' A 15 row starting at any other cell is passed
                                                                                                                                                        ' over, and the b12 loop goes on with the next row.
                                                                                                                                                        Case Else
                                                                                                                                                    End Select
                                                                                                                                                Next
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            ' A 24 row starting at neither d15 nor d218 is
                                                                                                                            ' ignored, and the cb scan goes on to the end of the
                                                                                                                            ' table.
                                                                                                                            Case Else
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                ' A 24 row starting at neither d27 nor d216 is
                                                                                                ' passed over, and the ca loop continues.
                                                                                                Case Else
                                                                                            End Select
                                                                                        Next
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    ' A 27 row starting outside the three remaining 13
                                                                    ' cells is skipped without any further reads.
                                                                    Case Else
                                                                End Select
                                                            Next
                                                        End If
                                                    ' A 24 row that does not start at d11 is ignored. A
                                                    ' miss never stops the scan, which goes on through
                                                    ' the table.
                                                    Case Else
                                                End Select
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
        '=======================================================при ходах в 13 делается проверка
        '=======================================================при ходах в 13 делается проверка
    End Sub

    ''' <summary>
    ''' n chooses the branch. With 2 it scans the player's own tables, testing with fAdvantage_loss.
    ''' With 1 it scans the opponent's tables, testing with fAdvantage_prize_4Z, and then the
    ''' player's 20 table again with fAdvantage_loss. Any other n does nothing. Keep each table
    ''' paired with its own test when editing.
    ''' </summary>
    Private Sub fCombo150(ByVal n As Integer)
        ' The d names here are locals of this method. d16 and d113 are reassigned in the middle of
        ' the scans, so each read means whichever column was stored in it last.
        Dim d11, d12, d13, d14, d15, d16, d17, d18, d111, d112, d113, d114, d115 As Integer
        Dim d21, d22, d23, d24, d25, d26, d27, d28, d211, d212, d213, d214, d215 As Integer
        ' d6 is the split flag. d217 holds the candidate move, column 0 of a 24 row, and d221 is
        ' column 3 of the 15 row that the 24 pair is checked against.
        Dim d6, d217, d221 As Integer
        '    0      -
        '1A 14B 2B 13Z
        If n = 2 Then
            ' With n = 2 the path is: 20 row, then a 15 row starting at its column 0 cell, then a
            ' 24 row starting at column 1 or 2 of that 15 row. The move is that 24 row's start.
            For b1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                d11 = myGlobalData.vPozicIgrok20(b1, 0)
                d16 = myGlobalData.vPozicIgrok20(b1, 1)
                d113 = myGlobalData.vPozicIgrok20(b1, 3)
                d114 = myGlobalData.vPozicIgrok20(b1, 4)
                d115 = myGlobalData.vPozicIgrok20(b1, 5)
                ' This tests column 1 of the 20 row. d16 is overwritten by the chain further down,
                ' after this test has already been made for the row.
                If Not myGlobalData.f2.fAdvantage_loss(d16) Then
                    ' The 15 table is scanned in full for each 20 row whose column 1 failed
                    ' fAdvantage_loss. Only rows whose column 0 equals d11 go further.
                    For b12 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        d12 = myGlobalData.vPozicIgrok15(b12, 0)
                        Select Case d12
                            Case d11
                                d14 = myGlobalData.vPozicIgrok15(b12, 0)
                                ' d17 and d111 are the two cells at which a 24 row may start. d212
                                ' and d214 (columns 6 and 7) must both fail fAdvantage_loss before
                                ' the 24 scan begins.
                                d17 = myGlobalData.vPozicIgrok15(b12, 1)
                                d111 = myGlobalData.vPozicIgrok15(b12, 2)
                                d212 = myGlobalData.vPozicIgrok15(b12, 6)
                                d214 = myGlobalData.vPozicIgrok15(b12, 7)
                                d221 = myGlobalData.vPozicIgrok15(b12, 3)
                                If Not myGlobalData.f2.fAdvantage_loss(d212) And Not myGlobalData.f2.fAdvantage_loss(d214) Then
                                    ' The 24 scan starts again from row 0 for each accepted 15
                                    ' row. With vNumPozicIgrok24 equal to 0, this branch never
                                    ' makes a move.
                                    For ba = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        d12 = myGlobalData.vPozicIgrok24(ba, 0)
                                        Select Case d12
                                            Case d17, d111
                                                d15 = myGlobalData.vPozicIgrok24(ba, 1)
                                                d18 = myGlobalData.vPozicIgrok24(ba, 4)
                                                d113 = myGlobalData.vPozicIgrok24(ba, 5)
                                                d24 = myGlobalData.vPozicIgrok24(ba, 2)
                                                d28 = myGlobalData.vPozicIgrok24(ba, 3)
                                                d217 = myGlobalData.vPozicIgrok24(ba, 0)
                                                ' Columns 2 and 3 of the 24 row must not be column 3
                                                ' of the 15 row. Columns 1, 4 and 5 must all fail
                                                ' fAdvantage_loss.
                                                If Not d24 = d221 And Not d28 = d221 And Not myGlobalData.f2.fAdvantage_loss(d15) And Not myGlobalData.f2.fAdvantage_loss(d18) And Not myGlobalData.f2.fAdvantage_loss(d113) Then
                                                    ' The Select guarantees d12 is d17 or d111, so d6
                                                    ' always becomes 1. d16 then takes the other cell of
                                                    ' the 15 row.
                                                    d6 = 0
                                                    If d6 = 0 Then
                                                        If d12 = d17 Then
                                                            d16 = d111
                                                            d6 = 1
                                                        End If
                                                    End If
                                                    ' For example, with d17 = 30, d111 = 31 and a 24 row
                                                    ' starting at 31, the first branch misses, this one
                                                    ' fires and d16 becomes 30.
                                                    If d6 = 0 Then
                                                        If d12 = d111 Then
                                                            d16 = d17
                                                            d6 = 1
                                                        End If
                                                    End If
                                                    If d6 = 1 Then
                                                        ' This second fAdvantage_loss(d16) applies to the 15
                                                        ' row's other cell. Both it and column 1 of the 20
                                                        ' row must fail before any move checks are made.
                                                        If Not myGlobalData.f2.fAdvantage_loss(d16) Then
                                                            ' VB's And binds tighter than Or, so the inner part
                                                            ' reads as (Igrok = "+" And the cell is not
                                                            ' dangerous) Or Igrok = "0". For "0" the dagger
                                                            ' check is skipped. For any other value of Igrok
                                                            ' nothing is ever accepted.
                                                            If myGlobalData.f2.fCourseIsResolved_2(d217, n) And _
                                                            (myGlobalData.Igrok = "+" And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(d217)) _
                                                            Or myGlobalData.Igrok = "0") Then
                                                                ' d217 is column 0 of the 24 row, so the move is one
                                                                ' of the two cells d17/d111 of the 15 row. The first
                                                                ' match in table order is taken.
                                                                myGlobalData.vPozicIgrok = d217
                                                                ' In these methods vFlag3 is set to 1 only on the
                                                                ' same paths that assign vPozicIgrok, always
                                                                ' directly before Exit Sub.
                                                                vFlag3 = 1
                                                                ' Exit Sub returns from inside the b1, b12 and ba
                                                                ' loops at once, so the first qualifying 24 row in
                                                                ' table order is the move.
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            ' A 24 row starting at neither d17 nor d111 is passed
                                            ' over, and the ba loop continues.
                                            Case Else
                                        End Select
                                    Next
                                End If
                            ' 15 rows that do not start at d11 are skipped, and the scan goes on
                            ' through the whole table.
                            Case Else
                        End Select
                    Next
                End If
            Next
        Else
        End If
        '    0      -
        '1A 14B 13Z
        If n = 1 Then
            ' d20 makes the scan below run twice. On the first pass (0) it only takes a cell that
            ' also starts one of the player's own 20 patterns. On the second pass (1) it takes the
            ' opponent's 24 cell d217 directly. So a move that both blocks and builds always wins
            ' over a plain block.
            Dim d20 As Integer = 0
            ' Both passes run the same opponent checks down to the d16 split. Only the block
            ' chosen by d20 differs, so a change to any opponent-side test affects both passes.
            Do
                ' Each pass scans the opponent's 20 table again from row 0, so the second pass
                ' visits exactly the rows the first pass did, in the same order.
                For b1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    d11 = myGlobalData.vPozicProtivnik20(b1, 0)
                    d16 = myGlobalData.vPozicProtivnik20(b1, 1)
                    d113 = myGlobalData.vPozicProtivnik20(b1, 3)
                    d114 = myGlobalData.vPozicProtivnik20(b1, 4)
                    d115 = myGlobalData.vPozicProtivnik20(b1, 5)
                    ' Column 1 of the opponent's 20 row must fail fAdvantage_prize_4Z, the
                    ' opponent-side counterpart of the fAdvantage_loss test in the n = 2 branch.
                    If Not myGlobalData.f2.fAdvantage_prize_4Z(d16) Then
                        For b12 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            d12 = myGlobalData.vPozicProtivnik15(b12, 0)
                            Select Case d12
                                Case d11
                                    d14 = myGlobalData.vPozicProtivnik15(b12, 0)
                                    d17 = myGlobalData.vPozicProtivnik15(b12, 1)
                                    d111 = myGlobalData.vPozicProtivnik15(b12, 2)
                                    ' Columns 6 and 7 are stored in d212 and d214 so that the
                                    ' first pass can match them against the player's 20 table.
                                    d212 = myGlobalData.vPozicProtivnik15(b12, 6)
                                    d214 = myGlobalData.vPozicProtivnik15(b12, 7)
                                    d221 = myGlobalData.vPozicProtivnik15(b12, 3)
                                    ' The If True has no condition, so every 15 row starting at
                                    ' d11 goes on to the 24 scan.
                                    If True Then
                                        For ba = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            d12 = myGlobalData.vPozicProtivnik24(ba, 0)
                                            Select Case d12
                                                Case d17, d111
                                                    d15 = myGlobalData.vPozicProtivnik24(ba, 1)
                                                    d18 = myGlobalData.vPozicProtivnik24(ba, 4)
                                                    d113 = myGlobalData.vPozicProtivnik24(ba, 5)
                                                    d24 = myGlobalData.vPozicProtivnik24(ba, 2)
                                                    d28 = myGlobalData.vPozicProtivnik24(ba, 3)
                                                    ' d217 is the candidate for the second pass. It
                                                    ' changes only when the next 24 row is read, so the
                                                    ' d20 = 1 block always sees the current row's start.
                                                    d217 = myGlobalData.vPozicProtivnik24(ba, 0)
                                                    ' This mirrors the n = 2 test, but on the opponent's
                                                    ' tables with fAdvantage_prize_4Z. There is no
                                                    ' column 6/7 check on the 15 row here.
                                                    If Not d24 = d221 And Not d28 = d221 And Not myGlobalData.f2.fAdvantage_prize_4Z(d15) And Not myGlobalData.f2.fAdvantage_prize_4Z(d18) And Not myGlobalData.f2.fAdvantage_prize_4Z(d113) Then
                                                        d6 = 0
                                                        If d6 = 0 Then
                                                            ' This is the same split as with n = 2: d16 ends up
                                                            ' as the 15 cell that the 24 row did not start at.
                                                            If d12 = d17 Then
                                                                d16 = d111
                                                                d6 = 1
                                                            End If
                                                        End If
                                                        If d6 = 0 Then
                                                            If d12 = d111 Then
                                                                d16 = d17
                                                                d6 = 1
                                                            End If
                                                        End If
                                                        If d6 = 1 Then
                                                            If True Then
                                                                ' Only the first pass looks at the player's tables.
                                                                ' On the second pass this block is skipped, and the
                                                                ' same opponent checks lead straight to the d20 = 1
                                                                ' block below.
                                                                If d20 = 0 Then
                                                                    ' For each accepted opponent 24 row, the whole
                                                                    ' player 20 table is scanned. The first row that
                                                                    ' starts at d212, d214 or d16 and passes the checks
                                                                    ' below supplies the move.
                                                                    For bb = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                        ' Overwriting d12 with the player's column 0 cannot
                                                                        ' disturb the d6 split, which is already done. The
                                                                        ' d20 = 1 block below uses d217, not d12.
                                                                        d12 = myGlobalData.vPozicIgrok20(bb, 0)
                                                                        ' This Select has no Case Else. Rows that match none
                                                                        ' of the three cells fall through without effect.
                                                                        Select Case d12
                                                                            ' d16 no longer holds column 1 of the opponent's 20
                                                                            ' row here. The chain just above has replaced it
                                                                            ' with the other cell of the 15 row, the one that is
                                                                            ' not d12. So the player's own 20 rows are matched
                                                                            ' against the two column 6/7 cells of the 15 row and
                                                                            ' that other cell.
                                                                            Case d212, d214, d16
                                                                                d25 = myGlobalData.vPozicIgrok20(bb, 0)
                                                                                d26 = myGlobalData.vPozicIgrok20(bb, 1)
                                                                                d112 = myGlobalData.vPozicIgrok20(bb, 3)
                                                                                d113 = myGlobalData.vPozicIgrok20(bb, 4)
                                                                                d115 = myGlobalData.vPozicIgrok20(bb, 5)
                                                                                ' This tests column 1 of the player's 20 row. The
                                                                                ' columns read alongside it are not used for the
                                                                                ' move.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(d26) Then
                                                                                    ' n is 1 in this branch, so the cell must pass
                                                                                    ' fCourseIsResolved_2 with both 1 and 2 before it is
                                                                                    ' taken.
                                                                                    If myGlobalData.f2.fCourseIsResolved_2(d12, n) And myGlobalData.f2.fCourseIsResolved_2(d12, 2) And _
                                                                                    (myGlobalData.Igrok = "+" And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(d12)) _
                                                                                    Or myGlobalData.Igrok = "0") Then
                                                                                        ' d12 equals column 0 of the player's 20 row and, at
                                                                                        ' the same time, one of d212, d214 or d16 from the
                                                                                        ' opponent's 15 row.
                                                                                        myGlobalData.vPozicIgrok = d12
                                                                                        vFlag3 = 1
                                                                                        ' This Exit Sub also ends the Do loop, so the second
                                                                                        ' pass never runs once a shared cell has been found.
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                                End If
                                                                ' The second pass reaches this only after the whole
                                                                ' first pass found no shared cell. Here d217 is
                                                                ' column 0 of the opponent's 24 row, so it is d17 or
                                                                ' d111 of the 15 row.
                                                                If d20 = 1 Then
                                                                    ' The move checks are the same as in the first pass,
                                                                    ' but they are applied to d217, with no condition on
                                                                    ' the player's tables.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(d217, n) And myGlobalData.f2.fCourseIsResolved_2(d217, 2) And _
                                                                    (myGlobalData.Igrok = "+" And (Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(d217)) _
                                                                    Or myGlobalData.Igrok = "0") Then
                                                                        ' This block sits inside the 24 loop, so the first
                                                                        ' accepted opponent 24 row in table order whose
                                                                        ' start cell passes the checks is chosen.
                                                                        myGlobalData.vPozicIgrok = d217
                                                                        vFlag3 = 1
                                                                        ' Exit Sub leaves the Do loop and all the nested For
                                                                        ' loops in one step.
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                ' An opponent 24 row starting at neither d17 nor
                                                ' d111 is ignored on both passes.
                                                Case Else
                                            End Select
                                        Next
                                    End If
                                ' An opponent 15 row not starting at d11 is passed over, and the
                                ' b12 loop continues.
                                Case Else
                            End Select
                        Next
                    End If
                Next
                ' This runs the Do body exactly twice, first with d20 = 0 and then with d20 = 1,
                ' unless an Exit Sub has already chosen a move. Loop While True has no other way
                ' out.
                If d20 = 0 Then
                    ' With d20 set to 1, the next pass skips the player-table search and tests the
                    ' opponent's 24 start cells directly.
                    d20 = 1
                Else
                    ' Leaving here after the second pass means no move was found. vPozicIgrok and
                    ' vFlag3 are then unchanged, because both are assigned only right before an
                    ' Exit Sub.
                    Exit Do
                End If
            Loop While True
        Else
        End If
    End Sub

End Class

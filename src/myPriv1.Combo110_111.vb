Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a combination move by chaining rows of the 20, 27, 15 and 24 tables. n = 2 scans
    ''' the Igrok tables with fAdvantage_loss, n = 1 scans the Protivnik tables with
    ''' fAdvantage_prize_4Z, and any other n does nothing. On success it writes the cell to
    ''' myGlobalData.vPozicIgrok and sets vFlag3 to 1; otherwise both are left as they were. A table
    ''' with a count of 0 makes its loop run zero times, so no move is chosen.
    ''' </summary>
    Private Sub fCombo111(ByVal n As Integer)
        ' vDanger1 and vDanger2 live for the whole call and are shared by both branches and every
        ' loop level. Each is read only after the flag beside it has been set to 1. That happens
        ' in the same step that assigns it, so a value left over from an earlier row is never
        ' used.
        Dim vDanger1 As Integer
        Dim vDanger2 As Integer
        ' The n = 2 and n = 1 blocks are separate If statements, not an ElseIf chain. Since n
        ' cannot be both, at most one block runs. When this block finishes without a hit, the
        ' later n = 1 test is false and the method returns with vPozicIgrok and vFlag3 unchanged.
        If n = 2 Then
            ' Rows are taken in table order, and the first chain that passes every test decides
            ' the move. Reordering a table therefore changes which cell is played.
            For i = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' The loop bound is vNumPozicIgrok20, not the array's length. Rows past that count
                ' are never read, and the count must not exceed the array's first dimension or the
                ' index throws. Column 0, kept as vPoz20, is both the cell finally played and the
                ' key that 27 rows are joined on.
                Dim vPoz20 = myGlobalData.vPozicIgrok20(i, 0)
                ' Column 1 of the 20 row is checked here with fAdvantage_loss and
                ' fCheck_FineTuning3. Later it is compared with the start cell of each 15 row, so
                ' a 15 row may not begin at this line cell.
                Dim vLine20 = myGlobalData.vPozicIgrok20(i, 1)
                Dim vLFV_20_col4 = myGlobalData.vPozicIgrok20(i, 3)
                Dim vLFV_20_col5 = myGlobalData.vPozicIgrok20(i, 4)
                Dim vLFV_20_col6 = myGlobalData.vPozicIgrok20(i, 5)
                ' The row's line must fail both fAdvantage_loss and fCheck_FineTuning3. This
                ' branch passes 1 as the second argument and the n = 1 branch passes 2, so that
                ' argument is not n.
                If myGlobalData.f2.fAdvantage_loss(vLine20) = False _
                And myGlobalData.f2.fCheck_FineTuning3(vLine20, 1) = False Then
                    ' Each 20 row that passes scans the whole 27 table, each matching 27 row scans
                    ' the whole 15 table, and so on down. The worst case is the product of the
                    ' four counts. Example: 10 rows in each table gives 10 × 10 × 10 × 10 = 10,000
                    ' visits at the 24 level, on top of the fAdvantage_loss calls made on the way
                    ' down.
                    For j = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        ' Select Case with a single Case acts as a filter: only 27 rows whose
                        ' column 0 equals vPoz20 are used. Each such row gives two further cells,
                        ' b21 and b31, and a pair in columns 3 and 4 that later rows must avoid.
                        Select Case myGlobalData.vPozicIgrok27(j, 0)
                            ' The Case value is vPoz20 read at run time, so each 27 row's column 0
                            ' is compared with the current 20 row's cell. A row that does not
                            ' match falls out of the Select without further work.
                            Case vPoz20
                                Dim b11 = myGlobalData.vPozicIgrok27(j, 0)
                                ' Columns 1 and 2 of the matched 27 row are the two cells a 15 row
                                ' may start from. The one it does not start from later becomes
                                ' vDanger1.
                                Dim b21 = myGlobalData.vPozicIgrok27(j, 1)
                                Dim b31 = myGlobalData.vPozicIgrok27(j, 2)
                                ' Columns 3 and 4 are the pair that the 15 row's column 3 and the
                                ' 24 row's columns 2 and 3 are checked against. Reading column 4
                                ' means the 27 table needs at least five columns.
                                Dim vLFV_27_col4 = myGlobalData.vPozicIgrok27(j, 3)
                                Dim vLFV_27_col5 = myGlobalData.vPozicIgrok27(j, 4)
                                ' Select Case True with a single Case True always enters its body.
                                ' It adds one nesting level around the k loop but applies no
                                ' condition, so every matching 27 row reaches the 15 scan.
                                Select Case True
                                    Case True
                                        ' The 15 table is scanned from row 0 for every matching 27
                                        ' row. One 15 row can therefore join several 27 rows, and
                                        ' each pairing is tested on its own.
                                        For k = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            Select Case myGlobalData.vPozicIgrok15(k, 0)
                                                ' A 15 row enters when its column 0 equals b21 or
                                                ' b31. If b21 and b31 are equal, a row starting at
                                                ' that cell still enters only once, because a Case
                                                ' list is a single test.
                                                Case b21, b31
                                                    ' b12 holds whichever of b21 or b31 this row
                                                    ' matched, since the Case has just compared column 0
                                                    ' with them.
                                                    Dim b12 = myGlobalData.vPozicIgrok15(k, 0)
                                                    ' Columns 1 and 2 of the 15 row key the 24 scan
                                                    ' below. The one a 24 row does not start from
                                                    ' becomes vDanger2.
                                                    Dim b22 = myGlobalData.vPozicIgrok15(k, 1)
                                                    Dim b32 = myGlobalData.vPozicIgrok15(k, 2)
                                                    ' Columns 6 and 7 are read here, so each 15 row must
                                                    ' have at least eight columns. Both cells must later
                                                    ' fail fAdvantage_loss.
                                                    Dim vLFV_15_col7 = myGlobalData.vPozicIgrok15(k, 6)
                                                    Dim vLFV_15_col8 = myGlobalData.vPozicIgrok15(k, 7)
                                                    ' Column 3 of the 15 row is compared with both
                                                    ' values of the 27 pair now, and with each of the 24
                                                    ' row's columns 2 and 3 later.
                                                    Dim vLFV_15_col4noAdvantage = myGlobalData.vPozicIgrok15(k, 3)
                                                    ' The 15 row must start at b21 or b31, and that
                                                    ' start must differ from vLine20. Its column 3 must
                                                    ' differ from both values of the 27 pair, and its
                                                    ' cells in columns 6 and 7 must fail
                                                    ' fAdvantage_loss. And evaluates both sides, so both
                                                    ' fAdvantage_loss calls run even when a comparison
                                                    ' has already failed.
                                                    If vLine20 <> b12 And vLFV_15_col4noAdvantage <> vLFV_27_col4 And vLFV_15_col4noAdvantage <> vLFV_27_col5 And myGlobalData.f2.fAdvantage_loss(vLFV_15_col7) = False And myGlobalData.f2.fAdvantage_loss(vLFV_15_col8) = False Then
                                                        ' vFlag30 is declared with 0 inside this If, so it
                                                        ' starts at 0 for every 15 row that passes. The two
                                                        ' tests below use it so that only the first match
                                                        ' assigns vDanger1.
                                                        Dim vFlag30 = 0
                                                        ' The Case b21, b31 that led here guarantees one of
                                                        ' the two branches matches. vDanger1 becomes the
                                                        ' other cell of the 27 row, the one this 15 row does
                                                        ' not start from. Example: b21 = 5, b31 = 9, and a
                                                        ' 15 row starting at 9 gives vDanger1 = 5. When b21
                                                        ' equals b31 the first branch wins and vDanger1 is
                                                        ' that same cell.
                                                        If vFlag30 = 0 Then
                                                            ' This rereads column 0 of the same 15 row, the
                                                            ' value already held in b12.
                                                            If myGlobalData.vPozicIgrok15(k, 0) = b21 Then
                                                                vDanger1 = b31
                                                                vFlag30 = 1
                                                            End If
                                                        End If
                                                        ' Guarded by vFlag30 = 0, this b31 test runs only
                                                        ' when the b21 test above missed, which gives b21
                                                        ' priority.
                                                        If vFlag30 = 0 Then
                                                            If myGlobalData.vPozicIgrok15(k, 0) = b31 Then
                                                                vDanger1 = b21
                                                                vFlag30 = 1
                                                            End If
                                                        End If
                                                        ' The check reads the flag rather than vDanger1.
                                                        ' vDanger1 is therefore used only after one of the
                                                        ' two tests above has set it for this very row.
                                                        If vFlag30 = 1 Then
                                                            ' The other cell of the 27 row must fail
                                                            ' fAdvantage_loss, or this 15 row is dropped.
                                                            If myGlobalData.f2.fAdvantage_loss(vDanger1) = False Then
                                                                ' Last link of the chain: 24 rows starting at b22 or
                                                                ' b32, the two further cells of the 15 row.
                                                                For p = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                    ' Each 24 row is compared by column 0 with b22 and
                                                                    ' b32. Rows that start anywhere else are skipped
                                                                    ' without any call.
                                                                    Select Case myGlobalData.vPozicIgrok24(p, 0)
                                                                        Case b22, b32
                                                                            ' Column 1 of the 24 row is one of three cells, with
                                                                            ' columns 4 and 5, that must fail fAdvantage_loss.
                                                                            ' Reading column 5 means the 24 table needs at least
                                                                            ' six columns.
                                                                            Dim vLine24_col2 As Integer = myGlobalData.vPozicIgrok24(p, 1)
                                                                            Dim vLFV24_col5 = myGlobalData.vPozicIgrok24(p, 4)
                                                                            Dim vLFV24_col6 = myGlobalData.vPozicIgrok24(p, 5)
                                                                            ' Columns 2 and 3 are the 24 row's own pair. They
                                                                            ' are compared first, as a whole, with the 27 pair
                                                                            ' and then, one by one, with the 15 row's column 3.
                                                                            Dim vLFV24_col3 = myGlobalData.vPozicIgrok24(p, 2)
                                                                            Dim vLFV24_col4 = myGlobalData.vPozicIgrok24(p, 3)
                                                                            Dim vPoz24 = myGlobalData.vPozicIgrok24(p, 0)
                                                                            ' And binds tighter than Or, so this reads (col 2 =
                                                                            ' pair a And col 3 = pair b) Or (col 2 = pair b And
                                                                            ' col 3 = pair a). It is true when the 24 row's
                                                                            ' columns 2 and 3 hold the same two values as the 27
                                                                            ' row's columns 3 and 4, in either order, and such
                                                                            ' rows are skipped by the empty Then. Example: with
                                                                            ' a 27 pair of 4 and 7, a 24 row holding 7 and 4 is
                                                                            ' skipped, and one holding 4 and 8 goes on.
                                                                            If vLFV24_col3 = vLFV_27_col4 And vLFV24_col4 = vLFV_27_col5 Or vLFV24_col3 = vLFV_27_col5 And vLFV24_col4 = vLFV_27_col4 Then
                                                                            Else
                                                                                ' Apart from differing from the 27 pair as a whole,
                                                                                ' neither of the 24 row's columns 2 and 3 may equal
                                                                                ' the 15 row's column 3. The cells in columns 1, 4
                                                                                ' and 5 must all fail fAdvantage_loss.
                                                                                If vLFV24_col3 <> vLFV_15_col4noAdvantage And vLFV24_col4 <> vLFV_15_col4noAdvantage And myGlobalData.f2.fAdvantage_loss(vLine24_col2) = False And myGlobalData.f2.fAdvantage_loss(vLFV24_col5) = False And myGlobalData.f2.fAdvantage_loss(vLFV24_col6) = False Then
                                                                                    ' vFlag31 starts at 0 for each 24 row that reaches
                                                                                    ' this point. The b22 test runs first, so if b22
                                                                                    ' equals b32, vDanger2 is that same cell.
                                                                                    Dim vFlag31 = 0
                                                                                    ' Same selection one level down: vDanger2 is
                                                                                    ' whichever of b22 and b32 the 24 row does not start
                                                                                    ' at, and it must fail fAdvantage_loss as well.
                                                                                    If vFlag31 = 0 Then
                                                                                        If myGlobalData.vPozicIgrok24(p, 0) = b22 Then
                                                                                            vDanger2 = b32
                                                                                            vFlag31 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' This runs only when the 24 row did not start at
                                                                                    ' b22. The Case b22, b32 above then guarantees it
                                                                                    ' started at b32, so this test matches.
                                                                                    If vFlag31 = 0 Then
                                                                                        If myGlobalData.vPozicIgrok24(p, 0) = b32 Then
                                                                                            vDanger2 = b22
                                                                                            vFlag31 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' As with vFlag30, reading the flag keeps vDanger2
                                                                                    ' from being used before this row has set it.
                                                                                    If vFlag31 = 1 Then
                                                                                        ' Passing here means the whole chain through the 20,
                                                                                        ' 27, 15 and 24 tables has cleared every table test.
                                                                                        ' Only the checks on vPoz20 itself remain.
                                                                                        If myGlobalData.f2.fAdvantage_loss(vDanger2) = False Then
                                                                                            ' And binds tighter than Or, so the Igrok part reads
                                                                                            ' (Igrok is "+" And the cell fails
                                                                                            ' fCheck_DangerousCagesAtDagger) Or Igrok is "0".
                                                                                            ' Any other Igrok value rejects every cell. VB's And
                                                                                            ' and Or evaluate both sides, so
                                                                                            ' fCheck_DangerousCagesAtDagger runs even when Igrok
                                                                                            ' is "0". The cell played is vPoz20, where the chain
                                                                                            ' started, not a cell found deeper in it.
                                                                                            If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or myGlobalData.Igrok = "0") Then
                                                                                                ' The first qualifying chain wins, and Exit Sub ends
                                                                                                ' the scan at once.
                                                                                                myGlobalData.vPozicIgrok = vPoz20 : vFlag3 = 1 : Exit Sub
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
                                End Select
                        End Select
                    Next
                End If
            Next
        End If
        ' Same chain and comparisons as the n = 2 branch, but over the Protivnik tables, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss and 2 passed to fCheck_FineTuning3.
        If n = 1 Then
            ' vFlag11 is a local that starts at 0 on every call, so each call with n = 1 begins
            ' with pass one. It changes only at the end of a pass that found no hit.
            Dim vFlag11 As Integer = 0
            ' The While runs the whole Protivnik scan at most twice. Pass one (vFlag11 = 0) looks
            ' for a cell taken from the 24 table that also passes fCheck_FineTuning2_3_Protivnik.
            ' Only if no row gives one does pass two (vFlag11 = 1) repeat the same scan and accept
            ' the cell from the 20 table instead. A hit leaves through Exit While, which skips
            ' every remaining row and the second pass.
            While True
                ' Each pass restarts the 20 scan at row 0, so pass two repeats every table walk
                ' and every fAdvantage_prize_4Z call of pass one. None of the tests above the
                ' inner pass check read vFlag11, so both passes reach the same chains in the same
                ' order.
                For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    ' vPoz20 is only accepted as the move on pass two. On pass one it serves just
                    ' as the join key for the 27 rows.
                    Dim vPoz20 = myGlobalData.vPozicProtivnik20(i, 0)
                    Dim vLine20 = myGlobalData.vPozicProtivnik20(i, 1)
                    Dim vLFV_20_col4 = myGlobalData.vPozicProtivnik20(i, 3)
                    Dim vLFV_20_col5 = myGlobalData.vPozicProtivnik20(i, 4)
                    Dim vLFV_20_col6 = myGlobalData.vPozicProtivnik20(i, 5)
                    ' This is the same joint test as in the Igrok branch, with fAdvantage_prize_4Z
                    ' on the line cell and 2 as the second fCheck_FineTuning3 argument. And
                    ' evaluates both calls even when the first one already returns True.
                    If myGlobalData.f2.fAdvantage_prize_4Z(vLine20) = False _
                            And myGlobalData.f2.fCheck_FineTuning3(vLine20, 2) = False Then
                        ' The 27 join matches the Igrok branch. Rows whose column 0 equals vPoz20
                        ' give b21 and b31 from columns 1 and 2, and the pair from columns 3 and
                        ' 4.
                        For j = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            Select Case myGlobalData.vPozicProtivnik27(j, 0)
                                Case vPoz20
                                    Dim b11 = myGlobalData.vPozicProtivnik27(j, 0)
                                    Dim b21 = myGlobalData.vPozicProtivnik27(j, 1)
                                    Dim b31 = myGlobalData.vPozicProtivnik27(j, 2)
                                    Dim vLFV_27_col4 = myGlobalData.vPozicProtivnik27(j, 3)
                                    Dim vLFV_27_col5 = myGlobalData.vPozicProtivnik27(j, 4)
                                    Select Case True
                                        Case True
                                            ' For every matching 27 row the Protivnik 15 table is
                                            ' scanned in full, and rows starting at b21 or b31
                                            ' enter, exactly as in the Igrok branch.
                                            For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                Select Case myGlobalData.vPozicProtivnik15(k, 0)
                                                    Case b21, b31
                                                        Dim b12 = myGlobalData.vPozicProtivnik15(k, 0)
                                                        Dim b22 = myGlobalData.vPozicProtivnik15(k, 1)
                                                        Dim b32 = myGlobalData.vPozicProtivnik15(k, 2)
                                                        Dim vLFV_15_col7 = myGlobalData.vPozicProtivnik15(k, 6)
                                                        Dim vLFV_15_col8 = myGlobalData.vPozicProtivnik15(k, 7)
                                                        Dim vLFV_15_col4noAdvantage = myGlobalData.vPozicProtivnik15(k, 3)
                                                        ' These are the same four comparisons as in the
                                                        ' Igrok branch. The start cell must differ from
                                                        ' vLine20, column 3 must avoid both values of the 27
                                                        ' pair, and columns 6 and 7 must fail
                                                        ' fAdvantage_prize_4Z instead of fAdvantage_loss.
                                                        If vLine20 <> b12 And vLFV_15_col4noAdvantage <> vLFV_27_col4 And vLFV_15_col4noAdvantage <> vLFV_27_col5 And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col7) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col8) = False Then
                                                            ' vDanger1 becomes the 27 row's other cell, with b21
                                                            ' tested first. Example: b21 = 5, b31 = 9, and a 15
                                                            ' row starting at 5 gives vDanger1 = 9.
                                                            Dim vFlag30 = 0
                                                            If vFlag30 = 0 Then
                                                                If myGlobalData.vPozicProtivnik15(k, 0) = b21 Then
                                                                    vDanger1 = b31
                                                                    vFlag30 = 1
                                                                End If
                                                            End If
                                                            If vFlag30 = 0 Then
                                                                If myGlobalData.vPozicProtivnik15(k, 0) = b31 Then
                                                                    vDanger1 = b21
                                                                    vFlag30 = 1
                                                                End If
                                                            End If
                                                            If vFlag30 = 1 Then
                                                                ' vDanger1 must fail fAdvantage_prize_4Z before the
                                                                ' 24 table is scanned at all. A rejection here skips
                                                                ' every 24 row for this 15 row.
                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vDanger1) = False Then
                                                                    ' 24 rows must start at b22 or b32, the further
                                                                    ' cells of the current 15 row.
                                                                    For p = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                        Select Case myGlobalData.vPozicProtivnik24(p, 0)
                                                                            Case b22, b32
                                                                                Dim vLine24_col2 As Integer = myGlobalData.vPozicProtivnik24(p, 1)
                                                                                Dim vLFV24_col5 = myGlobalData.vPozicProtivnik24(p, 4)
                                                                                Dim vLFV24_col6 = myGlobalData.vPozicProtivnik24(p, 5)
                                                                                Dim vLFV24_col3 = myGlobalData.vPozicProtivnik24(p, 2)
                                                                                Dim vLFV24_col4 = myGlobalData.vPozicProtivnik24(p, 3)
                                                                                ' vPoz24 is column 0 of the 24 row, equal to b22 or
                                                                                ' b32 by the Case above. It is the cell offered on
                                                                                ' pass one.
                                                                                Dim vPoz24 = myGlobalData.vPozicProtivnik24(p, 0)
                                                                                ' Same either-order test as in the Igrok branch: a
                                                                                ' 24 row whose columns 2 and 3 match the 27 pair in
                                                                                ' any order is skipped.
                                                                                If vLFV24_col3 = vLFV_27_col4 And vLFV24_col4 = vLFV_27_col5 Or vLFV24_col3 = vLFV_27_col5 And vLFV24_col4 = vLFV_27_col4 Then
                                                                                Else
                                                                                    ' As in the Igrok branch, neither of columns 2 and 3
                                                                                    ' may equal the 15 row's column 3. Columns 1, 4 and
                                                                                    ' 5 must all fail fAdvantage_prize_4Z, and every
                                                                                    ' call runs, since And does not short-circuit.
                                                                                    If vLFV24_col3 <> vLFV_15_col4noAdvantage And vLFV24_col4 <> vLFV_15_col4noAdvantage And myGlobalData.f2.fAdvantage_prize_4Z(vLine24_col2) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLFV24_col5) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLFV24_col6) = False Then
                                                                                        ' vDanger2 becomes whichever of b22 and b32 this 24
                                                                                        ' row does not start at, with b22 tested first.
                                                                                        Dim vFlag31 = 0
                                                                                        If vFlag31 = 0 Then
                                                                                            If myGlobalData.vPozicProtivnik24(p, 0) = b22 Then
                                                                                                vDanger2 = b32
                                                                                                vFlag31 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vFlag31 = 0 Then
                                                                                            If myGlobalData.vPozicProtivnik24(p, 0) = b32 Then
                                                                                                vDanger2 = b22
                                                                                                vFlag31 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vFlag31 = 1 Then
                                                                                            ' All table tests have now passed. What is offered
                                                                                            ' next depends only on vFlag11: vPoz24 on pass one,
                                                                                            ' vPoz20 on pass two.
                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vDanger2) = False Then
                                                                                                ' Pass one plays the 24-table cell vPoz24. It
                                                                                                ' requires fCourseIsResolved_2 to hold for both n
                                                                                                ' and 2, and fCheck_FineTuning2_3_Protivnik to
                                                                                                ' return True, which pass two does not ask.
                                                                                                If vFlag11 = 0 Then
                                                                                                    ' The cell must pass fCourseIsResolved_2 both for n,
                                                                                                    ' which is 1 here, and for 2. The Igrok part has the
                                                                                                    ' same precedence as in the n = 2 branch.
                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vPoz24, n) = True And myGlobalData.f2.fCourseIsResolved_2(vPoz24, 2) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz24) = False Or myGlobalData.Igrok = "0") And myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPoz24) = True Then
                                                                                                        ' Exit While leaves all the nested For loops and the
                                                                                                        ' While at once. No code follows the loop, so the
                                                                                                        ' method then returns.
                                                                                                        myGlobalData.vPozicIgrok = vPoz24 : vFlag3 = 1 : Exit While
                                                                                                    End If
                                                                                                End If
                                                                                                ' Pass two falls back to the 20-table cell vPoz20,
                                                                                                ' with the same resolved and Igrok checks but
                                                                                                ' without fCheck_FineTuning2_3_Protivnik. Both If
                                                                                                ' blocks are tested in turn, but vFlag11 only
                                                                                                ' changes between passes, so just one of them
                                                                                                ' applies.
                                                                                                If vFlag11 = 1 Then
                                                                                                    ' Pass two tests vPoz20 with fCourseIsResolved_2 for
                                                                                                    ' n, which is 1 here, and for 2. Example: a chain
                                                                                                    ' whose vPoz24 failed fCheck_FineTuning2_3_Protivnik
                                                                                                    ' gives nothing on pass one. If no other chain hit
                                                                                                    ' either, pass two reaches that same chain and plays
                                                                                                    ' vPoz20 once these checks pass.
                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) = True And myGlobalData.f2.fCourseIsResolved_2(vPoz20, 2) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or myGlobalData.Igrok = "0") Then
                                                                                                        ' Exit While leaves every For loop and the While
                                                                                                        ' together. The flag switch after the For loop is
                                                                                                        ' skipped, so vFlag11 keeps its current value until
                                                                                                        ' the method returns.
                                                                                                        myGlobalData.vPozicIgrok = vPoz20 : vFlag3 = 1 : Exit While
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
                                    End Select
                            End Select
                        Next
                    End If
                Next
                ' Reached only when a pass ends without a hit. After the first pass the flag flips
                ' and the scan repeats. After the second the loop ends, leaving vPozicIgrok and
                ' vFlag3 as they were. Without the Else branch the While True would never stop
                ' when nothing qualifies.
                If vFlag11 = 0 Then
                    ' Setting 1 switches the inner check from the 24 cell to the 20 cell. The
                    ' While True then restarts the For loop at i = 0 for pass two.
                    vFlag11 = 1
                Else
                    ' This Exit is reached only after pass two has scanned every row. The n = 1
                    ' branch then ends, and so does the method.
                    Exit While
                End If
            End While
        End If
    End Sub


    ''' <summary>
    ''' Like fCombo111 but with a different chain. A 20 row is followed by a 27 row and a 15 row
    ''' that both start at vPoz20. A second 27 row then starts from b21 or b31, and a second 15 row
    ''' from b22 or b32. That second 15 row must share a cell with the second 27 row. The n
    ''' handling, the result and the vFlag3 rule match fCombo111, but here n = 1 has a single pass,
    ''' and n = 2 does not call fCheck_FineTuning3.
    ''' </summary>
    Private Sub fCombo110(ByVal n As Integer)
        ' As in fCombo111, both variables are shared across branches and loop levels. Each is read
        ' only after its flag was set in the same step that assigned it.
        Dim vDanger1 As Integer
        Dim vDanger2 As Integer
        ' n values other than 1 or 2 match neither If block. The method then returns with
        ' vPozicIgrok and vFlag3 untouched.
        If n = 2 Then
            ' 20 rows are scanned in table order up to vNumPozicIgrok20, and the first chain that
            ' passes every test decides the move. Reordering the table can change the cell played.
            For i = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' vPoz20 is the cell played and the join key for both the first 27 row and the
                ' first 15 row.
                Dim vPoz20 = myGlobalData.vPozicIgrok20(i, 0)
                Dim vLine20 = myGlobalData.vPozicIgrok20(i, 1)
                Dim vLFV_20_col4 = myGlobalData.vPozicIgrok20(i, 3)
                Dim vLFV_20_col5 = myGlobalData.vPozicIgrok20(i, 4)
                Dim vLFV_20_col6 = myGlobalData.vPozicIgrok20(i, 5)
                ' Only fAdvantage_loss is applied to vLine20, and this is the only place vLine20
                ' is read in this method. Unlike fCombo111, the 15 row's start is never compared
                ' with it.
                If myGlobalData.f2.fAdvantage_loss(vLine20) = False Then
                    ' The first 27 row is any row whose column 0 equals vPoz20. Each such row
                    ' starts its own search below.
                    For j = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        Select Case myGlobalData.vPozicIgrok27(j, 0)
                            Case vPoz20
                                Dim b11 = myGlobalData.vPozicIgrok27(j, 0)
                                ' In this chain, b21 and b31 key the second scan of the 27 table,
                                ' the p loop, rather than the 15 scan as in fCombo111.
                                Dim b21 = myGlobalData.vPozicIgrok27(j, 1)
                                Dim b31 = myGlobalData.vPozicIgrok27(j, 2)
                                ' This first 27 pair is compared with the first 15 row's column 3,
                                ' with the second 27 row's pair, and with the second 15 row's
                                ' column 3.
                                Dim vLFV_27_col4 = myGlobalData.vPozicIgrok27(j, 3)
                                Dim vLFV_27_col5 = myGlobalData.vPozicIgrok27(j, 4)
                                ' As in fCombo111, this Select Case True always enters and applies
                                ' no condition around the k loop.
                                Select Case True
                                    Case True
                                        ' The 15 table is walked twice in nested loops: with k
                                        ' here for the first 15 row, and with l deeper down for
                                        ' the second.
                                        For k = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            Select Case myGlobalData.vPozicIgrok15(k, 0)
                                                ' The 15 row must start at b11, which equals vPoz20,
                                                ' so the first 27 row and this 15 row branch from
                                                ' the same cell.
                                                Case b11
                                                    Dim b12 = myGlobalData.vPozicIgrok15(k, 0)
                                                    ' b22 and b32 key the second 15 scan. The one a
                                                    ' second 15 row does not start at becomes vDanger2.
                                                    Dim b22 = myGlobalData.vPozicIgrok15(k, 1)
                                                    Dim b32 = myGlobalData.vPozicIgrok15(k, 2)
                                                    ' Columns 6 and 7 of the first 15 row must both fail
                                                    ' fAdvantage_loss in the test below.
                                                    Dim vLFV_15_col7 = myGlobalData.vPozicIgrok15(k, 6)
                                                    Dim vLFV_15_col8 = myGlobalData.vPozicIgrok15(k, 7)
                                                    ' Column 3 of the first 15 row is checked against
                                                    ' the first 27 pair here, and later against the
                                                    ' second 27 pair and the second 15 row's column 3.
                                                    Dim vLFV_15_col4noAdvantage = myGlobalData.vPozicIgrok15(k, 3)
                                                    ' Only the first 27 pair and the cells in columns 6
                                                    ' and 7 are tested here. No comparison with vLine20
                                                    ' is made at this level.
                                                    If vLFV_15_col4noAdvantage <> vLFV_27_col4 And vLFV_15_col4noAdvantage <> vLFV_27_col5 And myGlobalData.f2.fAdvantage_loss(vLFV_15_col7) = False And myGlobalData.f2.fAdvantage_loss(vLFV_15_col8) = False Then
                                                        ' The 27 table is scanned again with p for a second
                                                        ' row. It may be the j row itself if b21 or b31
                                                        ' equals vPoz20, but the pair test below then skips
                                                        ' it.
                                                        For p = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                            ' A second 27 row enters when its column 0 equals
                                                            ' b21 or b31, the further cells of the first 27 row.
                                                            Select Case myGlobalData.vPozicIgrok27(p, 0)
                                                                Case b21, b31
                                                                    Dim vLine27_col2 As Integer = myGlobalData.vPozicIgrok27(p, 1)
                                                                    Dim vPoz27 = myGlobalData.vPozicIgrok27(p, 0)
                                                                    ' Columns 3 and 4 of the second 27 row form its own
                                                                    ' pair. It is compared in either order with the
                                                                    ' first pair, then value by value with the first 15
                                                                    ' row's column 3.
                                                                    Dim vLFV27_col4 = myGlobalData.vPozicIgrok27(p, 3)
                                                                    Dim vLFV27_col5 = myGlobalData.vPozicIgrok27(p, 4)
                                                                    ' And binds tighter than Or, so this skips a second
                                                                    ' 27 row whose columns 3 and 4 equal the first 27
                                                                    ' row's pair in either order, for example 7 and 4
                                                                    ' against 4 and 7. Only a row with a different pair
                                                                    ' continues to the Else.
                                                                    If vLFV27_col4 = vLFV_27_col4 And vLFV27_col5 = vLFV_27_col5 Or vLFV27_col4 = vLFV_27_col5 And vLFV27_col5 = vLFV_27_col4 Then
                                                                    Else
                                                                        ' Neither value of the second 27 row's pair may
                                                                        ' equal the first 15 row's column 3.
                                                                        If vLFV27_col4 <> vLFV_15_col4noAdvantage And vLFV27_col5 <> vLFV_15_col4noAdvantage Then
                                                                            ' Here vFlag30 follows the second 27 row's start,
                                                                            ' not a 15 row. vDanger1 is whichever of b21 and b31
                                                                            ' that row does not start from. Example: b21 = 5,
                                                                            ' b31 = 9 and a second 27 row starting at 5 gives
                                                                            ' vDanger1 = 9.
                                                                            Dim vFlag30 = 0
                                                                            If vFlag30 = 0 Then
                                                                                If myGlobalData.vPozicIgrok27(p, 0) = b21 Then
                                                                                    vDanger1 = b31
                                                                                    vFlag30 = 1
                                                                                End If
                                                                            End If
                                                                            ' The b31 test runs only when the b21 test missed.
                                                                            ' If b21 equals b31, vDanger1 is that same cell.
                                                                            If vFlag30 = 0 Then
                                                                                If myGlobalData.vPozicIgrok27(p, 0) = b31 Then
                                                                                    vDanger1 = b21
                                                                                    vFlag30 = 1
                                                                                End If
                                                                            End If
                                                                            If vFlag30 = 1 Then
                                                                                ' vDanger1 must fail fAdvantage_loss before the
                                                                                ' second 15 scan starts. A rejection skips every l
                                                                                ' row for this second 27 row.
                                                                                If myGlobalData.f2.fAdvantage_loss(vDanger1) = False Then
                                                                                    ' The second 15 row must start at b22 or b32, the
                                                                                    ' further cells of the first 15 row.
                                                                                    For l = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                        Select Case myGlobalData.vPozicIgrok15(l, 0)
                                                                                            Case b22, b32
                                                                                                Dim b13 = myGlobalData.vPozicIgrok15(l, 0)
                                                                                                ' b23 and b33, columns 1 and 2 of the second 15 row,
                                                                                                ' are later compared with the second 27 row's
                                                                                                ' columns 1 and 2 to find a shared cell.
                                                                                                Dim b23 = myGlobalData.vPozicIgrok15(l, 1)
                                                                                                Dim b33 = myGlobalData.vPozicIgrok15(l, 2)
                                                                                                ' Columns 6 and 7 of the second 15 row must both
                                                                                                ' fail fAdvantage_loss.
                                                                                                Dim vLFV_15_col7_b10 = myGlobalData.vPozicIgrok15(l, 6)
                                                                                                Dim vLFV_15_col8_b10 = myGlobalData.vPozicIgrok15(l, 7)
                                                                                                Dim vLFV_15_col4noAdvantage_b10 = myGlobalData.vPozicIgrok15(l, 3)
                                                                                                ' The second 15 row's column 3 must differ from both
                                                                                                ' values of the first 27 pair and from the first 15
                                                                                                ' row's column 3. Its cells in columns 6 and 7 must
                                                                                                ' fail fAdvantage_loss.
                                                                                                If vLFV_15_col4noAdvantage_b10 <> vLFV_27_col4 And vLFV_15_col4noAdvantage_b10 <> vLFV_27_col5 And vLFV_15_col4noAdvantage_b10 <> vLFV_15_col4noAdvantage And myGlobalData.f2.fAdvantage_loss(vLFV_15_col7_b10) = False And myGlobalData.f2.fAdvantage_loss(vLFV_15_col8_b10) = False Then
                                                                                                    ' vDanger2 is whichever of b22 and b32 the second 15
                                                                                                    ' row does not start at, with b22 tested first.
                                                                                                    Dim vFlag31 = 0
                                                                                                    If vFlag31 = 0 Then
                                                                                                        If myGlobalData.vPozicIgrok15(l, 0) = b22 Then
                                                                                                            vDanger2 = b32
                                                                                                            vFlag31 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag31 = 0 Then
                                                                                                        If myGlobalData.vPozicIgrok15(l, 0) = b32 Then
                                                                                                            vDanger2 = b22
                                                                                                            vFlag31 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag31 = 1 Then
                                                                                                        ' vDanger2 must fail fAdvantage_loss before the
                                                                                                        ' shared-cell search runs.
                                                                                                        If myGlobalData.f2.fAdvantage_loss(vDanger2) = False Then
                                                                                                            ' A VB local declared in a loop block without an
                                                                                                            ' initializer keeps its value between iterations.
                                                                                                            ' vDPW1 and vDPW2 are read only when vFlag51 is 1,
                                                                                                            ' though, and vFlag51 is reset to 0 here each time.
                                                                                                            Dim vDPW1 As Integer
                                                                                                            Dim vDPW2 As Integer
                                                                                                            Dim vFlag51 = 0
                                                                                                            ' vDPW1 and vDPW2 exist only if the second 27 row
                                                                                                            ' (columns 1 and 2) and the second 15 row (b23, b33)
                                                                                                            ' share a cell. The four tests run in a fixed order
                                                                                                            ' and the first hit wins. Each hit sets vDPW1 to the
                                                                                                            ' 15 row's other cell and vDPW2 to the 27 row's
                                                                                                            ' other cell. Example: 27 row cells 5 and 9, b23 =
                                                                                                            ' 9, b33 = 12. The third test hits, so vDPW1 = 12
                                                                                                            ' and vDPW2 = 5.
                                                                                                            If vFlag51 = 0 Then
                                                                                                                ' When more than one test could hit, the order
                                                                                                                ' decides. Example: 27 row cells 5 and 9, b23 = 5,
                                                                                                                ' b33 = 9. The first test hits and gives vDPW1 = 9
                                                                                                                ' and vDPW2 = 9, and the later tests are skipped.
                                                                                                                If myGlobalData.vPozicIgrok27(p, 1) = b23 Then
                                                                                                                    vDPW1 = b33
                                                                                                                    vDPW2 = myGlobalData.vPozicIgrok27(p, 2)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicIgrok27(p, 1) = b33 Then
                                                                                                                    vDPW1 = b23
                                                                                                                    vDPW2 = myGlobalData.vPozicIgrok27(p, 2)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                ' The third and fourth tests match on column 2 of
                                                                                                                ' the second 27 row, so in those cases vDPW2 comes
                                                                                                                ' from its column 1.
                                                                                                                If myGlobalData.vPozicIgrok27(p, 2) = b23 Then
                                                                                                                    vDPW1 = b33
                                                                                                                    vDPW2 = myGlobalData.vPozicIgrok27(p, 1)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicIgrok27(p, 2) = b33 Then
                                                                                                                    vDPW1 = b23
                                                                                                                    vDPW2 = myGlobalData.vPozicIgrok27(p, 1)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' With no shared cell vFlag51 stays 0 and this pair
                                                                                                            ' of rows gives no move. This differs from vFlag30
                                                                                                            ' and vFlag31, which the Case lists before them
                                                                                                            ' always set.
                                                                                                            If vFlag51 = 1 Then
                                                                                                                ' Both leftover cells must fail fAdvantage_loss, and
                                                                                                                ' And evaluates both calls either way.
                                                                                                                If myGlobalData.f2.fAdvantage_loss(vDPW1) = False And myGlobalData.f2.fAdvantage_loss(vDPW2) = False Then
                                                                                                                    ' Here n is 2, so fCourseIsResolved_2 is asked only
                                                                                                                    ' for 2. The n = 1 branch asks for both 1 and 2.
                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                        ' Exit Sub ends both the scan and the method on the
                                                                                                                        ' first full chain, so the n = 1 test below is never
                                                                                                                        ' reached.
                                                                                                                        myGlobalData.vPozicIgrok = vPoz20 : vFlag3 = 1 : Exit Sub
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
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
                End If
            Next
        End If
        ' Same chain over the Protivnik tables with fAdvantage_prize_4Z. Unlike fCombo111 there is
        ' no second pass, and the first qualifying chain ends the method.
        If n = 1 Then
            ' This runs the same chain as the Igrok branch above, over the Protivnik tables with
            ' fAdvantage_prize_4Z. Rows are visited in table order up to vNumPozicProtivnik20, and
            ' the first full chain wins.
            For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' vPoz20 is the cell played and the key that both the first 27 row and the first
                ' 15 row must start from.
                Dim vPoz20 = myGlobalData.vPozicProtivnik20(i, 0)
                Dim vLine20 = myGlobalData.vPozicProtivnik20(i, 1)
                Dim vLFV_20_col4 = myGlobalData.vPozicProtivnik20(i, 3)
                Dim vLFV_20_col5 = myGlobalData.vPozicProtivnik20(i, 4)
                Dim vLFV_20_col6 = myGlobalData.vPozicProtivnik20(i, 5)
                ' Only fAdvantage_prize_4Z is applied to the line cell. Neither branch of this
                ' method calls fCheck_FineTuning3, and vLine20 is read nowhere else.
                If myGlobalData.f2.fAdvantage_prize_4Z(vLine20) = False Then
                    ' The first 27 row is any Protivnik 27 row whose column 0 equals vPoz20.
                    For j = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        Select Case myGlobalData.vPozicProtivnik27(j, 0)
                            Case vPoz20
                                Dim b11 = myGlobalData.vPozicProtivnik27(j, 0)
                                ' b21 and b31 key the second 27 scan below and supply vDanger1.
                                Dim b21 = myGlobalData.vPozicProtivnik27(j, 1)
                                Dim b31 = myGlobalData.vPozicProtivnik27(j, 2)
                                ' The first 27 pair is later compared with both 15 rows' column 3
                                ' and with the second 27 pair.
                                Dim vLFV_27_col4 = myGlobalData.vPozicProtivnik27(j, 3)
                                Dim vLFV_27_col5 = myGlobalData.vPozicProtivnik27(j, 4)
                                Select Case True
                                    Case True
                                        ' The first 15 scan runs in full for each matching 27 row,
                                        ' and rows starting at b11 enter.
                                        For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            Select Case myGlobalData.vPozicProtivnik15(k, 0)
                                                ' b11 was read from the 27 row's column 0, which
                                                ' equals vPoz20, so the first 15 row branches from
                                                ' the same cell as the first 27 row.
                                                Case b11
                                                    Dim b12 = myGlobalData.vPozicProtivnik15(k, 0)
                                                    ' b22 and b32 key the second 15 scan and supply
                                                    ' vDanger2.
                                                    Dim b22 = myGlobalData.vPozicProtivnik15(k, 1)
                                                    Dim b32 = myGlobalData.vPozicProtivnik15(k, 2)
                                                    Dim vLFV_15_col7 = myGlobalData.vPozicProtivnik15(k, 6)
                                                    Dim vLFV_15_col8 = myGlobalData.vPozicProtivnik15(k, 7)
                                                    ' Column 3 of the first 15 row is compared with the
                                                    ' first 27 pair here, and with the second 27 pair
                                                    ' and the second 15 row's column 3 later.
                                                    Dim vLFV_15_col4noAdvantage = myGlobalData.vPozicProtivnik15(k, 3)
                                                    ' Column 3 must avoid both values of the first 27
                                                    ' pair, and columns 6 and 7 must fail
                                                    ' fAdvantage_prize_4Z. And evaluates every part, so
                                                    ' both calls run.
                                                    If vLFV_15_col4noAdvantage <> vLFV_27_col4 And vLFV_15_col4noAdvantage <> vLFV_27_col5 And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col7) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col8) = False Then
                                                        ' The Protivnik 27 table is scanned again from row 0
                                                        ' for a second row starting at b21 or b31.
                                                        For p = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                            Select Case myGlobalData.vPozicProtivnik27(p, 0)
                                                                Case b21, b31
                                                                    Dim vLine27_col2 As Integer = myGlobalData.vPozicProtivnik27(p, 1)
                                                                    Dim vPoz27 = myGlobalData.vPozicProtivnik27(p, 0)
                                                                    ' The second 27 row's pair is compared with the
                                                                    ' first pair in either order, and a row repeating it
                                                                    ' is skipped.
                                                                    Dim vLFV27_col4 = myGlobalData.vPozicProtivnik27(p, 3)
                                                                    Dim vLFV27_col5 = myGlobalData.vPozicProtivnik27(p, 4)
                                                                    ' Same either-order pair test as in the Igrok
                                                                    ' branch: a second 27 row repeating the first pair
                                                                    ' is skipped.
                                                                    If vLFV27_col4 = vLFV_27_col4 And vLFV27_col5 = vLFV_27_col5 Or vLFV27_col4 = vLFV_27_col5 And vLFV27_col5 = vLFV_27_col4 Then
                                                                    Else
                                                                        ' Neither value of the second 27 pair may equal the
                                                                        ' first 15 row's column 3.
                                                                        If vLFV27_col4 <> vLFV_15_col4noAdvantage And vLFV27_col5 <> vLFV_15_col4noAdvantage Then
                                                                            ' vDanger1 becomes whichever of b21 and b31 the
                                                                            ' second 27 row does not start from, with b21 tested
                                                                            ' first.
                                                                            Dim vFlag30 = 0
                                                                            If vFlag30 = 0 Then
                                                                                If myGlobalData.vPozicProtivnik27(p, 0) = b21 Then
                                                                                    vDanger1 = b31
                                                                                    vFlag30 = 1
                                                                                End If
                                                                            End If
                                                                            If vFlag30 = 0 Then
                                                                                If myGlobalData.vPozicProtivnik27(p, 0) = b31 Then
                                                                                    vDanger1 = b21
                                                                                    vFlag30 = 1
                                                                                End If
                                                                            End If
                                                                            If vFlag30 = 1 Then
                                                                                ' vDanger1 must fail fAdvantage_prize_4Z before the
                                                                                ' second 15 scan starts.
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vDanger1) = False Then
                                                                                    ' Second 15 rows must start at b22 or b32. The scan
                                                                                    ' restarts at row 0 for each second 27 row.
                                                                                    For l = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                        Select Case myGlobalData.vPozicProtivnik15(l, 0)
                                                                                            Case b22, b32
                                                                                                Dim b13 = myGlobalData.vPozicProtivnik15(l, 0)
                                                                                                ' b23 and b33 are compared with the second 27 row's
                                                                                                ' columns 1 and 2 in the shared-cell search below.
                                                                                                Dim b23 = myGlobalData.vPozicProtivnik15(l, 1)
                                                                                                Dim b33 = myGlobalData.vPozicProtivnik15(l, 2)
                                                                                                Dim vLFV_15_col7_b10 = myGlobalData.vPozicProtivnik15(l, 6)
                                                                                                Dim vLFV_15_col8_b10 = myGlobalData.vPozicProtivnik15(l, 7)
                                                                                                Dim vLFV_15_col4noAdvantage_b10 = myGlobalData.vPozicProtivnik15(l, 3)
                                                                                                ' Column 3 of the second 15 row must differ from
                                                                                                ' both values of the first 27 pair and from the
                                                                                                ' first 15 row's column 3. Its columns 6 and 7 must
                                                                                                ' fail fAdvantage_prize_4Z.
                                                                                                If vLFV_15_col4noAdvantage_b10 <> vLFV_27_col4 And vLFV_15_col4noAdvantage_b10 <> vLFV_27_col5 And vLFV_15_col4noAdvantage_b10 <> vLFV_15_col4noAdvantage And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col7_b10) = False And myGlobalData.f2.fAdvantage_prize_4Z(vLFV_15_col8_b10) = False Then
                                                                                                    ' vDanger2 becomes whichever of b22 and b32 the
                                                                                                    ' second 15 row does not start at, with b22 tested
                                                                                                    ' first.
                                                                                                    Dim vFlag31 = 0
                                                                                                    If vFlag31 = 0 Then
                                                                                                        If myGlobalData.vPozicProtivnik15(l, 0) = b22 Then
                                                                                                            vDanger2 = b32
                                                                                                            vFlag31 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag31 = 0 Then
                                                                                                        If myGlobalData.vPozicProtivnik15(l, 0) = b32 Then
                                                                                                            vDanger2 = b22
                                                                                                            vFlag31 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag31 = 1 Then
                                                                                                        ' vDanger2 must fail fAdvantage_prize_4Z before the
                                                                                                        ' shared-cell search runs.
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(vDanger2) = False Then
                                                                                                            ' vFlag51 is reset to 0 each time, and vDPW1 and
                                                                                                            ' vDPW2 are read only after a hit below has set them
                                                                                                            ' in this same pass.
                                                                                                            Dim vDPW1 As Integer
                                                                                                            Dim vDPW2 As Integer
                                                                                                            Dim vFlag51 = 0
                                                                                                            ' These are the same four ordered tests as in the
                                                                                                            ' Igrok branch. Each hit sets vDPW1 to the second 15
                                                                                                            ' row's other cell and vDPW2 to the second 27 row's
                                                                                                            ' other cell. Example: 27 cells 5 and 9, b23 = 9,
                                                                                                            ' b33 = 12 gives vDPW1 = 12 and vDPW2 = 5.
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicProtivnik27(p, 1) = b23 Then
                                                                                                                    vDPW1 = b33
                                                                                                                    vDPW2 = myGlobalData.vPozicProtivnik27(p, 2)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicProtivnik27(p, 1) = b33 Then
                                                                                                                    vDPW1 = b23
                                                                                                                    vDPW2 = myGlobalData.vPozicProtivnik27(p, 2)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicProtivnik27(p, 2) = b23 Then
                                                                                                                    vDPW1 = b33
                                                                                                                    vDPW2 = myGlobalData.vPozicProtivnik27(p, 1)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vFlag51 = 0 Then
                                                                                                                If myGlobalData.vPozicProtivnik27(p, 2) = b33 Then
                                                                                                                    vDPW1 = b23
                                                                                                                    vDPW2 = myGlobalData.vPozicProtivnik27(p, 1)
                                                                                                                    vFlag51 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' When the second 27 row and the second 15 row share
                                                                                                            ' no cell, vFlag51 stays 0 and this pairing offers
                                                                                                            ' no move.
                                                                                                            If vFlag51 = 1 Then
                                                                                                                ' Both leftover cells must fail fAdvantage_prize_4Z,
                                                                                                                ' and both calls run whatever the first returns.
                                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vDPW1) = False And myGlobalData.f2.fAdvantage_prize_4Z(vDPW2) = False Then
                                                                                                                    ' The cell must pass fCourseIsResolved_2 for n,
                                                                                                                    ' which is 1 here, and for 2. The Igrok part reads
                                                                                                                    ' as (Igrok is "+" And not dangerous) Or Igrok is
                                                                                                                    ' "0".
                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) = True And myGlobalData.f2.fCourseIsResolved_2(vPoz20, 2) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                        ' Exit Sub ends the method on the first full chain.
                                                                                                                        ' Unlike fCombo111's n = 1 branch, there is no
                                                                                                                        ' fallback pass, and vPoz20 is the only cell ever
                                                                                                                        ' offered.
                                                                                                                        myGlobalData.vPozicIgrok = vPoz20 : vFlag3 = 1 : Exit Sub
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
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
                End If
            Next
        End If
    End Sub


End Class

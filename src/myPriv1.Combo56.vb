' Four private move-search routines scan position tables held in shared fields of the partial
' class, using nested loops that join rows by equal cell values, mostly against column 0. Each
' routine stops at the first combination of rows that passes its checks, writes the chosen cell
' into vPozicIgrok, sets vFlag3 to 1 and returns at once. If nothing matches, both fields are left
' as they were, so a caller has to test or reset vFlag3 itself. The tables and their vNum counts
' must be filled before any call, because every loop runs from 0 to the count minus 1 and reads
' those rows directly. Cell tests are made through calls on f2.
Partial Public Class myPriv1

    ''' <summary>
    ''' Picks an opponent cell i0 that appears in vPozicProtivnik26, vPozicProtivnik20 and
    ''' vPozicProtivnik30, with extra conditions on each table. The first i0 that passes every test
    ''' becomes vPozicIgrok.
    ''' </summary>
    Private Sub fProtection_4_FineTuning_4Z()
        Dim n, i0, i, j, row As Integer

        ' Only rows whose kind code in column 2 is one of 1, 2, 4, 12 or 13 are considered. Column
        ' 0 of such a row is the candidate cell i0.
        For row = 0 To vNumPozicProtivnik26 - 1
            n = vPozicProtivnik26(row, 2)
            Select Case n
                Case 1, 2, 4, 12, 13
                    i0 = vPozicProtivnik26(row, 0)
                    ' Finds the vPozicProtivnik20 rows that start with i0. A Select Case with a
                    ' single Case works here as an equality test.
                    For i = 0 To vNumPozicProtivnik20 - 1
                        j = vPozicProtivnik20(i, 0)
                        Select Case j
                            Case i0
                                Dim v10, v20, i2, v30, v31, my_control, j2, kvadrat As Integer
                                v10 = vPozicProtivnik20(i, 0)
                                v20 = vPozicProtivnik20(i, 1)

                                ' v10 still equals i0 at this point, so the check pairs column 1
                                ' of the matching row with i0. v10 and v20 are reused below for
                                ' other values, so they must be read before the inner loop
                                ' overwrites them.
                                If f2.fPosRoundPos(v20, v10) And Not f2.fAdvantage_prize_4Z(v20) Then
                                    ' Looks for any vPozicProtivnik30 row that holds i0 in one of
                                    ' its first four columns. That row's column 0 becomes kvadrat.
                                    For j2 = 0 To vNumPozicProtivnik30 - 1
                                        v10 = vPozicProtivnik30(j2, 0)
                                        v20 = vPozicProtivnik30(j2, 1)
                                        v30 = vPozicProtivnik30(j2, 2)
                                        v31 = vPozicProtivnik30(j2, 3)
                                        Select Case i0
                                            Case v10, v20, v30, v31
                                                kvadrat = v10
                                                my_control = 0
                                                ' Scans the whole vPozicProtivnik30 table for
                                                ' kvadrat in column 1 or 2 of any row, including the
                                                ' row it was taken from. A hit sets my_control to 1
                                                ' and jumps past the loop, so one hit is enough to
                                                ' reject this kvadrat.
                                                For i2 = 0 To vNumPozicProtivnik30 - 1
                                                    v20 = vPozicProtivnik30(i2, 1)
                                                    v30 = vPozicProtivnik30(i2, 2)
                                                    Select Case kvadrat
                                                        Case v20, v30
                                                            my_control = 1
                                                            GoTo bye1
                                                    End Select
                                                Next
bye1:
                                                ' Reached both after a full scan with no hit and
                                                ' after the GoTo, so my_control is the only thing
                                                ' that tells the two apart.
                                                If my_control = 0 Then
                                                    ' And binds tighter than Or, so this reads as Igrok
                                                    ' = "0" Or (Igrok = "+" And check = False). When
                                                    ' Igrok is "0", the danger check does not gate the
                                                    ' move, although it is still evaluated because Or
                                                    ' and And do not short-circuit.
                                                    If Igrok = "0" Or Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(i0) = False Then
                                                        vPozicIgrok = i0 : vFlag3 = 1 : Exit Sub
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Looks for an opponent cell i0 that has two vPozicProtivnik15 rows with different column 3
    ''' values, and one of whose column 1 or column 2 neighbours starts a usable vPozicIgrok15 row.
    ''' On success i0 itself is chosen.
    ''' </summary>
    Private Sub f2_2_Overlapping_2()
        Dim i0, past_i0, detail_i0, p_i0, detail, t, i2, i00, p2, past_i, p_i, s, i, past_row, p_free_1, detail_free_1, s0, f21, p_free_2 As Integer

        ' Column 3 of the outer row is kept as t. p_i0 and detail are read but not used in the
        ' tests, and detail is overwritten further down.
        For row As Integer = 0 To vNumPozicProtivnik15 - 1
            ' this is the position of an opponent, which is stuck by a block free point
            i0 = vPozicProtivnik15(row, 0)
            past_i0 = vPozicProtivnik15(row, 1)
            detail_i0 = vPozicProtivnik15(row, 2)
            p_i0 = vPozicProtivnik15(row, 6)
            detail = vPozicProtivnik15(row, 7)
            t = vPozicProtivnik15(row, 3)
            ' The whole search for this row is skipped unless the check on i0 with argument 2
            ' passes.
            If f2.fCourseIsResolved(i0, 2) Then
                ' Pairs the outer row with each row of the same table that has the same column 0.
                ' This includes the outer row itself, which the t <> s test below filters out.
                For i2 = 0 To vNumPozicProtivnik15 - 1
                    ' the seeking of a free point
                    i00 = vPozicProtivnik15(i2, 0)
                    Select Case i00
                        Case i0
                            ' the position is not defined yet
                            p2 = vPozicProtivnik15(i2, 0)
                            past_i = vPozicProtivnik15(i2, 1)
                            detail = vPozicProtivnik15(i2, 2)
                            p_i = vPozicProtivnik15(i2, 6)
                            detail = vPozicProtivnik15(i2, 7)
                            s = vPozicProtivnik15(i2, 3)
                            ' Only a second row with a different column 3 value continues. For
                            ' example, rows (7,…,t=3) and (7,…,s=5) qualify, while two rows both
                            ' with 3 do not.
                            If t <> s Then
                                ' Finds player rows whose column 0 equals past_i0 or detail_i0,
                                ' the two cells taken from the outer row. Their column 3 is kept
                                ' as s0.
                                For i = 0 To vNumPozicIgrok15 - 1
                                    ' the seeking of a free player's point
                                    past_row = vPozicIgrok15(i, 0)
                                    Select Case past_row
                                        Case past_i0, detail_i0
                                            p_free_1 = vPozicIgrok15(i, 0)
                                            detail_free_1 = vPozicIgrok15(i, 1)
                                            past_i = vPozicIgrok15(i, 2)
                                            p_i = vPozicIgrok15(i, 6)
                                            detail = vPozicIgrok15(i, 7)
                                            s0 = vPozicIgrok15(i, 3)
                                            ' Both cells in columns 6 and 7 of the player row must
                                            ' pass the loss check before the free opponent cell is
                                            ' derived.
                                            If Not f2.fAdvantage_loss(p_i) And Not f2.fAdvantage_loss(detail) Then
                                                ' the free player's point is defined, further is defined free opponent's
                                                f21 = 0
                                                ' p_free_2 is the other of the pair. For example,
                                                ' with past_i0 = 5 and detail_i0 = 9, a player row
                                                ' starting with 9 gives p_free_2 = 5. Because Select
                                                ' Case only admitted those two values, f21 always
                                                ' ends at 1. When both values are equal, the first
                                                ' line wins.
                                                If f21 = 0 Then If past_row = past_i0 Then p_free_2 = detail_i0 : f21 = 1
                                                If f21 = 0 Then If past_row = detail_i0 Then p_free_2 = past_i0 : f21 = 1
                                                If f21 = 1 Then
                                                    ' i0 must fail fPosRoundPos against each of s0, s
                                                    ' and t, while s0 and t must pass it together.
                                                    ' p_free_2 must also pass the loss check.
                                                    If Not f2.fAdvantage_loss(p_free_2) And Not f2.fPosRoundPos(i0, s0) And Not f2.fPosRoundPos(i0, s) And Not f2.fPosRoundPos(i0, t) And f2.fPosRoundPos(s0, t) Then
                                                        vPozicIgrok = i0
                                                        vFlag3 = 1
                                                        Exit Sub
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
    End Sub

    ''' <summary>
    ''' Works like f2_2_Overlapping_2 but has no course check on i0. It matches the player table
    ''' against the second row's columns 1 and 2 rather than the outer row's, and it returns the
    ''' matching player cell instead of i0.
    ''' </summary>
    Private Sub f2_2_Overlapping()
        Dim i0, past_i0, detail_i0, p_i0, detail, t, i2, i00, p2, past_i, detail_i, p_i, s, i, past_row, p_free_1, detail_free_1, past_free_1, detail_free_1_, _1r, _2r, f21, p_free_2 As Integer

        For row As Integer = 0 To vNumPozicProtivnik15 - 1
            ' this is the position of an opponent, which is stuck by a block free point
            i0 = vPozicProtivnik15(row, 0)
            past_i0 = vPozicProtivnik15(row, 1)
            detail_i0 = vPozicProtivnik15(row, 2)
            p_i0 = vPozicProtivnik15(row, 6)
            detail = vPozicProtivnik15(row, 7)
            t = vPozicProtivnik15(row, 3)
            ' Pairs each vPozicProtivnik15 row with every row sharing its column 0, itself
            ' included. The t <> s test then keeps only pairs with different column 3 values.
            For i2 = 0 To vNumPozicProtivnik15 - 1
                ' the seeking of a free point
                i00 = vPozicProtivnik15(i2, 0)
                Select Case i00
                    Case i0
                        ' the position is not defined yet
                        p2 = vPozicProtivnik15(i2, 0)
                        past_i = vPozicProtivnik15(i2, 1)
                        detail_i = vPozicProtivnik15(i2, 2)
                        p_i = vPozicProtivnik15(i2, 6)
                        detail = vPozicProtivnik15(i2, 7)
                        s = vPozicProtivnik15(i2, 3)
                        If t <> s Then
                            For i = 0 To vNumPozicIgrok15 - 1
                                ' the seeking of a free player's point
                                past_row = vPozicIgrok15(i, 0)
                                Select Case past_row
                                    ' past_i and detail_i come from the second row (i2), so the
                                    ' player row must start with one of that row's columns 1 or 2.
                                    Case past_i, detail_i
                                        p_free_1 = vPozicIgrok15(i, 0)
                                        detail_free_1 = vPozicIgrok15(i, 1)
                                        past_free_1 = vPozicIgrok15(i, 2)
                                        p_i = vPozicIgrok15(i, 6)
                                        detail = vPozicIgrok15(i, 7)
                                        detail_free_1_ = vPozicIgrok15(i, 3)
                                        _1r = vPozicIgrok15(i, 4)
                                        _2r = vPozicIgrok15(i, 5)
                                        ' Columns 4 and 5 of the player row must both differ from
                                        ' the outer row's t, and its columns 6 and 7 must pass the
                                        ' loss check.
                                        If _1r <> t And _2r <> t And Not f2.fAdvantage_loss(p_i) And Not f2.fAdvantage_loss(detail) Then
                                            ' the free player's point is defined, further is defined free opponent's
                                            f21 = 0
                                            ' p_free_2 is whichever of past_i and detail_i the
                                            ' player row did not match. As in f2_2_Overlapping_2,
                                            ' f21 is always 1 after these two lines.
                                            If f21 = 0 Then If past_row = past_i Then p_free_2 = detail_i : f21 = 1
                                            If f21 = 0 Then If past_row = detail_i Then p_free_2 = past_i : f21 = 1
                                            If f21 = 1 Then
                                                ' The matched cell past_row must pass fPosRoundPos
                                                ' with both the player row's column 3
                                                ' (detail_free_1_) and the second opponent row's
                                                ' column 3 (s).
                                                If Not f2.fAdvantage_loss(p_free_2) And f2.fPosRoundPos(past_row, detail_free_1_) And f2.fPosRoundPos(past_row, s) Then
                                                    ' Unlike f2_2_Overlapping_2, the chosen cell is the
                                                    ' player-table cell past_row, not the opponent cell
                                                    ' i0.
                                                    vPozicIgrok = past_row
                                                    vFlag3 = 1
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                End Select
                            Next

                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' n picks the side. With 2 the routine uses the vPozicIgrok tables and the loss check, and
    ''' with 1 it uses the vPozicProtivnik tables and the prize check. Any other n does nothing.
    ''' Both branches follow the same join: a 15-row, a 27-row on its column 0, a second 27-row on
    ''' its column 1 or 2, and a 24-row on the first cell.
    ''' </summary>
    Private Sub fCombo56(ByVal n As Integer)
        Dim kvadrat_i0, kvadrat_iJ, K01, K02, row, row1, row2, row3, _1re, _2re, _3re, _1r1, _2r1, detail_r1, _1rJ, _2rJ, _3rJ, _4rJ, _5rJ, _1re1, _2re1, _3re1, _4re1, _5re1, p11, p12, p13, _0rK, _1rK, _2rK, _3rK, _4rK, _5rK As Integer

        If n = 2 Then
            For row = 0 To vNumPozicIgrok15 - 1
                _1re = vPozicIgrok15(row, 0)
                _2re = vPozicIgrok15(row, 1)
                _3re = vPozicIgrok15(row, 2)
                _1r1 = vPozicIgrok15(row, 6)
                _2r1 = vPozicIgrok15(row, 7)
                detail_r1 = vPozicIgrok15(row, 3)
                ' Columns 6 and 7 of the 15-row must both pass before any 27-row is looked at.
                ' Column 3 of the 15-row is kept as detail_r1.
                If Not f2.fAdvantage_loss(_1r1) And Not f2.fAdvantage_loss(_2r1) Then
                    ' Takes the 27-rows whose column 0 equals the 15-row's first cell. Their
                    ' columns 3 and 4 must not contain detail_r1.
                    For row2 = 0 To vNumPozicIgrok27 - 1
                        kvadrat_iJ = vPozicIgrok27(row2, 0)
                        Select Case kvadrat_iJ
                            Case _1re
                                _1rJ = vPozicIgrok27(row2, 0)
                                _2rJ = vPozicIgrok27(row2, 1)
                                _3rJ = vPozicIgrok27(row2, 2)
                                _4rJ = vPozicIgrok27(row2, 3)
                                _5rJ = vPozicIgrok27(row2, 4)
                                If Not detail_r1 = _4rJ And Not detail_r1 = _5rJ Then
                                    ' Takes a second 27-row that starts with either of the
                                    ' 15-row's other two cells, _2re or _3re.
                                    For row3 = 0 To vNumPozicIgrok27 - 1
                                        kvadrat_iJ = vPozicIgrok27(row3, 0)
                                        Select Case kvadrat_iJ
                                            Case _2re, _3re
                                                _1re1 = vPozicIgrok27(row3, 0)
                                                _2re1 = vPozicIgrok27(row3, 1)
                                                _3re1 = vPozicIgrok27(row3, 2)
                                                _4re1 = vPozicIgrok27(row3, 3)
                                                _5re1 = vPozicIgrok27(row3, 4)
                                                ' The empty Then branch skips the second row when
                                                ' its columns 3 and 4 hold the same unordered pair
                                                ' as the first row's. For example, (4,8) against
                                                ' (8,4) is skipped, while (4,8) against (4,9) goes
                                                ' on.
                                                If _4re1 = _4rJ And _5re1 = _5rJ Or _5re1 = _4rJ And _4re1 = _5rJ Then
                                                Else
                                                    If Not detail_r1 = _4re1 And Not detail_r1 = _5re1 Then
                                                        K01 = 0
                                                        ' p11 is the one of _2re and _3re that the second
                                                        ' row did not start with. kvadrat_iJ still holds
                                                        ' that row's column 0 here, because the 24-table
                                                        ' loop that reassigns it has not run yet.
                                                        If K01 = 0 Then If kvadrat_iJ = _2re Then p11 = _3re : K01 = 1
                                                        If K01 = 0 Then If kvadrat_iJ = _3re Then p11 = _2re : K01 = 1
                                                        K02 = 0
                                                        ' Looks for a cell shared between columns 1 and 2 of
                                                        ' the two 27-rows, trying the pairings in a fixed
                                                        ' order. p12 is the first row's other cell and p13
                                                        ' the second row's. For example, first (10,11) and
                                                        ' second (11,20) match on the second line, giving
                                                        ' p12 = 10 and p13 = 20.
                                                        If K02 = 0 Then If _2re1 = _2rJ Then p12 = _3rJ : p13 = _3re1 : K02 = 1
                                                        If K02 = 0 Then If _2re1 = _3rJ Then p12 = _2rJ : p13 = _3re1 : K02 = 1
                                                        If K02 = 0 Then If _3re1 = _2rJ Then p12 = _3rJ : p13 = _2re1 : K02 = 1
                                                        If K02 = 0 Then If _3re1 = _3rJ Then p12 = _2rJ : p13 = _2re1 : K02 = 1
                                                        ' K01 is always 1 here. K02 is 1 only when the two
                                                        ' 27-rows share a cell in columns 1 or 2, so without
                                                        ' a shared cell the candidate is dropped.
                                                        If K01 = 1 And K02 = 1 Then
                                                            If Not f2.fAdvantage_loss(p11) And Not f2.fAdvantage_loss(p12) And Not f2.fAdvantage_loss(p13) Then
                                                                ' Scans 24-rows that start with the first cell.
                                                                ' Their columns 2 and 3 are compared with the first
                                                                ' 27-row's columns 3 and 4, while columns 1, 4 and 5
                                                                ' are checked.
                                                                For row1 = 0 To vNumPozicIgrok24 - 1
                                                                    kvadrat_iJ = vPozicIgrok24(row1, 0)
                                                                    Select Case kvadrat_iJ
                                                                        Case _1rJ
                                                                            kvadrat_i0 = kvadrat_iJ
                                                                            _1rK = vPozicIgrok24(row1, 1)
                                                                            _2rK = vPozicIgrok24(row1, 4)
                                                                            _3rK = vPozicIgrok24(row1, 5)
                                                                            _4rK = vPozicIgrok24(row1, 2)
                                                                            _5rK = vPozicIgrok24(row1, 3)
                                                                            _0rK = vPozicIgrok24(row1, 0)
                                                                            ' Again an empty Then branch, this time rejecting a
                                                                            ' 24-row whose columns 2 and 3 form the same
                                                                            ' unordered pair as the first 27-row's columns 3 and
                                                                            ' 4.
                                                                            If _4rJ = _4rK And _5rJ = _5rK Or _4rJ = _5rK And _5rJ = _4rK Then
                                                                            Else
                                                                                ' The course check gets n, so it is told which side
                                                                                ' is being searched. The move goes on the first cell
                                                                                ' of the 15-row, since kvadrat_i0 equals _1rJ, which
                                                                                ' equals _1re.
                                                                                If f2.fCourseIsResolved_2(kvadrat_i0, n) = True And Not f2.fAdvantage_loss(_1rK) And Not f2.fAdvantage_loss(_2rK) And Not f2.fAdvantage_loss(_3rK) Then vPozicIgrok = kvadrat_i0 : vFlag3 = 1 : Exit Sub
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
                End If
            Next
        End If

        ' Mirror of the n = 2 branch over the vPozicProtivnik tables. The only other difference is
        ' that fAdvantage_prize_4Z replaces fAdvantage_loss in every cell check.
        If n = 1 Then
            For row = 0 To vNumPozicProtivnik15 - 1
                _1re = vPozicProtivnik15(row, 0)
                _2re = vPozicProtivnik15(row, 1)
                _3re = vPozicProtivnik15(row, 2)
                _1r1 = vPozicProtivnik15(row, 6)
                _2r1 = vPozicProtivnik15(row, 7)
                detail_r1 = vPozicProtivnik15(row, 3)
                If Not f2.fAdvantage_prize_4Z(_1r1) And Not f2.fAdvantage_prize_4Z(_2r1) Then
                    For row2 = 0 To vNumPozicProtivnik27 - 1
                        kvadrat_iJ = vPozicProtivnik27(row2, 0)
                        Select Case kvadrat_iJ
                            Case _1re
                                _1rJ = vPozicProtivnik27(row2, 0)
                                _2rJ = vPozicProtivnik27(row2, 1)
                                _3rJ = vPozicProtivnik27(row2, 2)
                                _4rJ = vPozicProtivnik27(row2, 3)
                                _5rJ = vPozicProtivnik27(row2, 4)
                                ' Same exclusion as the player branch: detail_r1 must not sit in
                                ' columns 3 or 4 of the first 27-row.
                                If Not detail_r1 = _4rJ And Not detail_r1 = _5rJ Then
                                    For row3 = 0 To vNumPozicProtivnik27 - 1
                                        kvadrat_iJ = vPozicProtivnik27(row3, 0)
                                        Select Case kvadrat_iJ
                                            Case _2re, _3re
                                                _1re1 = vPozicProtivnik27(row3, 0)
                                                _2re1 = vPozicProtivnik27(row3, 1)
                                                _3re1 = vPozicProtivnik27(row3, 2)
                                                _4re1 = vPozicProtivnik27(row3, 3)
                                                _5re1 = vPozicProtivnik27(row3, 4)
                                                ' Skips a second 27-row whose columns 3 and 4 repeat
                                                ' the first row's pair in either order.
                                                If _4re1 = _4rJ And _5re1 = _5rJ Or _5re1 = _4rJ And _4re1 = _5rJ Then
                                                Else
                                                    If Not detail_r1 = _4re1 And Not detail_r1 = _5re1 Then
                                                        K01 = 0
                                                        If K01 = 0 Then If kvadrat_iJ = _2re Then p11 = _3re : K01 = 1
                                                        If K01 = 0 Then If kvadrat_iJ = _3re Then p11 = _2re : K01 = 1
                                                        K02 = 0
                                                        If K02 = 0 Then If _2re1 = _2rJ Then p12 = _3rJ : p13 = _3re1 : K02 = 1
                                                        If K02 = 0 Then If _2re1 = _3rJ Then p12 = _2rJ : p13 = _3re1 : K02 = 1
                                                        If K02 = 0 Then If _3re1 = _2rJ Then p12 = _3rJ : p13 = _2re1 : K02 = 1
                                                        If K02 = 0 Then If _3re1 = _3rJ Then p12 = _2rJ : p13 = _2re1 : K02 = 1
                                                        If K01 = 1 And K02 = 1 Then
                                                            ' The three derived cells p11, p12 and p13 must all
                                                            ' pass the prize check before the 24-table is
                                                            ' scanned.
                                                            If Not f2.fAdvantage_prize_4Z(p11) And Not f2.fAdvantage_prize_4Z(p12) And Not f2.fAdvantage_prize_4Z(p13) Then
                                                                For row1 = 0 To vNumPozicProtivnik24 - 1
                                                                    kvadrat_iJ = vPozicProtivnik24(row1, 0)
                                                                    Select Case kvadrat_iJ
                                                                        Case _1rJ
                                                                            kvadrat_i0 = kvadrat_iJ
                                                                            _1rK = vPozicProtivnik24(row1, 1)
                                                                            _2rK = vPozicProtivnik24(row1, 4)
                                                                            _3rK = vPozicProtivnik24(row1, 5)
                                                                            _4rK = vPozicProtivnik24(row1, 2)
                                                                            _5rK = vPozicProtivnik24(row1, 3)
                                                                            _0rK = vPozicProtivnik24(row1, 0)
                                                                            If _4rJ = _4rK And _5rJ = _5rK Or _4rJ = _5rK And _5rJ = _4rK Then
                                                                            Else
                                                                                ' On success the opponent's first cell is still
                                                                                ' written to vPozicIgrok, the same output field the
                                                                                ' player branch uses.
                                                                                If f2.fCourseIsResolved_2(kvadrat_i0, n) = True And Not f2.fAdvantage_prize_4Z(_1rK) And Not f2.fAdvantage_prize_4Z(_2rK) And Not f2.fAdvantage_prize_4Z(_3rK) Then vPozicIgrok = kvadrat_i0 : vFlag3 = 1 : Exit Sub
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
                End If
            Next
        End If
    End Sub

End Class

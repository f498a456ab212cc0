' Two search routines scan move tables held on the class for chained patterns. On the first match,
' each stores a cell in vPozicIgrok, sets vFlag3 to 1 and leaves. Argument n picks the table set:
' 2 reads the vPozicIgrok20/13/15/24 arrays and rejects cells for which f2.fAdvantage_loss is
' True, 1 reads the matching vPozicProtivnik arrays and rejects cells with f2.fAdvantage_prize_4Z,
' and any other n does nothing. fCombo174 links one 20-row to two chained 24-rows, while fCombo173
' chains a 20-row, a 13-row, a second 20-row, a 15-row and a third 20-row. Neither routine touches
' vPozicIgrok or vFlag3 when nothing matches, so callers then see whatever values were there
' before.
Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a move whose source cell starts a 24-row that uses two of the move's three side
    ''' values, followed by a second 24-row starting where the first one ends and carrying a
    ''' different link pair; the first hit wins and the method returns at once.
    ''' </summary>
    Private Sub fCombo174(ByVal n As Integer)
        ' Set to 1 once the move's target is found among the first 24-row's cols 4 and 5; it is
        ' reset to 0 for each candidate so a match from an earlier row cannot carry over.
        Dim found As Integer
        Dim cellFrom As Integer
        Dim cellKey As Integer
        Dim cellOther As Integer
        Dim cellNext As Integer
        Dim cellNextTo As Integer
        Dim cellTo As Integer
        Dim pairA1 As Integer
        Dim pairB1 As Integer
        Dim sideA As Integer
        Dim pairA2 As Integer
        Dim pairB2 As Integer
        Dim sideB As Integer
        Dim linkA1 As Integer
        Dim linkB1 As Integer
        Dim sideC As Integer
        Dim linkA2 As Integer
        Dim linkB2 As Integer
        Dim startA As Integer
        Dim startB As Integer
        Dim idx20 As Integer
        Dim idxA As Integer
        Dim idxB As Integer

        ' The n = 2 search uses the vPozicIgrok tables, and a hit leaves through Exit Sub.
        If n = 2 Then
            ' The vNum counts give the number of valid rows; with a count of 0 the loop body never
            ' runs and nothing is stored.
            For idx20 = 0 To vNumPozicIgrok20 - 1
                ' 20-row layout as read here: col 0 is the move's source cell, col 1 its target,
                ' and cols 3 to 5 the three side values the 24-rows are compared with.
                cellFrom = vPozicIgrok20(idx20, 0) : cellTo = vPozicIgrok20(idx20, 1) : sideA = vPozicIgrok20(idx20, 3) : sideB = vPozicIgrok20(idx20, 4) : sideC = vPozicIgrok20(idx20, 5)
                ' A move is dropped before any 24-row is scanned when its target makes
                ' f2.fAdvantage_loss return True.
                If Not (f2.fAdvantage_loss(cellTo)) Then
                    For idxA = 0 To vNumPozicIgrok24 - 1
                        cellKey = vPozicIgrok24(idxA, 0)
                        ' A Select Case with a single Case works as an equality filter: only
                        ' 24-rows whose col 0 equals the move's source are considered, and several
                        ' such rows are each tried in turn.
                        Select Case cellKey
                            Case cellFrom
                                ' 24-row layout: col 1 is the cell the link leads to, cols 2 and 3
                                ' the link pair, and cols 4 and 5 a cell pair, one of which must
                                ' equal the move's target.
                                cellNext = vPozicIgrok24(idxA, 1) : pairA1 = vPozicIgrok24(idxA, 4) : pairA2 = vPozicIgrok24(idxA, 5) : linkA1 = vPozicIgrok24(idxA, 2) : linkA2 = vPozicIgrok24(idxA, 3) : startA = vPozicIgrok24(idxA, 0)
                                ' True when the link pair equals two side values taken from
                                ' different side columns, in either order. With sides 4, 9, 11 the
                                ' pair 11, 4 passes, while 4, 4 passes only if two side columns
                                ' both hold 4.
                                If (linkA1 = sideA And linkA2 = sideB) Or (linkA1 = sideB And linkA2 = sideA) Or (linkA1 = sideA And linkA2 = sideC) Or (linkA1 = sideC And linkA2 = sideA) Or (linkA1 = sideB And linkA2 = sideC) Or (linkA1 = sideC And linkA2 = sideB) Then
                                    ' The inner scan restarts from row 0 each time, so a 24-row
                                    ' can serve as the second link for several first links.
                                    For idxB = 0 To vNumPozicIgrok24 - 1
                                        cellKey = vPozicIgrok24(idxB, 0)
                                        Select Case cellKey
                                            ' The second link must start at the cell the first
                                            ' link leads to (its col 1).
                                            Case cellNext
                                                cellNextTo = vPozicIgrok24(idxB, 1) : pairB1 = vPozicIgrok24(idxB, 4) : pairB2 = vPozicIgrok24(idxB, 5) : linkB1 = vPozicIgrok24(idxB, 2) : linkB2 = vPozicIgrok24(idxB, 3) : startB = vPozicIgrok24(idxB, 0)
                                                ' The empty Then branch skips a second row whose
                                                ' link pair equals the first one's in either order,
                                                ' so the two links must differ.
                                                If (linkB1 = linkA1 And linkB2 = linkA2) Or (linkB1 = linkA2 And linkB2 = linkA1) Then
                                                Else
                                                    ' The second row's end cell and both cells of its
                                                    ' pair must all pass. VB And does not short-circuit,
                                                    ' so all three calls run every time.
                                                    If Not (f2.fAdvantage_loss(cellNextTo)) And Not (f2.fAdvantage_loss(pairB1)) And Not (f2.fAdvantage_loss(pairB2)) Then
                                                        found = 0
                                                        ' Finds the move's target in the first row's pair
                                                        ' and keeps the other cell. With col 4 = 7, col 5 =
                                                        ' 12 and target 12, cellOther becomes 7. If both
                                                        ' columns equal the target, col 4 matches first and
                                                        ' cellOther equals the target.
                                                        If found = 0 Then If pairA1 = cellTo Then cellOther = pairA2 : found = 1
                                                        If found = 0 Then If pairA2 = cellTo Then cellOther = pairA1 : found = 1
                                                        ' When the target is in neither pair column, found
                                                        ' stays 0 and the candidate is dropped.
                                                        If found = 1 Then
                                                            If Not (f2.fAdvantage_loss(cellOther)) Then
                                                                ' The Igrok test parses as (Igrok = "+" And Not
                                                                ' danger) Or Igrok = "0", so the dagger check only
                                                                ' matters for "+" and any other Igrok value fails.
                                                                ' And and Or evaluate every operand, so both f2
                                                                ' calls run even when the outcome is already fixed.
                                                                ' The stored cell is the move's source.
                                                                If f2.fCourseIsResolved_2(cellFrom, n) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(cellFrom)) Or Igrok = "0") Then vPozicIgrok = cellFrom : vFlag3 = 1 : Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next idxB
                                End If
                        End Select
                    Next idxA
                End If
            Next idx20
        End If
        ' The n = 1 search runs the same scan twice over the vPozicProtivnik tables, using
        ' f2.fAdvantage_prize_4Z as the rejection test. Pass 0 proposes the move's source and pass
        ' 1 proposes its target.
        If n = 1 Then
            ' Pass counter: 0 during the first sweep and 1 during the second; no other value is
            ' reached.
            Dim v23_24 As Integer = 0
            Do
                For idx20 = 0 To vNumPozicProtivnik20 - 1
                    cellFrom = vPozicProtivnik20(idx20, 0) : cellTo = vPozicProtivnik20(idx20, 1) : sideA = vPozicProtivnik20(idx20, 3) : sideB = vPozicProtivnik20(idx20, 4) : sideC = vPozicProtivnik20(idx20, 5)
                    ' Unlike the n = 2 search, no move is filtered on its target up front. The
                    ' target is tested only when pass 0 proposes the source, and the source only
                    ' when pass 1 proposes the target.
                    If True Then
                        For idxA = 0 To vNumPozicProtivnik24 - 1
                            cellKey = vPozicProtivnik24(idxA, 0)
                            Select Case cellKey
                                Case cellFrom
                                    cellNext = vPozicProtivnik24(idxA, 1) : pairA1 = vPozicProtivnik24(idxA, 4) : pairA2 = vPozicProtivnik24(idxA, 5) : linkA1 = vPozicProtivnik24(idxA, 2) : linkA2 = vPozicProtivnik24(idxA, 3) : startA = vPozicProtivnik24(idxA, 0)
                                    If (linkA1 = sideA And linkA2 = sideB) Or (linkA1 = sideB And linkA2 = sideA) Or (linkA1 = sideA And linkA2 = sideC) Or (linkA1 = sideC And linkA2 = sideA) Or (linkA1 = sideB And linkA2 = sideC) Or (linkA1 = sideC And linkA2 = sideB) Then
                                        For idxB = 0 To vNumPozicProtivnik24 - 1
                                            cellKey = vPozicProtivnik24(idxB, 0)
                                            Select Case cellKey
                                                Case cellNext
                                                    cellNextTo = vPozicProtivnik24(idxB, 1) : pairB1 = vPozicProtivnik24(idxB, 4) : pairB2 = vPozicProtivnik24(idxB, 5) : linkB1 = vPozicProtivnik24(idxB, 2) : linkB2 = vPozicProtivnik24(idxB, 3) : startB = vPozicProtivnik24(idxB, 0)
                                                    If (linkB1 = linkA1 And linkB2 = linkA2) Or (linkB1 = linkA2 And linkB2 = linkA1) Then
                                                    Else
                                                        ' These are the same end-cell and pair tests as in
                                                        ' the n = 2 search, with f2.fAdvantage_prize_4Z in
                                                        ' place of f2.fAdvantage_loss.
                                                        If Not (f2.fAdvantage_prize_4Z(cellNextTo)) And Not (f2.fAdvantage_prize_4Z(pairB1)) And Not (f2.fAdvantage_prize_4Z(pairB2)) Then
                                                            found = 0
                                                            If found = 0 Then If pairA1 = cellTo Then cellOther = pairA2 : found = 1
                                                            If found = 0 Then If pairA2 = cellTo Then cellOther = pairA1 : found = 1
                                                            If found = 1 Then
                                                                If Not (f2.fAdvantage_prize_4Z(cellOther)) Then
                                                                    If v23_24 = 0 Then
                                                                        ' Pass 0 proposes the source. It must satisfy
                                                                        ' f2.fCourseIsResolved_2 both for n, which is 1
                                                                        ' here, and for 2, and it must pass the same Igrok
                                                                        ' rule as above.
                                                                        If f2.fCourseIsResolved_2(cellFrom, n) And f2.fCourseIsResolved_2(cellFrom, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(cellFrom)) Or Igrok = "0") Then
                                                                            ' Exit Do leaves all the enclosing For loops as well
                                                                            ' as the Do. The method then ends, since nothing
                                                                            ' follows the loop.
                                                                            If Not (f2.fAdvantage_prize_4Z(cellTo)) Then vPozicIgrok = cellFrom : vFlag3 = 1 : Exit Do
                                                                        End If
                                                                    End If
                                                                    ' Pass 1 mirrors pass 0 with source and target
                                                                    ' swapped. It can only produce a hit when pass 0
                                                                    ' found nothing, because a pass-0 hit has already
                                                                    ' left the loop.
                                                                    If v23_24 = 1 Then
                                                                        If f2.fCourseIsResolved_2(cellTo, n) And f2.fCourseIsResolved_2(cellTo, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(cellTo)) Or Igrok = "0") Then
                                                                            If Not (f2.fAdvantage_prize_4Z(cellFrom)) Then vPozicIgrok = cellTo : vFlag3 = 1 : Exit Do
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next idxB
                                    End If
                            End Select
                        Next idxA
                    End If
                Next idx20
                ' After pass 0 the counter becomes 1 and the loop repeats; after pass 1 Exit Do
                ' ends it, so the scan runs at most twice.
                If v23_24 = 0 Then v23_24 = v23_24 + 1 Else Exit Do
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Looks for three distinct moves tied together by one 13-row and one 15-row. The first move's
    ''' target is one of the 13-row's four cells, a second move starts from another of them, a
    ''' 15-row starts from one of the two cells still left, and a third move starts from one of the
    ''' 15-row's end cells. On success the first move's target is stored and the method returns.
    ''' </summary>
    Private Sub fCombo173(ByVal n As Integer)
        ' Each of found1 to found4 marks that its cell was located within its group and the
        ' complementary cells were set; each is reset right before its lookup.
        Dim found1 As Integer
        Dim found2 As Integer
        Dim found3 As Integer
        Dim found4 As Integer
        Dim cellFrom As Integer
        ' cellKey is shared by every loop level and reassigned at the top of each iteration. After
        ' an inner loop finishes it holds that loop's last value, not the outer row's.
        Dim cellKey As Integer
        Dim rest1 As Integer
        Dim left1 As Integer
        Dim leftOther As Integer
        Dim endOther As Integer
        Dim start13 As Integer
        Dim from20B As Integer
        Dim start15 As Integer
        Dim from20C As Integer
        Dim cellTo As Integer
        Dim near1 As Integer
        Dim rest2 As Integer
        Dim left2 As Integer
        Dim link13A As Integer
        Dim to20B As Integer
        Dim end15A As Integer
        Dim to20C As Integer
        Dim edgeA1 As Integer
        Dim near2 As Integer
        Dim rest3 As Integer
        Dim link13B As Integer
        Dim edgeB1 As Integer
        Dim end15B As Integer
        Dim edgeC1 As Integer
        Dim edgeA2 As Integer
        Dim near3 As Integer
        Dim link13C As Integer
        Dim edgeB2 As Integer
        Dim guard15A As Integer
        Dim edgeC2 As Integer
        Dim edgeA3 As Integer
        Dim guard13A As Integer
        Dim edgeB3 As Integer
        Dim guard15B As Integer
        Dim edgeC3 As Integer
        Dim guard13B As Integer
        Dim link15 As Integer
        Dim idxMove As Integer
        Dim idx13 As Integer
        Dim idxSecond As Integer
        Dim idx15 As Integer
        Dim idxThird As Integer

        ' The n = 2 chain search uses the vPozicIgrok tables and f2.fAdvantage_loss.
        If n = 2 Then
            For idxMove = 0 To vNumPozicIgrok20 - 1
                cellFrom = vPozicIgrok20(idxMove, 0) : cellTo = vPozicIgrok20(idxMove, 1) : edgeA1 = vPozicIgrok20(idxMove, 3) : edgeA2 = vPozicIgrok20(idxMove, 4) : edgeA3 = vPozicIgrok20(idxMove, 5)
                ' Here it is the move's source, not its target, that is filtered.
                If Not (f2.fAdvantage_loss(cellFrom)) Then
                    For idx13 = 0 To vNumPozicIgrok13 - 1
                        cellKey = vPozicIgrok13(idx13, 0)
                        ' A 13-row is treated as a group of four cells, col 0 and cols 3 to 5,
                        ' with cols 8 and 9 as guard cells that must both pass.
                        near1 = vPozicIgrok13(idx13, 3) : near2 = vPozicIgrok13(idx13, 4) : near3 = vPozicIgrok13(idx13, 5)
                        ' The row is taken when the first move's target equals any of the four
                        ' group cells.
                        Select Case cellTo
                            Case cellKey, near1, near2, near3
                                start13 = vPozicIgrok13(idx13, 0) : link13A = vPozicIgrok13(idx13, 3) : link13B = vPozicIgrok13(idx13, 4) : link13C = vPozicIgrok13(idx13, 5) : guard13A = vPozicIgrok13(idx13, 8) : guard13B = vPozicIgrok13(idx13, 9)
                                If Not (f2.fAdvantage_loss(guard13A)) And Not (f2.fAdvantage_loss(guard13B)) Then
                                    found1 = 0
                                    ' Splits the group into the target and its three other cells.
                                    ' For group 5, 9, 14, 20 and target 14, rest becomes 5, 9, 20.
                                    ' Checks run in column order, so if the target appears twice
                                    ' the first copy is removed and the duplicate stays in rest.
                                    If found1 = 0 Then If cellTo = cellKey Then rest1 = near1 : rest2 = near2 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near1 Then rest1 = cellKey : rest2 = near2 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near2 Then rest1 = cellKey : rest2 = near1 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near3 Then rest1 = cellKey : rest2 = near1 : rest3 = near2 : found1 = 1
                                    If found1 = 1 Then
                                        If True Then
                                            For idxSecond = 0 To vNumPozicIgrok20 - 1
                                                cellKey = vPozicIgrok20(idxSecond, 0)
                                                Select Case cellKey
                                                    ' A second move qualifies when it starts from any
                                                    ' rest cell.
                                                    Case rest1, rest2, rest3
                                                        from20B = vPozicIgrok20(idxSecond, 0) : to20B = vPozicIgrok20(idxSecond, 1) : edgeB1 = vPozicIgrok20(idxSecond, 3) : edgeB2 = vPozicIgrok20(idxSecond, 4) : edgeB3 = vPozicIgrok20(idxSecond, 5)
                                                        ' The empty Then branch skips the first move and its
                                                        ' reverse, so the second move is a different pair of
                                                        ' cells.
                                                        If (from20B = cellFrom And to20B = cellTo) Or (from20B = cellTo And to20B = cellFrom) Then
                                                        Else
                                                            ' Only the second move's target is checked here; its
                                                            ' source is a rest cell that is not tested on its
                                                            ' own.
                                                            If Not (f2.fAdvantage_loss(to20B)) Then
                                                                found2 = 0
                                                                ' Removes the second move's source from rest and
                                                                ' keeps two cells. Continuing the example, a second
                                                                ' move from 9 leaves 5 and 20.
                                                                If found2 = 0 Then If cellKey = rest1 Then left1 = rest2 : left2 = rest3 : found2 = 1
                                                                If found2 = 0 Then If cellKey = rest2 Then left1 = rest1 : left2 = rest3 : found2 = 1
                                                                If found2 = 0 Then If cellKey = rest3 Then left1 = rest1 : left2 = rest2 : found2 = 1
                                                                If found2 = 1 Then
                                                                    If True Then
                                                                        For idx15 = 0 To vNumPozicIgrok15 - 1
                                                                            cellKey = vPozicIgrok15(idx15, 0)
                                                                            Select Case cellKey
                                                                                ' A 15-row qualifies when its col 0 is one of the
                                                                                ' two leftover cells. Its cols 1 and 2 are end
                                                                                ' cells, and cols 6 and 7 are guards that must pass.
                                                                                Case left1, left2
                                                                                    start15 = vPozicIgrok15(idx15, 0) : end15A = vPozicIgrok15(idx15, 1) : end15B = vPozicIgrok15(idx15, 2) : guard15A = vPozicIgrok15(idx15, 6) : guard15B = vPozicIgrok15(idx15, 7) : link15 = vPozicIgrok15(idx15, 3)
                                                                                    If Not (f2.fAdvantage_loss(guard15A)) And Not (f2.fAdvantage_loss(guard15B)) Then
                                                                                        found3 = 0
                                                                                        ' leftOther is the leftover cell the 15-row does not
                                                                                        ' start from, and it must pass as well. In the
                                                                                        ' example, a 15-row starting at 20 makes leftOther
                                                                                        ' 5.
                                                                                        If found3 = 0 Then If cellKey = left1 Then leftOther = left2 : found3 = 1
                                                                                        If found3 = 0 Then If cellKey = left2 Then leftOther = left1 : found3 = 1
                                                                                        If found3 = 1 Then
                                                                                            If Not (f2.fAdvantage_loss(leftOther)) Then
                                                                                                For idxThird = 0 To vNumPozicIgrok20 - 1
                                                                                                    cellKey = vPozicIgrok20(idxThird, 0)
                                                                                                    Select Case cellKey
                                                                                                        ' A third move qualifies when it starts from either
                                                                                                        ' end cell of the 15-row.
                                                                                                        Case end15A, end15B
                                                                                                            from20C = vPozicIgrok20(idxThird, 0) : to20C = vPozicIgrok20(idxThird, 1) : edgeC1 = vPozicIgrok20(idxThird, 3) : edgeC2 = vPozicIgrok20(idxThird, 4) : edgeC3 = vPozicIgrok20(idxThird, 5)
                                                                                                            ' Skips the third move when it equals the first or
                                                                                                            ' second move in either direction, so all three
                                                                                                            ' moves are distinct as unordered pairs.
                                                                                                            If (from20C = cellFrom And to20C = cellTo) Or (from20C = cellTo And to20C = cellFrom) Or (from20C = from20B And to20C = to20B) Or (from20C = to20B And to20C = from20B) Then
                                                                                                            Else
                                                                                                                If Not (f2.fAdvantage_loss(to20C)) Then
                                                                                                                    found4 = 0
                                                                                                                    ' endOther is the 15-row end the third move does not
                                                                                                                    ' start from. When both ends are equal, it equals
                                                                                                                    ' the third move's source.
                                                                                                                    If found4 = 0 Then If cellKey = end15A Then endOther = end15B : found4 = 1
                                                                                                                    If found4 = 0 Then If cellKey = end15B Then endOther = end15A : found4 = 1
                                                                                                                    If found4 = 1 Then
                                                                                                                        ' Final test: endOther must pass, and the first
                                                                                                                        ' move's target must satisfy f2.fCourseIsResolved_2
                                                                                                                        ' for n and the Igrok rule. The target, not the
                                                                                                                        ' source, is stored.
                                                                                                                        If Not (f2.fAdvantage_loss(endOther)) Then If f2.fCourseIsResolved_2(cellTo, n) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(cellTo)) Or Igrok = "0") Then vPozicIgrok = cellTo : vFlag3 = 1 : Exit Sub
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next idxThird
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next idx15
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next idxSecond
                                        End If
                                    End If
                                End If
                        End Select
                    Next idx13
                End If
            Next idxMove
        End If
        ' The n = 1 chain search repeats the same steps in a single pass over the vPozicProtivnik
        ' tables, with f2.fAdvantage_prize_4Z as the rejection test.
        If n = 1 Then
            For idxMove = 0 To vNumPozicProtivnik20 - 1
                cellFrom = vPozicProtivnik20(idxMove, 0) : cellTo = vPozicProtivnik20(idxMove, 1) : edgeA1 = vPozicProtivnik20(idxMove, 3) : edgeA2 = vPozicProtivnik20(idxMove, 4) : edgeA3 = vPozicProtivnik20(idxMove, 5)
                If Not (f2.fAdvantage_prize_4Z(cellFrom)) Then
                    For idx13 = 0 To vNumPozicProtivnik13 - 1
                        cellKey = vPozicProtivnik13(idx13, 0)
                        near1 = vPozicProtivnik13(idx13, 3) : near2 = vPozicProtivnik13(idx13, 4) : near3 = vPozicProtivnik13(idx13, 5)
                        Select Case cellTo
                            Case cellKey, near1, near2, near3
                                start13 = vPozicProtivnik13(idx13, 0) : link13A = vPozicProtivnik13(idx13, 3) : link13B = vPozicProtivnik13(idx13, 4) : link13C = vPozicProtivnik13(idx13, 5) : guard13A = vPozicProtivnik13(idx13, 8) : guard13B = vPozicProtivnik13(idx13, 9)
                                ' Both 13-row guard cells must pass the n = 1 test before the
                                ' group is split.
                                If Not (f2.fAdvantage_prize_4Z(guard13A)) And Not (f2.fAdvantage_prize_4Z(guard13B)) Then
                                    found1 = 0
                                    If found1 = 0 Then If cellTo = cellKey Then rest1 = near1 : rest2 = near2 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near1 Then rest1 = cellKey : rest2 = near2 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near2 Then rest1 = cellKey : rest2 = near1 : rest3 = near3 : found1 = 1
                                    If found1 = 0 Then If cellTo = near3 Then rest1 = cellKey : rest2 = near1 : rest3 = near2 : found1 = 1
                                    If found1 = 1 Then
                                        If True Then
                                            For idxSecond = 0 To vNumPozicProtivnik20 - 1
                                                cellKey = vPozicProtivnik20(idxSecond, 0)
                                                Select Case cellKey
                                                    Case rest1, rest2, rest3
                                                        from20B = vPozicProtivnik20(idxSecond, 0) : to20B = vPozicProtivnik20(idxSecond, 1) : edgeB1 = vPozicProtivnik20(idxSecond, 3) : edgeB2 = vPozicProtivnik20(idxSecond, 4) : edgeB3 = vPozicProtivnik20(idxSecond, 5)
                                                        If (from20B = cellFrom And to20B = cellTo) Or (from20B = cellTo And to20B = cellFrom) Then
                                                        Else
                                                            If Not (f2.fAdvantage_prize_4Z(to20B)) Then
                                                                found2 = 0
                                                                If found2 = 0 Then If cellKey = rest1 Then left1 = rest2 : left2 = rest3 : found2 = 1
                                                                If found2 = 0 Then If cellKey = rest2 Then left1 = rest1 : left2 = rest3 : found2 = 1
                                                                If found2 = 0 Then If cellKey = rest3 Then left1 = rest1 : left2 = rest2 : found2 = 1
                                                                If found2 = 1 Then
                                                                    If True Then
                                                                        For idx15 = 0 To vNumPozicProtivnik15 - 1
                                                                            cellKey = vPozicProtivnik15(idx15, 0)
                                                                            Select Case cellKey
                                                                                Case left1, left2
                                                                                    start15 = vPozicProtivnik15(idx15, 0) : end15A = vPozicProtivnik15(idx15, 1) : end15B = vPozicProtivnik15(idx15, 2) : guard15A = vPozicProtivnik15(idx15, 6) : guard15B = vPozicProtivnik15(idx15, 7) : link15 = vPozicProtivnik15(idx15, 3)
                                                                                    ' Both 15-row guard cells must pass before the
                                                                                    ' leftover and end cells are examined.
                                                                                    If Not (f2.fAdvantage_prize_4Z(guard15A)) And Not (f2.fAdvantage_prize_4Z(guard15B)) Then
                                                                                        found3 = 0
                                                                                        If found3 = 0 Then If cellKey = left1 Then leftOther = left2 : found3 = 1
                                                                                        If found3 = 0 Then If cellKey = left2 Then leftOther = left1 : found3 = 1
                                                                                        If found3 = 1 Then
                                                                                            If Not (f2.fAdvantage_prize_4Z(leftOther)) Then
                                                                                                For idxThird = 0 To vNumPozicProtivnik20 - 1
                                                                                                    cellKey = vPozicProtivnik20(idxThird, 0)
                                                                                                    Select Case cellKey
                                                                                                        Case end15A, end15B
                                                                                                            from20C = vPozicProtivnik20(idxThird, 0) : to20C = vPozicProtivnik20(idxThird, 1) : edgeC1 = vPozicProtivnik20(idxThird, 3) : edgeC2 = vPozicProtivnik20(idxThird, 4) : edgeC3 = vPozicProtivnik20(idxThird, 5)
                                                                                                            If (from20C = cellFrom And to20C = cellTo) Or (from20C = cellTo And to20C = cellFrom) Or (from20C = from20B And to20C = to20B) Or (from20C = to20B And to20C = from20B) Then
                                                                                                            Else
                                                                                                                If Not (f2.fAdvantage_prize_4Z(to20C)) Then
                                                                                                                    found4 = 0
                                                                                                                    If found4 = 0 Then If cellKey = end15A Then endOther = end15B : found4 = 1
                                                                                                                    If found4 = 0 Then If cellKey = end15B Then endOther = end15A : found4 = 1
                                                                                                                    If found4 = 1 Then
                                                                                                                        ' Unlike the n = 2 search, the target must satisfy
                                                                                                                        ' f2.fCourseIsResolved_2 for both 1 and 2 before it
                                                                                                                        ' is stored.
                                                                                                                        If Not (f2.fAdvantage_prize_4Z(endOther)) Then If f2.fCourseIsResolved_2(cellTo, n) And f2.fCourseIsResolved_2(cellTo, 2) And (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(cellTo)) Or Igrok = "0") Then vPozicIgrok = cellTo : vFlag3 = 1 : Exit Sub
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next idxThird
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next idx15
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next idxSecond
                                        End If
                                    End If
                                End If
                        End Select
                    Next idx13
                End If
            Next idxMove
        End If
    End Sub
End Class

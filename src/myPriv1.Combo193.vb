' Searches for a seven-link chain of table rows and, when one passes every test, records a chosen
' cell in vPozicIgrok and sets vFlag3 to 1. The n = 2 pass walks the vPozicIgrok20, 15, 27, 24,
' 15, 15 and 20 tables in that order and screens cells with f2.fAdvantage_loss. The n = 1 pass
' walks the matching vPozicProtivnik tables in the same order and screens cells with
' f2.fAdvantage_prize_4Z. Each link is a row whose column 0 equals a "next" value of the row
' before it. All the tables, counts and the Igrok marker are read from shared class state, and the
' only writes are the two result fields.
Partial Public Class myPriv1

    ''' <summary>
    ''' n selects which table family is searched: 2 uses the vPozicIgrok tables and 1 uses the
    ''' vPozicProtivnik tables; any other value runs neither block and returns with nothing changed.
    ''' The first chain that passes every test wins and the sub returns at once. The order of the
    ''' outer loops therefore sets the priority, so lower row indexes at the outer levels are
    ''' preferred. If no chain passes, vPozicIgrok and vFlag3 keep whatever values they had before
    ''' the call.
    ''' </summary>
    Private Sub fCombo193(ByVal n As Integer)
        'Mirror positions
        Dim i1, i2, i3, i4, i5, i6, i7 As Integer
        ' cur is shared by every loop level and is overwritten by each inner loop. Each level
        ' reads it only right after assigning it and before entering the next loop, so its mirror
        ' tests see that level's own column-0 value. Moving a mirror test below an inner loop
        ' would make it compare against a deeper row's value.
        Dim cur As Integer
        ' The a-level fields come from a row of the 20 table: column 0 is the start cell, column 1
        ' the next cell, and columns 3 to 5 are copied as they are.
        Dim aStart, aNext, aCol3, aCol4, aCol5 As Integer
        ' The b-level fields come from a row of the 15 table: columns 1 and 2 hold the two next
        ' cells, column 3 the corner, and columns 6 and 7 the two cells passed to the screening
        ' call.
        Dim bStart, bNext1, bNext2, bCheck1, bCheck2, bCorner As Integer
        ' The c-level fields come from a row of the 27 table: columns 1 and 2 hold two next cells,
        ' and columns 3 and 4 hold two corners.
        Dim cStart, cNext1, cNext2, cCorner1, cCorner2 As Integer
        Dim cFound, cMirror As Integer
        ' The d-level fields come from a row of the 24 table: column 1 is a single next cell,
        ' columns 2 and 3 are corners, and columns 4 and 5 are the screened cells.
        Dim dStart, dNext, dCheck1, dCheck2, dCorner1, dCorner2 As Integer
        Dim dFound, dMirror As Integer
        Dim eStart, eNext1, eNext2, eCheck1, eCheck2, eCorner As Integer
        Dim fStart, fNext1, fNext2, fCheck1, fCheck2, fCorner As Integer
        Dim fFound, fMirror As Integer
        ' The g level reuses the 20 table layout, so its closing row can be compared directly with
        ' the a row that started the chain.
        Dim gStart, gNext, gCol3, gCol4, gCol5 As Integer
        Dim gFound, gMirror As Integer

        ' This block searches the vPozicIgrok tables. Every cell test in it uses
        ' f2.fAdvantage_loss, or the _2 variant at the g level.
        If n = 2 Then
            ' With vNumPozicIgrok20 = 0 the range is 0 To -1, so the loop body never runs and the
            ' block ends without a result.
            For i1 = 0 To vNumPozicIgrok20 - 1
                aStart = vPozicIgrok20(i1, 0)
                aNext = vPozicIgrok20(i1, 1)
                aCol3 = vPozicIgrok20(i1, 3)
                aCol4 = vPozicIgrok20(i1, 4)
                aCol5 = vPozicIgrok20(i1, 5)

                ' An a row is dropped when f2.fAdvantage_loss is true for its next cell. That
                ' happens before any deeper table is scanned.
                If Not f2.fAdvantage_loss(aNext) Then
                    ' The whole 15 table is scanned for rows whose column 0 equals aStart. Several
                    ' rows may match, and each is tried as a b link in turn.
                    For i2 = 0 To vNumPozicIgrok15 - 1
                        cur = vPozicIgrok15(i2, 0)
                        If cur = aStart Then
                            bStart = vPozicIgrok15(i2, 0)
                            bNext1 = vPozicIgrok15(i2, 1)
                            bNext2 = vPozicIgrok15(i2, 2)
                            bCheck1 = vPozicIgrok15(i2, 6)
                            bCheck2 = vPozicIgrok15(i2, 7)
                            bCorner = vPozicIgrok15(i2, 3)

                            ' VB's And does not short-circuit, so f2.fAdvantage_loss runs for both
                            ' check cells even when the first result already rejects the row.
                            If Not f2.fAdvantage_loss(bCheck1) _
                            And Not f2.fAdvantage_loss(bCheck2) _
                            Then
                                ' A c row qualifies when its column 0 equals either of b's two
                                ' next cells. This lets the chain branch both ways from b.
                                For i3 = 0 To vNumPozicIgrok27 - 1
                                    cur = vPozicIgrok27(i3, 0)
                                    If cur = bNext1 Or cur = bNext2 Then
                                        cStart = vPozicIgrok27(i3, 0)
                                        cNext1 = vPozicIgrok27(i3, 1)
                                        cNext2 = vPozicIgrok27(i3, 2)
                                        cCorner1 = vPozicIgrok27(i3, 3)
                                        cCorner2 = vPozicIgrok27(i3, 4)

                                        ' Neither c corner may equal b's corner. For example, with
                                        ' bCorner = 4 a c row with corners (4, 9) is skipped, and
                                        ' one with (5, 9) continues.
                                        If Not (cCorner1 = bCorner) And Not (cCorner2 = bCorner) Then
                                            ' cFound is reset for each c row. The two tests below
                                            ' pick the other member of b's next pair as cMirror.
                                            ' With bNext1 = 10, bNext2 = 11 and cur = 11, the
                                            ' first test fails and the second sets cMirror = 10.
                                            cFound = 0
                                            If cFound = 0 Then
                                                ' cur still holds this c row's column 0 here,
                                                ' because no deeper loop has run yet for this row.
                                                ' If bNext1 and bNext2 are equal, this first test
                                                ' wins and cMirror becomes that same value.
                                                If cur = bNext1 Then
                                                    cMirror = bNext2
                                                    cFound = 1
                                                End If
                                            End If

                                            If cFound = 0 Then
                                                If cur = bNext2 Then
                                                    cMirror = bNext1
                                                    cFound = 1
                                                End If
                                            End If
                                            ' cur was already required to equal bNext1 or bNext2,
                                            ' so one of the two tests above always sets cFound to
                                            ' 1 and this branch is always taken.
                                            If cFound = 1 Then
                                                If True Then
                                                    ' Rows of the 24 table are tried as d links when
                                                    ' their column 0 equals either of c's next cells.
                                                    For i4 = 0 To vNumPozicIgrok24 - 1
                                                        cur = vPozicIgrok24(i4, 0)
                                                        If cur = cNext1 Or cur = cNext2 Then
                                                            dNext = vPozicIgrok24(i4, 1)
                                                            dCheck1 = vPozicIgrok24(i4, 4)
                                                            dCheck2 = vPozicIgrok24(i4, 5)
                                                            dCorner1 = vPozicIgrok24(i4, 2)
                                                            dCorner2 = vPozicIgrok24(i4, 3)
                                                            dStart = vPozicIgrok24(i4, 0)

                                                            ' A d row whose corner pair equals c's corner pair
                                                            ' in either order is skipped by the empty Then
                                                            ' branch. With c corners (3, 7), a d row with (7, 3)
                                                            ' or (3, 7) is skipped, while (3, 8) goes on to the
                                                            ' Else branch.
                                                            If (dCorner1 = cCorner1 And dCorner2 = cCorner2) Or (dCorner1 = cCorner2 And dCorner2 = cCorner1) Then
                                                            Else
                                                                ' Both of d's check cells must fail
                                                                ' f2.fAdvantage_loss before the chain continues past
                                                                ' d.
                                                                If Not f2.fAdvantage_loss(dCheck1) _
                                                                And Not f2.fAdvantage_loss(dCheck2) _
                                                                Then
                                                                    ' As at the c level, dMirror is set to the member of
                                                                    ' c's next pair that this d row did not match, so
                                                                    ' dFound always ends at 1.
                                                                    dFound = 0
                                                                    If dFound = 0 Then
                                                                        If cur = cNext1 Then
                                                                            dMirror = cNext2
                                                                            dFound = 1
                                                                        End If
                                                                    End If

                                                                    If dFound = 0 Then
                                                                        If cur = cNext2 Then
                                                                            dMirror = cNext1
                                                                            dFound = 1
                                                                        End If
                                                                    End If
                                                                    If dFound = 1 Then
                                                                        If True Then
                                                                            ' The 15 table is scanned again, now for e rows
                                                                            ' whose column 0 equals dNext. d has a single next
                                                                            ' cell, so there is no pair to branch on here.
                                                                            For i5 = 0 To vNumPozicIgrok15 - 1
                                                                                cur = vPozicIgrok15(i5, 0)
                                                                                If cur = dNext Then
                                                                                    eStart = vPozicIgrok15(i5, 0)
                                                                                    eNext1 = vPozicIgrok15(i5, 1)
                                                                                    eNext2 = vPozicIgrok15(i5, 2)
                                                                                    eCheck1 = vPozicIgrok15(i5, 6)
                                                                                    eCheck2 = vPozicIgrok15(i5, 7)
                                                                                    eCorner = vPozicIgrok15(i5, 3)

                                                                                    ' e's corner must differ from all five corners
                                                                                    ' gathered so far (b, both of c's and both of d's),
                                                                                    ' and both e check cells must pass the screen.
                                                                                    ' Because And does not short-circuit, every
                                                                                    ' comparison and both f2 calls are evaluated for
                                                                                    ' each candidate.
                                                                                    If Not (eCorner = bCorner) _
                                                                                    And Not (eCorner = cCorner1) _
                                                                                    And Not (eCorner = cCorner2) _
                                                                                    And Not (eCorner = dCorner1) _
                                                                                    And Not (eCorner = dCorner2) _
                                                                                    And Not f2.fAdvantage_loss(eCheck1) _
                                                                                    And Not f2.fAdvantage_loss(eCheck2) _
                                                                                    Then
                                                                                        ' The f level scans the same 15 table as the b and e
                                                                                        ' levels. It looks for a row whose column 0 matches
                                                                                        ' either of e's next cells.
                                                                                        For i6 = 0 To vNumPozicIgrok15 - 1
                                                                                            cur = vPozicIgrok15(i6, 0)
                                                                                            ' A single row can be chosen as both e and f if its
                                                                                            ' column 0 is one of its own next cells. Nothing
                                                                                            ' here excludes that case.
                                                                                            If cur = eNext1 Or cur = eNext2 Then
                                                                                                fStart = vPozicIgrok15(i6, 0)
                                                                                                fNext1 = vPozicIgrok15(i6, 1)
                                                                                                fNext2 = vPozicIgrok15(i6, 2)
                                                                                                fCheck1 = vPozicIgrok15(i6, 6)
                                                                                                fCheck2 = vPozicIgrok15(i6, 7)
                                                                                                fCorner = vPozicIgrok15(i6, 3)

                                                                                                ' f's corner is checked against b's corner, d's two
                                                                                                ' corners and e's corner. c's corners are not part
                                                                                                ' of this test, so an f corner equal to cCorner1 or
                                                                                                ' cCorner2 still passes.
                                                                                                If Not (fCorner = bCorner) _
                                                                                                And Not (fCorner = dCorner1) _
                                                                                                And Not (fCorner = dCorner2) _
                                                                                                And Not (fCorner = eCorner) _
                                                                                                And Not f2.fAdvantage_loss(fCheck1) _
                                                                                                And Not f2.fAdvantage_loss(fCheck2) _
                                                                                                Then
                                                                                                    ' fMirror is the member of e's next pair that this f
                                                                                                    ' row did not match, chosen the same way as at the c
                                                                                                    ' and d levels.
                                                                                                    fFound = 0
                                                                                                    If fFound = 0 Then
                                                                                                        If cur = eNext1 Then
                                                                                                            fMirror = eNext2
                                                                                                            fFound = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If fFound = 0 Then
                                                                                                        If cur = eNext2 Then
                                                                                                            fMirror = eNext1
                                                                                                            fFound = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If fFound = 1 Then
                                                                                                        If True Then
                                                                                                            ' The closing g link is a row of the 20 table, the
                                                                                                            ' same table the a link came from, with column 0
                                                                                                            ' equal to one of f's next cells.
                                                                                                            For i7 = 0 To vNumPozicIgrok20 - 1
                                                                                                                cur = vPozicIgrok20(i7, 0)
                                                                                                                ' The g row must start at f's next cells, so the
                                                                                                                ' chain a, b, c, d, e, f, g is linked end to end
                                                                                                                ' through column 0 at each step.
                                                                                                                If cur = fNext1 Or cur = fNext2 Then
                                                                                                                    gStart = vPozicIgrok20(i7, 0)
                                                                                                                    gNext = vPozicIgrok20(i7, 1)
                                                                                                                    gCol3 = vPozicIgrok20(i7, 3)
                                                                                                                    gCol4 = vPozicIgrok20(i7, 4)
                                                                                                                    gCol5 = vPozicIgrok20(i7, 5)
                                                                                                                    ' The g row may not be the a row's pair in either
                                                                                                                    ' direction. With a = (5, 9), a g row of (5, 9) or
                                                                                                                    ' (9, 5) is skipped, but (9, 6) is accepted.
                                                                                                                    If (gStart = aStart And gNext = aNext) Or (gStart = aNext And gNext = aStart) Then
                                                                                                                    Else
                                                                                                                        ' g's next cell is screened with
                                                                                                                        ' f2.fAdvantage_loss_2, not f2.fAdvantage_loss. The
                                                                                                                        ' plain variant is used for the mirror cell below.
                                                                                                                        If Not f2.fAdvantage_loss_2(gNext) Then
                                                                                                                            ' gMirror is the member of f's next pair that the g
                                                                                                                            ' row did not start from. That is the other branch
                                                                                                                            ' the chain could have taken at f.
                                                                                                                            gFound = 0
                                                                                                                            If gFound = 0 Then
                                                                                                                                If cur = fNext1 Then
                                                                                                                                    gMirror = fNext2
                                                                                                                                    gFound = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If gFound = 0 Then
                                                                                                                                If cur = fNext2 Then
                                                                                                                                    gMirror = fNext1
                                                                                                                                    gFound = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If gFound = 1 Then
                                                                                                                                ' The chain is accepted only if f2.fAdvantage_loss
                                                                                                                                ' is also false for that other branch cell.
                                                                                                                                If Not f2.fAdvantage_loss(gMirror) Then
                                                                                                                                    ' And binds tighter than Or, so this reads as (Igrok
                                                                                                                                    ' = "+" And not dangerous) Or Igrok = "0". With
                                                                                                                                    ' Igrok = "0", the danger test still runs but cannot
                                                                                                                                    ' block the result. With any other Igrok value, the
                                                                                                                                    ' whole test fails.
                                                                                                                                    If f2.fCourseIsResolved_2(aStart, n) _
                                                                                                                                    And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(aStart) Or Igrok = "0") _
                                                                                                                                    Then
                                                                                                                                        ' In this block the recorded cell is aStart, the
                                                                                                                                        ' start of the first link. f2.fCourseIsResolved_2
                                                                                                                                        ' was asked about that cell with n = 2.
                                                                                                                                        vPozicIgrok = aStart
                                                                                                                                        vFlag3 = 1
                                                                                                                                        ' Returning here stops every loop level at once, so
                                                                                                                                        ' later candidates are never examined and the first
                                                                                                                                        ' passing chain stands.
                                                                                                                                        Exit Sub
                                                                                                                                    End If
                                                                                                                                End If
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
                                                                            Next
                                                                        End If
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
                    Next
                End If
            Next
        End If

        ' This block repeats the same seven-level walk over the vPozicProtivnik tables. It uses
        ' identical column positions and corner rules, and screens cells with
        ' f2.fAdvantage_prize_4Z and its _2 variant.
        If n = 1 Then
            ' A zero vNumPozicProtivnik20 leaves this loop empty, so an n = 1 call then changes
            ' nothing.
            For i1 = 0 To vNumPozicProtivnik20 - 1
                aStart = vPozicProtivnik20(i1, 0)
                aNext = vPozicProtivnik20(i1, 1)
                aCol3 = vPozicProtivnik20(i1, 3)
                aCol4 = vPozicProtivnik20(i1, 4)
                aCol5 = vPozicProtivnik20(i1, 5)

                ' Here an a row is dropped when f2.fAdvantage_prize_4Z is true for its next cell.
                ' This mirrors the fAdvantage_loss test used by the n = 2 block.
                If Not f2.fAdvantage_prize_4Z(aNext) Then
                    ' As in the other block, every 15-table row starting at aStart is tried in
                    ' turn as the b link.
                    For i2 = 0 To vNumPozicProtivnik15 - 1
                        cur = vPozicProtivnik15(i2, 0)
                        If cur = aStart Then
                            bStart = vPozicProtivnik15(i2, 0)
                            bNext1 = vPozicProtivnik15(i2, 1)
                            bNext2 = vPozicProtivnik15(i2, 2)
                            bCheck1 = vPozicProtivnik15(i2, 6)
                            bCheck2 = vPozicProtivnik15(i2, 7)
                            bCorner = vPozicProtivnik15(i2, 3)

                            ' Both b check cells are screened, and both calls run because And does
                            ' not short-circuit.
                            If Not f2.fAdvantage_prize_4Z(bCheck1) _
                            And Not f2.fAdvantage_prize_4Z(bCheck2) _
                            Then
                                ' c candidates come from vPozicProtivnik27, with column 0 matched
                                ' against either of b's next cells.
                                For i3 = 0 To vNumPozicProtivnik27 - 1
                                    cur = vPozicProtivnik27(i3, 0)
                                    If cur = bNext1 Or cur = bNext2 Then
                                        cStart = vPozicProtivnik27(i3, 0)
                                        cNext1 = vPozicProtivnik27(i3, 1)
                                        cNext2 = vPozicProtivnik27(i3, 2)
                                        cCorner1 = vPozicProtivnik27(i3, 3)
                                        cCorner2 = vPozicProtivnik27(i3, 4)

                                        ' The c corners must both differ from b's corner, the same
                                        ' rule as in the n = 2 block.
                                        If Not (cCorner1 = bCorner) And Not (cCorner2 = bCorner) Then
                                            ' cur was just set from this c row's column 0, so
                                            ' exactly one of the two tests below picks cMirror,
                                            ' and cFound always reaches 1.
                                            cFound = 0
                                            If cFound = 0 Then
                                                If cur = bNext1 Then
                                                    cMirror = bNext2
                                                    cFound = 1
                                                End If
                                            End If

                                            If cFound = 0 Then
                                                If cur = bNext2 Then
                                                    cMirror = bNext1
                                                    cFound = 1
                                                End If
                                            End If
                                            If cFound = 1 Then
                                                If True Then
                                                    ' d candidates come from vPozicProtivnik24 and must
                                                    ' start at one of c's next cells.
                                                    For i4 = 0 To vNumPozicProtivnik24 - 1
                                                        cur = vPozicProtivnik24(i4, 0)
                                                        If cur = cNext1 Or cur = cNext2 Then
                                                            dNext = vPozicProtivnik24(i4, 1)
                                                            dCheck1 = vPozicProtivnik24(i4, 4)
                                                            dCheck2 = vPozicProtivnik24(i4, 5)
                                                            dCorner1 = vPozicProtivnik24(i4, 2)
                                                            dCorner2 = vPozicProtivnik24(i4, 3)
                                                            dStart = vPozicProtivnik24(i4, 0)

                                                            ' An unordered match of the d and c corner pairs,
                                                            ' such as (2, 6) against (6, 2), lands in the empty
                                                            ' Then branch and skips the row.
                                                            If (dCorner1 = cCorner1 And dCorner2 = cCorner2) Or (dCorner1 = cCorner2 And dCorner2 = cCorner1) Then
                                                            Else
                                                                ' Both d check cells must fail
                                                                ' f2.fAdvantage_prize_4Z.
                                                                If Not f2.fAdvantage_prize_4Z(dCheck1) _
                                                                And Not f2.fAdvantage_prize_4Z(dCheck2) _
                                                                Then
                                                                    ' dMirror takes the member of c's next pair not
                                                                    ' matched by this d row. With cNext1 = 20, cNext2 =
                                                                    ' 21 and cur = 20, dMirror becomes 21.
                                                                    dFound = 0
                                                                    If dFound = 0 Then
                                                                        If cur = cNext1 Then
                                                                            dMirror = cNext2
                                                                            dFound = 1
                                                                        End If
                                                                    End If

                                                                    If dFound = 0 Then
                                                                        If cur = cNext2 Then
                                                                            dMirror = cNext1
                                                                            dFound = 1
                                                                        End If
                                                                    End If
                                                                    If dFound = 1 Then
                                                                        If True Then
                                                                            ' e rows must start exactly at dNext. dNext is also
                                                                            ' the cell this block records if the whole chain
                                                                            ' passes.
                                                                            For i5 = 0 To vNumPozicProtivnik15 - 1
                                                                                cur = vPozicProtivnik15(i5, 0)
                                                                                If cur = dNext Then
                                                                                    eStart = vPozicProtivnik15(i5, 0)
                                                                                    eNext1 = vPozicProtivnik15(i5, 1)
                                                                                    eNext2 = vPozicProtivnik15(i5, 2)
                                                                                    eCheck1 = vPozicProtivnik15(i5, 6)
                                                                                    eCheck2 = vPozicProtivnik15(i5, 7)
                                                                                    eCorner = vPozicProtivnik15(i5, 3)

                                                                                    ' e's corner must avoid b's corner and all four c
                                                                                    ' and d corners, and its two check cells must pass
                                                                                    ' f2.fAdvantage_prize_4Z.
                                                                                    If Not (eCorner = bCorner) _
                                                                                    And Not (eCorner = cCorner1) _
                                                                                    And Not (eCorner = cCorner2) _
                                                                                    And Not (eCorner = dCorner1) _
                                                                                    And Not (eCorner = dCorner2) _
                                                                                    And Not f2.fAdvantage_prize_4Z(eCheck1) _
                                                                                    And Not f2.fAdvantage_prize_4Z(eCheck2) _
                                                                                    Then
                                                                                        ' f rows are drawn from the same vPozicProtivnik15
                                                                                        ' table and must start at one of e's next cells.
                                                                                        For i6 = 0 To vNumPozicProtivnik15 - 1
                                                                                            cur = vPozicProtivnik15(i6, 0)
                                                                                            If cur = eNext1 Or cur = eNext2 Then
                                                                                                fStart = vPozicProtivnik15(i6, 0)
                                                                                                fNext1 = vPozicProtivnik15(i6, 1)
                                                                                                fNext2 = vPozicProtivnik15(i6, 2)
                                                                                                fCheck1 = vPozicProtivnik15(i6, 6)
                                                                                                fCheck2 = vPozicProtivnik15(i6, 7)
                                                                                                fCorner = vPozicProtivnik15(i6, 3)

                                                                                                ' As in the n = 2 block, f's corner is compared with
                                                                                                ' b's, d's two and e's corners, but not with c's.
                                                                                                If Not (fCorner = bCorner) _
                                                                                                And Not (fCorner = dCorner1) _
                                                                                                And Not (fCorner = dCorner2) _
                                                                                                And Not (fCorner = eCorner) _
                                                                                                And Not f2.fAdvantage_prize_4Z(fCheck1) _
                                                                                                And Not f2.fAdvantage_prize_4Z(fCheck2) _
                                                                                                Then
                                                                                                    ' fMirror is the unmatched member of e's next pair,
                                                                                                    ' and fFound always reaches 1 because cur already
                                                                                                    ' matched one member.
                                                                                                    fFound = 0
                                                                                                    If fFound = 0 Then
                                                                                                        If cur = eNext1 Then
                                                                                                            fMirror = eNext2
                                                                                                            fFound = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If fFound = 0 Then
                                                                                                        If cur = eNext2 Then
                                                                                                            fMirror = eNext1
                                                                                                            fFound = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If fFound = 1 Then
                                                                                                        If True Then
                                                                                                            ' The closing g row again comes from the 20 table
                                                                                                            ' that supplied the a row.
                                                                                                            For i7 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                cur = vPozicProtivnik20(i7, 0)
                                                                                                                If cur = fNext1 Or cur = fNext2 Then
                                                                                                                    gStart = vPozicProtivnik20(i7, 0)
                                                                                                                    gNext = vPozicProtivnik20(i7, 1)
                                                                                                                    gCol3 = vPozicProtivnik20(i7, 3)
                                                                                                                    gCol4 = vPozicProtivnik20(i7, 4)
                                                                                                                    gCol5 = vPozicProtivnik20(i7, 5)
                                                                                                                    ' A g row equal to the a pair, forward or reversed,
                                                                                                                    ' is skipped. This stops the chain from closing on
                                                                                                                    ' the very row it started from.
                                                                                                                    If (gStart = aStart And gNext = aNext) Or (gStart = aNext And gNext = aStart) Then
                                                                                                                    Else
                                                                                                                        ' g's next cell is screened with
                                                                                                                        ' f2.fAdvantage_prize_4Z_2.
                                                                                                                        If Not f2.fAdvantage_prize_4Z_2(gNext) Then
                                                                                                                            ' gMirror is the member of f's next pair the g row
                                                                                                                            ' did not start from, and it is checked with the
                                                                                                                            ' plain screening call below.
                                                                                                                            gFound = 0
                                                                                                                            If gFound = 0 Then
                                                                                                                                If cur = fNext1 Then
                                                                                                                                    gMirror = fNext2
                                                                                                                                    gFound = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If gFound = 0 Then
                                                                                                                                If cur = fNext2 Then
                                                                                                                                    gMirror = fNext1
                                                                                                                                    gFound = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If gFound = 1 Then
                                                                                                                                ' The chain is accepted only when
                                                                                                                                ' f2.fAdvantage_prize_4Z is false for the other
                                                                                                                                ' branch cell at f.
                                                                                                                                If Not f2.fAdvantage_prize_4Z(gMirror) Then
                                                                                                                                    ' Unlike the n = 2 block, f2.fCourseIsResolved_2 is
                                                                                                                                    ' asked twice about dNext, once with n (here 1) and
                                                                                                                                    ' once with 2, and both must be true. The Igrok test
                                                                                                                                    ' groups as (Igrok = "+" And not dangerous) Or Igrok
                                                                                                                                    ' = "0". All three f2 calls run whatever their
                                                                                                                                    ' results, because And and Or do not short-circuit.
                                                                                                                                    If f2.fCourseIsResolved_2(dNext, n) _
                                                                                                                                    And f2.fCourseIsResolved_2(dNext, 2) _
                                                                                                                                    And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(dNext) Or Igrok = "0") Then
                                                                                                                                        ' In this block the recorded cell is dNext, the d
                                                                                                                                        ' link's next cell, not aStart. vPozicIgrok is
                                                                                                                                        ' written even though the search walked the
                                                                                                                                        ' vPozicProtivnik tables.
                                                                                                                                        vPozicIgrok = dNext
                                                                                                                                        vFlag3 = 1
                                                                                                                                        ' Returning here ends the search with the first
                                                                                                                                        ' passing chain and leaves vFlag3 at 1 for the
                                                                                                                                        ' caller to read.
                                                                                                                                        Exit Sub
                                                                                                                                    End If
                                                                                                                                End If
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
                                                                            Next
                                                                        End If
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
                    Next
                End If
            Next
        End If

    End Sub

End Class

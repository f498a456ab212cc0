' Scans two sides' position tables in mirrored pairs of passes and hands candidate cells to
' fMass46_Mass47. Each pass joins an outer table to an inner table by cell number: vPozicIgrok24
' rows to other rows of the same table through end columns 4 and 5, triples from the 27 tables to
' column 0 of the 24 tables, and pairs from the 20 and 40 tables to column 0 of the 15 tables. The
' Igrok passes use side code 2, a True fNotToLoseAdvantage and fAdvantage_loss_2, while the
' Protivnik passes use side code 1, a False fAdvantage_prize and fAdvantage_prize_4Z_2. The
' tables, their row counts and the Igrok and Protivnik strings are read as shared class state, so
' they must be filled before fFineTuning2 runs; the method writes only locals and acts through the
' f2 calls and fMass46_Mass47.
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs eight passes in a fixed order, always the Igrok version before its Protivnik mirror:
    ''' two over the 24 tables, two joining 27 with 24, two joining 20 with 15, and two joining 40
    ''' with 15 that run only when the matching side string is "+". Reordering the passes changes
    ''' the order in which fMass46_Mass47 receives its calls.
    ''' </summary>
    Private Sub fFineTuning2()
        '13.06.10
        Dim startIdx As Integer = 0
        ' Declared without initializers, these start at 0; each pass reloads every value it reads
        ' before use, so nothing carries over from one pass to the next.
        Dim found, blocked, cell1, pivot, end1 As Integer
        Dim freeCell1, cell2, pivotAlt, end2, freeCell2, cell3, markA As Integer
        Dim ownMarkA, partner, ownMarkB, markB As Integer
        Dim origin, source, side1, side2, outer As Integer

        ' Pass 1 pairs each vPozicIgrok24 row, whose column 0 is origin, with every row of the
        ' same table whose end column 4 or 5 equals origin; a row paired with itself is always
        ' skipped at the mark check below, since its marks equal its own.
        For outer = startIdx To vNumPozicIgrok24 - 1
            cell1 = vPozicIgrok24(outer, 1)
            cell2 = vPozicIgrok24(outer, 4)
            cell3 = vPozicIgrok24(outer, 5)
            ' ownMarkA and ownMarkB are the outer row's columns 2 and 3; they feed the mark
            ' comparison and the fNotToLoseAdvantage checks below.
            ownMarkA = vPozicIgrok24(outer, 2)
            ownMarkB = vPozicIgrok24(outer, 3)
            origin = vPozicIgrok24(outer, 0)
            For inner As Integer = 0 To vNumPozicIgrok24 - 1
                pivot = vPozicIgrok24(inner, 4)
                pivotAlt = vPozicIgrok24(inner, 5)
                ' The test passes when origin is either end of the inner row. Example: origin 37
                ' against inner ends 12 and 37 matches through pivotAlt.
                If (origin = pivot) Or (origin = pivotAlt) Then
                    end1 = vPozicIgrok24(inner, 4)
                    end2 = vPozicIgrok24(inner, 5)
                    partner = vPozicIgrok24(inner, 1)
                    markA = vPozicIgrok24(inner, 2)
                    markB = vPozicIgrok24(inner, 3)
                    source = vPozicIgrok24(inner, 0)
                    blocked = vPozicIgrok24(inner, 6)
                    ' And binds tighter than Or, so this skips the inner row when its two marks
                    ' equal the outer row's two marks in either order, such as outer (5, 9)
                    ' against inner (9, 5).
                    If markA = ownMarkA And markB = ownMarkB Or markA = ownMarkB And markB = ownMarkA Then Continue For

                    ' VB And and Or evaluate every operand, so each f2 call here runs even after
                    ' an earlier operand is False. The four inequalities require the rows to share
                    ' no mark at all, and fCourseIsResolved is asked about inner column 4 even
                    ' when origin matched column 5. Igrok "0" needs
                    ' fCheck_ClosingCagesPlugDagger(origin) False, "+" needs inner column 6 to be
                    ' 0, and any other string fails.
                    If f2.fCourseIsResolved(pivot, 2) _
                    And vPozicIgrok24(outer, 2) <> vPozicIgrok24(inner, 2) _
                    And vPozicIgrok24(outer, 2) <> vPozicIgrok24(inner, 3) _
                    And vPozicIgrok24(outer, 3) <> vPozicIgrok24(inner, 2) _
                    And vPozicIgrok24(outer, 3) <> vPozicIgrok24(inner, 3) _
                    And f2.fNotToLoseAdvantage(origin, ownMarkA, -1, 0) _
                    And ((Igrok = "0" And (Not f2.fCheck_ClosingCagesPlugDagger(origin))) _
                    Or (Igrok = "+" And blocked = 0)) Then
                        ' Because origin already matched one end, exactly one of the next two
                        ' branches fires and found always ends at 1; pivot is tested first, so a
                        ' row with both ends equal to origin takes pivotAlt as freeCell1.
                        found = 0

                        If found = 0 Then
                            If origin = pivot Then : freeCell1 = pivotAlt : found = 1
                            End If
                        End If

                        If found = 0 Then
                            If origin = pivotAlt Then : freeCell1 = pivot : found = 1
                            End If
                        End If

                        If found = 1 Then

                            ' The two calls are mirror images: if source passes
                            ' fNotToLoseAdvantage with the outer mark, partner is handed on, and
                            ' if partner passes, source is. Both may fire for one pair, each with
                            ' markA, origin and markB and -1 in the remaining slots.
                            If f2.fNotToLoseAdvantage(source, ownMarkA, -1, 0) Then fMass46_Mass47(partner, 2, markA, -1, origin, markB, -1, -1, -1)
                            If f2.fNotToLoseAdvantage(partner, ownMarkA, -1, 0) Then fMass46_Mass47(source, 2, markA, -1, origin, markB, -1, -1, -1)

                        End If
                    End If
                End If
            Next
        Next

        ' Pass 2 mirrors pass 1 over vPozicProtivnik24 with side code 1; where pass 1 needs
        ' fNotToLoseAdvantage to be True, this pass needs fAdvantage_prize to be False, on origin
        ' here and on source and partner below.
        For outer = startIdx To vNumPozicProtivnik24 - 1
            cell1 = vPozicProtivnik24(outer, 1)
            cell2 = vPozicProtivnik24(outer, 4)
            cell3 = vPozicProtivnik24(outer, 5)
            ownMarkA = vPozicProtivnik24(outer, 2)
            ownMarkB = vPozicProtivnik24(outer, 3)
            origin = vPozicProtivnik24(outer, 0)
            For inner As Integer = 0 To vNumPozicProtivnik24 - 1
                pivot = vPozicProtivnik24(inner, 4)
                pivotAlt = vPozicProtivnik24(inner, 5)
                If (origin = pivot) Or (origin = pivotAlt) Then
                    end1 = vPozicProtivnik24(inner, 4)
                    end2 = vPozicProtivnik24(inner, 5)
                    partner = vPozicProtivnik24(inner, 1)
                    markA = vPozicProtivnik24(inner, 2)
                    markB = vPozicProtivnik24(inner, 3)
                    source = vPozicProtivnik24(inner, 0)
                    blocked = vPozicProtivnik24(inner, 6)
                    If markA = ownMarkA And markB = ownMarkB Or markA = ownMarkB And markB = ownMarkA Then Continue For
                    ' The inner parentheses group the negated fAdvantage_prize with the side test,
                    ' giving the same shape as pass 1: Protivnik "0" needs
                    ' fCheck_ClosingCagesPlugDagger(origin) False, "+" needs column 6 to be 0, any
                    ' other string fails.
                    If f2.fCourseIsResolved(pivot, 1) _
                    And vPozicProtivnik24(outer, 2) <> vPozicProtivnik24(inner, 2) _
                    And vPozicProtivnik24(outer, 2) <> vPozicProtivnik24(inner, 3) _
                    And vPozicProtivnik24(outer, 3) <> vPozicProtivnik24(inner, 2) _
                    And vPozicProtivnik24(outer, 3) <> vPozicProtivnik24(inner, 3) _
                    And ((Not f2.fAdvantage_prize(origin, ownMarkA, -1, 0)) _
                    And ((Protivnik = "0" And (Not f2.fCheck_ClosingCagesPlugDagger(origin))) _
                    Or (Protivnik = "+" And blocked = 0))) Then
                        found = 0


                        ' Same end selection as pass 1, so found is always 1 after these two
                        ' checks.
                        If found = 0 Then
                            If origin = pivot Then : freeCell1 = pivotAlt : found = 1
                            End If
                        End If

                        If found = 0 Then
                            If origin = pivotAlt Then : freeCell1 = pivot : found = 1
                            End If
                        End If

                        If found = 1 Then

                            ' source and partner are again swapped between the check and the call,
                            ' here with side code 1.
                            If Not f2.fAdvantage_prize(source, ownMarkA, -1, 0) Then fMass46_Mass47(partner, 1, markA, -1, origin, markB, -1, -1, -1)
                            If Not f2.fAdvantage_prize(partner, ownMarkA, -1, 0) Then fMass46_Mass47(source, 1, markA, -1, origin, markB, -1, -1, -1)

                        End If
                    End If
                End If
            Next
        Next

        ' Pass 3 takes each vPozicIgrok27 row as three cells in columns 0 to 2, with marks in
        ' columns 3 and 4, and joins it to every vPozicIgrok24 row whose column 0 is one of those
        ' cells.
        For outer = startIdx To vNumPozicIgrok27 - 1
            cell1 = vPozicIgrok27(outer, 0)
            cell2 = vPozicIgrok27(outer, 1)
            cell3 = vPozicIgrok27(outer, 2)
            ownMarkA = vPozicIgrok27(outer, 3)
            For inner As Integer = 0 To vNumPozicIgrok24 - 1
                pivot = vPozicIgrok24(inner, 0)
                ' A Case with three values matches when pivot equals any of them; if two cells are
                ' equal, the first matching branch below sets the two freeCell values.
                Select Case pivot
                    Case cell1, cell2, cell3
                        end1 = vPozicIgrok24(inner, 4)
                        end2 = vPozicIgrok24(inner, 5)
                        partner = vPozicIgrok24(inner, 1)
                        markA = vPozicIgrok24(inner, 2)
                        markB = vPozicIgrok24(inner, 3)
                        blocked = vPozicIgrok24(inner, 6)

                        ' freeCell1 and freeCell2 become the triple's cells other than pivot.
                        ' Example: cells (4, 8, 15) with pivot 8 give freeCell1 = 4 and freeCell2
                        ' = 15.
                        found = 0
                        If found = 0 Then
                            If pivot = cell1 Then : freeCell1 = cell2 : freeCell2 = cell3 : found = 1
                            End If
                        End If
                        If found = 0 Then
                            If pivot = cell2 Then : freeCell1 = cell1 : freeCell2 = cell3 : found = 1
                            End If
                        End If
                        If found = 0 Then
                            If pivot = cell3 Then : freeCell1 = cell1 : freeCell2 = cell2 : found = 1
                            End If
                        End If

                        If found = 1 Then


                            ' The inner row's ends must lie outside the triple, neither free cell
                            ' may pass fAdvantage_loss_2, and the 27 row's columns 3 and 4 must
                            ' differ from the 24 row's columns 2 and 3. end1 and end2 must pass
                            ' fNotToLoseAdvantage with last argument 7, while partner may pass
                            ' that or fCheck_Mass29. The last test parses as Igrok "0" Or (Igrok
                            ' "+" And blocked = 0), so under "0" column 6 is not read.
                            If (end1 <> cell1) And (end2 <> cell1) _
                            And (end1 <> cell2) And (end2 <> cell2) _
                            And (end1 <> cell3) And (end2 <> cell3) _
                            And (Not f2.fAdvantage_loss_2(freeCell1)) _
                            And (Not f2.fAdvantage_loss_2(freeCell2)) _
                            And f2.fCourseIsResolved(pivot, 2) _
                            And vPozicIgrok27(outer, 3) <> vPozicIgrok24(inner, 2) _
                            And vPozicIgrok27(outer, 3) <> vPozicIgrok24(inner, 3) _
                            And vPozicIgrok27(outer, 4) <> vPozicIgrok24(inner, 2) _
                            And vPozicIgrok27(outer, 4) <> vPozicIgrok24(inner, 3) _
                            And f2.fNotToLoseAdvantage(end1, markA, -1, 7) _
                            And f2.fNotToLoseAdvantage(end2, markA, -1, 7) _
                            And (f2.fNotToLoseAdvantage(partner, markA, -1, 7) _
                            Or f2.fCheck_Mass29(pivot, 2, partner)) _
                            And (((Igrok = "0") _
                            Or (Igrok = "+") And blocked = 0)) Then

                                ' Each branch handles pivot at one position and sends each other
                                ' cell that passes fCourseIsResolved for side 2, with ownMarkA in
                                ' the fourth slot where passes 1 and 2 put -1. The Ifs are not
                                ' chained, so a triple with repeated cells can run more than one
                                ' branch.
                                If pivot = cell1 Then
                                    If f2.fCourseIsResolved(cell2, 2) Then fMass46_Mass47(cell2, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell3, 2) Then fMass46_Mass47(cell3, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                                If pivot = cell2 Then
                                    If f2.fCourseIsResolved(cell1, 2) Then fMass46_Mass47(cell1, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell3, 2) Then fMass46_Mass47(cell3, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                                If pivot = cell3 Then
                                    If f2.fCourseIsResolved(cell1, 2) Then fMass46_Mass47(cell1, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell2, 2) Then fMass46_Mass47(cell2, 2, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                            End If
                        End If
                End Select
            Next
        Next

        ' Pass 4 mirrors pass 3 on the Protivnik tables with side code 1, testing free cells with
        ' fAdvantage_prize_4Z_2 and needing fAdvantage_prize False on end1, end2 and, unless
        ' fCheck_Mass29 holds, partner.
        For outer = startIdx To vNumPozicProtivnik27 - 1
            cell1 = vPozicProtivnik27(outer, 0)
            cell2 = vPozicProtivnik27(outer, 1)
            cell3 = vPozicProtivnik27(outer, 2)
            ownMarkA = vPozicProtivnik27(outer, 3)
            For inner As Integer = 0 To vNumPozicProtivnik24 - 1
                pivot = vPozicProtivnik24(inner, 0)
                Select Case pivot
                    Case cell1, cell2, cell3
                        end1 = vPozicProtivnik24(inner, 4)
                        end2 = vPozicProtivnik24(inner, 5)
                        partner = vPozicProtivnik24(inner, 1)
                        markA = vPozicProtivnik24(inner, 2)
                        markB = vPozicProtivnik24(inner, 3)
                        blocked = vPozicProtivnik24(inner, 6)

                        found = 0
                        If found = 0 Then
                            If pivot = cell1 Then : freeCell1 = cell2 : freeCell2 = cell3 : found = 1
                            End If
                        End If

                        If found = 0 Then
                            If pivot = cell2 Then : freeCell1 = cell1 : freeCell2 = cell3 : found = 1
                            End If
                        End If

                        If found = 0 Then
                            If pivot = cell3 Then : freeCell1 = cell1 : freeCell2 = cell2 : found = 1
                            End If
                        End If
                        If found = 1 Then
                            ' Not binds tighter than And, so each Not covers only its own call;
                            ' the last test again reads as Protivnik "0" Or (Protivnik "+" And
                            ' blocked = 0).
                            If (end1 <> cell1) And (end2 <> cell1) And _
                            (end1 <> cell2) And (end2 <> cell2) And _
                            (end1 <> cell3) And (end2 <> cell3) And _
                            (Not f2.fAdvantage_prize_4Z_2(freeCell1)) And _
                            (Not f2.fAdvantage_prize_4Z_2(freeCell2)) And _
                            f2.fCourseIsResolved(pivot, 1) And _
                            vPozicProtivnik27(outer, 3) <> vPozicProtivnik24(inner, 2) And _
                            vPozicProtivnik27(outer, 3) <> vPozicProtivnik24(inner, 3) And _
                            vPozicProtivnik27(outer, 4) <> vPozicProtivnik24(inner, 2) And _
                            vPozicProtivnik27(outer, 4) <> vPozicProtivnik24(inner, 3) And _
                            Not f2.fAdvantage_prize(end1, markA, -1, 7) _
                            And Not f2.fAdvantage_prize(end2, markA, -1, 7) _
                            And (Not f2.fAdvantage_prize(partner, markA, -1, 7) _
                            Or f2.fCheck_Mass29(pivot, 1, partner)) _
                            And ((Protivnik = "0") _
                            Or (Protivnik = "+") And blocked = 0) Then
                                ' Same per-position recording as pass 3, with side code 1.
                                If pivot = cell1 Then
                                    If f2.fCourseIsResolved(cell2, 1) Then fMass46_Mass47(cell2, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell3, 1) Then fMass46_Mass47(cell3, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                                If pivot = cell2 Then
                                    If f2.fCourseIsResolved(cell1, 1) Then fMass46_Mass47(cell1, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell3, 1) Then fMass46_Mass47(cell3, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                                If pivot = cell3 Then
                                    If f2.fCourseIsResolved(cell1, 1) Then fMass46_Mass47(cell1, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                    If f2.fCourseIsResolved(cell2, 1) Then fMass46_Mass47(cell2, 1, markA, ownMarkA, pivot, markB, -1, -1, -1)
                                End If
                            End If
                        End If
                End Select
            Next
        Next

        '19.07.2010
        For outer = startIdx To vNumPozicIgrok20 - 1
            ' Pass 5 takes columns 0 and 1 of each vPozicIgrok20 row as cell1 and cell2, and its
            ' columns 3 to 5 as values that column 3 of the joined row must avoid; only
            ' vPozicIgrok15 rows whose column 0 equals cell1 are joined.
            cell1 = vPozicIgrok20(outer, 0)
            cell2 = vPozicIgrok20(outer, 1)
            ' If True always enters, so the inner loop runs for every outer row.
            If True Then
                For inner As Integer = 0 To vNumPozicIgrok15 - 1
                    pivot = vPozicIgrok15(inner, 0)
                    Select Case pivot
                        Case cell1

                            ' vPozicIgrok15 columns: 0 pivot and end1, 1 end2, 2 markA, 3 source,
                            ' 4 and 5 side1 and side2, 6 partner, 7 markB, 8 blocked.
                            end1 = vPozicIgrok15(inner, 0)
                            end2 = vPozicIgrok15(inner, 1)
                            markA = vPozicIgrok15(inner, 2)
                            partner = vPozicIgrok15(inner, 6)
                            markB = vPozicIgrok15(inner, 7)
                            source = vPozicIgrok15(inner, 3)
                            side1 = vPozicIgrok15(inner, 4)
                            side2 = vPozicIgrok15(inner, 5)
                            blocked = vPozicIgrok15(inner, 8)

                            ' source must differ from all three of columns 3 to 5 of the 20 row,
                            ' and side1 and side2 must both fail fAdvantage_loss_2. As in pass 3,
                            ' Igrok "0" passes without reading column 8.
                            If f2.fCourseIsResolved(pivot, 2) _
                            And vPozicIgrok15(inner, 3) <> vPozicIgrok20(outer, 3) _
                            And vPozicIgrok15(inner, 3) <> vPozicIgrok20(outer, 4) _
                            And vPozicIgrok15(inner, 3) <> vPozicIgrok20(outer, 5) _
                            And (Not f2.fAdvantage_loss_2(side1)) _
                            And (Not f2.fAdvantage_loss_2(side2)) _
                            And (Igrok = "0" _
                            Or (Igrok = "+") And blocked = 0) Then
                                ' markA and end2 play mirrored roles: each is sent only if the
                                ' other passes fNotToLoseAdvantage, it passes fCourseIsResolved
                                ' for side 2, and cell2 passes fCheck_4Z with it or fails
                                ' fAdvantage_loss_2. Example: markA 21, end2 30, cell2 9; if 30
                                ' passes, 21 is sent with source, 30 and 9 in the last three
                                ' slots.
                                If f2.fNotToLoseAdvantage(end2, -1, -1, 7) Then
                                    If f2.fCourseIsResolved(markA, 2) _
                                    And (f2.fCheck_4Z(markA, cell2) _
                                    Or Not f2.fAdvantage_loss_2(cell2)) Then fMass46_Mass47(markA, 2, -1, -1, pivot, -1, source, end2, cell2)
                                End If
                                If f2.fNotToLoseAdvantage(markA, -1, -1, 7) Then
                                    If f2.fCourseIsResolved(end2, 2) _
                                    And (f2.fCheck_4Z(end2, cell2) _
                                    Or Not f2.fAdvantage_loss_2(cell2)) Then fMass46_Mass47(end2, 2, -1, -1, pivot, -1, source, markA, cell2)
                                End If
                            End If
                    End Select
                Next
            End If
        Next

        ' Pass 6 mirrors pass 5 on the Protivnik tables with side code 1, using
        ' fAdvantage_prize_4Z_2, fCheck_4ZIgrok and a False fAdvantage_prize in place of
        ' fAdvantage_loss_2, fCheck_4Z and a True fNotToLoseAdvantage.
        For outer = startIdx To vNumPozicProtivnik20 - 1
            cell1 = vPozicProtivnik20(outer, 0)
            cell2 = vPozicProtivnik20(outer, 1)
            If True Then
                For inner As Integer = 0 To vNumPozicProtivnik15 - 1
                    pivot = vPozicProtivnik15(inner, 0)
                    Select Case pivot
                        Case cell1

                            end1 = vPozicProtivnik15(inner, 0)
                            end2 = vPozicProtivnik15(inner, 1)
                            markA = vPozicProtivnik15(inner, 2)
                            partner = vPozicProtivnik15(inner, 6)
                            markB = vPozicProtivnik15(inner, 7)
                            source = vPozicProtivnik15(inner, 3)
                            side1 = vPozicProtivnik15(inner, 4)
                            side2 = vPozicProtivnik15(inner, 5)
                            blocked = vPozicProtivnik15(inner, 8)

                            If f2.fCourseIsResolved(pivot, 1) _
                            And vPozicProtivnik15(inner, 3) <> vPozicProtivnik20(outer, 3) _
                            And vPozicProtivnik15(inner, 3) <> vPozicProtivnik20(outer, 4) _
                            And vPozicProtivnik15(inner, 3) <> vPozicProtivnik20(outer, 5) _
                            And (Not f2.fAdvantage_prize_4Z_2(side1)) _
                            And (Not f2.fAdvantage_prize_4Z_2(side2)) _
                            And (Protivnik = "0" _
                            Or (Protivnik = "+") And blocked = 0) Then
                                ' Same swap as pass 5: each candidate is gated by fAdvantage_prize
                                ' on the other one.
                                If Not f2.fAdvantage_prize(end2, -1, -1, 7) Then
                                    If f2.fCourseIsResolved(markA, 1) _
                                    And (f2.fCheck_4ZIgrok(markA, cell2) _
                                    Or Not f2.fAdvantage_prize_4Z_2(cell2)) Then fMass46_Mass47(markA, 1, -1, -1, pivot, -1, source, end2, cell2)
                                End If
                                If Not f2.fAdvantage_prize(markA, -1, -1, 7) Then
                                    If f2.fCourseIsResolved(end2, 1) _
                                    And (f2.fCheck_4ZIgrok(end2, cell2) _
                                    Or Not f2.fAdvantage_prize_4Z_2(cell2)) Then fMass46_Mass47(end2, 1, -1, -1, pivot, -1, source, markA, cell2)
                                End If
                            End If
                    End Select
                Next
            End If
        Next

        '26.07.2010
        If Igrok = "+" Then
            ' Pass 7 runs only when Igrok is "+", so the "0" half of its side test never holds and
            ' blocked must be 0. It joins vPozicIgrok40 rows to vPozicIgrok15 rows on column 0,
            ' needing pivot, partner and markB to pass fCourseIsResolved for side 2 and pivot to
            ' pass fNotToLoseAdvantage with last argument 1.
            For outer = startIdx To vNumPozicIgrok40 - 1
                cell1 = vPozicIgrok40(outer, 0)
                cell2 = vPozicIgrok40(outer, 1)
                If True Then
                    For inner As Integer = 0 To vNumPozicIgrok15 - 1
                        pivot = vPozicIgrok15(inner, 0)
                        Select Case pivot
                            Case cell1
                                end1 = vPozicIgrok15(inner, 0)
                                end2 = vPozicIgrok15(inner, 1)
                                markA = vPozicIgrok15(inner, 2)
                                partner = vPozicIgrok15(inner, 6)
                                markB = vPozicIgrok15(inner, 7)
                                source = vPozicIgrok15(inner, 3)
                                blocked = vPozicIgrok15(inner, 8)
                                If f2.fCourseIsResolved(pivot, 2) _
                                And f2.fCourseIsResolved(partner, 2) _
                                And f2.fCourseIsResolved(markB, 2) _
                                And f2.fNotToLoseAdvantage(pivot, -1, -1, 1) _
                                And ((Igrok = "0" And (Not f2.fCheck_ClosingCagesPlugDagger(pivot))) _
                                Or (Igrok = "+" And blocked = 0)) Then
                                    ' Both calls run whenever the condition holds, with no
                                    ' per-cell gate as in pass 5, and pass -1 where pass 5 passes
                                    ' cell2.
                                    If True Then fMass46_Mass47(markA, 2, -1, -1, pivot, -1, source, end2, -1)
                                    If True Then fMass46_Mass47(end2, 2, -1, -1, pivot, -1, source, markA, -1)
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        If Protivnik = "+" Then
            ' Pass 8 mirrors pass 7 for Protivnik "+" with side code 1, needing fAdvantage_prize
            ' on pivot to be False.
            For outer = startIdx To vNumPozicProtivnik40 - 1
                cell1 = vPozicProtivnik40(outer, 0)
                cell2 = vPozicProtivnik40(outer, 1)
                If True Then
                    For inner As Integer = 0 To vNumPozicProtivnik15 - 1
                        pivot = vPozicProtivnik15(inner, 0)
                        Select Case pivot
                            Case cell1
                                end1 = vPozicProtivnik15(inner, 0)
                                end2 = vPozicProtivnik15(inner, 1)
                                markA = vPozicProtivnik15(inner, 2)
                                partner = vPozicProtivnik15(inner, 6)
                                markB = vPozicProtivnik15(inner, 7)
                                source = vPozicProtivnik15(inner, 3)
                                blocked = vPozicProtivnik15(inner, 8)
                                ' And binds tighter than Or, so the side test reads (Protivnik "0"
                                ' And fCheck_ClosingCagesPlugDagger False) Or (Protivnik "+" And
                                ' blocked = 0); under the enclosing If only the second half can
                                ' hold.
                                If f2.fCourseIsResolved(pivot, 1) _
                                And f2.fCourseIsResolved(partner, 1) _
                                And f2.fCourseIsResolved(markB, 1) _
                                And (Not f2.fAdvantage_prize(pivot, -1, -1, 1)) _
                                And (Protivnik = "0" And (Not f2.fCheck_ClosingCagesPlugDagger(pivot)) _
                                Or (Protivnik = "+") And blocked = 0) Then
                                    ' markA and end2 are both sent whenever the condition holds,
                                    ' as in pass 7.
                                    If True Then fMass46_Mass47(markA, 1, -1, -1, pivot, -1, source, end2, -1)
                                    If True Then fMass46_Mass47(end2, 1, -1, -1, pivot, -1, source, markA, -1)
                                End If
                        End Select
                    Next
                End If
            Next
        End If

    End Sub

End Class

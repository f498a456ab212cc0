' Three private subs each look for a chain of linked rows across the tables vPozicProtivnik20, 30,
' 15, 27 and 13, starting from each row of vPozicProtivnik20 whose first two cells pass
' f2.fPosRoundPos. Each nested loop scans one table for rows whose column 0 (or, for table 13, one
' of several columns) equals a cell chosen one level up. It drops rows for which
' f2.fAdvantage_prize_4Z returns True on selected cells, and hands the row's remaining cell or
' cells to the next level. When a full chain holds and f2.fCourseIsResolved_2(start cell, 2)
' returns True, the sub stores the start cell in vPozicIgrok, sets vFlag3 to 1 and returns at
' once. Otherwise both fields keep their previous values. The subs only read the tables, and each
' vNumPozic count must not exceed its table's first dimension, or the indexing throws.
Partial Public Class myPriv1

    ''' <summary>
    ''' Five-level search through tables 20, 30, 15, 27 and 20 again, all tied to one start row of
    ''' vPozicProtivnik20. The first start row in table order whose chain completes is the one
    ''' reported. Each inner loop runs once per row accepted by the loop around it, so work grows
    ''' with the product of the matching rows. A zero count makes its loop body never run, and the
    ''' sub then ends with vPozicIgrok and vFlag3 unchanged.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_12_Plus_12_13Z_Plus_13Z_24Z()

        ' q holds the partner of the matched cell in the table 15 pair; it is assigned only when
        ' vCellHit becomes 1 and read only behind that test.
        Dim q As Integer
        ' vCellHit is reset to 0 before each partner pick and raised to 1 by the first branch that
        ' matches; later branches test it, so at most one assignment happens per pick.
        Dim vCellHit As Integer
        ' One loop index per nesting level; vPath_5 rescans table 20 from row 0 independently of
        ' vPath_1.
        Dim vPath_1, vPath_2, vPath_3, vPath_4, vPath_5 As Integer

        ' vOb1x hold the start row, vOb2x the table 15 row, vOb3x the table 27 row and vOb4x the
        ' last table 20 row, except vOb20, which is a scratch value shared by every level.
        Dim vOb10, vOb11, vOb12, vOb13, vOb14 As Integer
        Dim vOb20, vOb21, vOb22, vOb23, vOb24, vOb25, vOb26 As Integer
        Dim vOb31, vOb32, vOb33, vOb34, vOb35 As Integer
        Dim vOb41, vOb42, vOb43, vOb44, vOb45 As Integer
        Dim vOb51 As Integer

        ' Outer loop over candidate start rows; vOb10 (column 0) is what gets written to
        ' vPozicIgrok, and vOb11 (column 1) links to table 15 below.
        For vPath_1 = 0 To vNumPozicProtivnik20 - 1

            vOb10 = vPozicProtivnik20(vPath_1, 0) : vOb11 = vPozicProtivnik20(vPath_1, 1)
            vOb12 = vPozicProtivnik20(vPath_1, 3) : vOb13 = vPozicProtivnik20(vPath_1, 4)
            vOb14 = vPozicProtivnik20(vPath_1, 5)

            ' Nothing deeper is tried unless f2.fPosRoundPos returns True for the start row's
            ' columns 0 and 1.
            If f2.fPosRoundPos(vOb10, vOb11) Then
                ' Only column 0 of vPozicProtivnik30 is compared, so this loop works as a presence
                ' test for vOb10; each further row with the same value reruns the identical inner
                ' search.
                For vPath_2 = 0 To vNumPozicProtivnik30 - 1

                    ' vOb20 is reloaded by every loop level from its own table, so after an inner
                    ' loop finishes it holds that loop's last value; code added after an inner
                    ' loop cannot rely on it.
                    vOb20 = vPozicProtivnik30(vPath_2, 0)

                    If vOb20 = vOb10 Then
                        For vPath_3 = 0 To vNumPozicProtivnik15 - 1

                            vOb20 = vPozicProtivnik15(vPath_3, 0)

                            ' The table 15 row must begin on the start row's column 1. Its columns
                            ' 1 and 2 (vOb22, vOb23) are the pair sought in table 27, and column 3
                            ' (vOb26) is the value the table 27 row must avoid.
                            If vOb20 = vOb11 Then
                                vOb21 = vPozicProtivnik15(vPath_3, 0) : vOb22 = vPozicProtivnik15(vPath_3, 1)
                                vOb23 = vPozicProtivnik15(vPath_3, 2) : vOb24 = vPozicProtivnik15(vPath_3, 6)
                                vOb25 = vPozicProtivnik15(vPath_3, 7) : vOb26 = vPozicProtivnik15(vPath_3, 3)
                                ' VB's And evaluates both calls even when the first already
                                ' decides; the row is kept only if f2.fAdvantage_prize_4Z is False
                                ' for columns 6 and 7.
                                If Not f2.fAdvantage_prize_4Z(vOb24) _
                                And Not f2.fAdvantage_prize_4Z(vOb25) Then
                                    For vPath_4 = 0 To vNumPozicProtivnik27 - 1

                                        vOb20 = vPozicProtivnik27(vPath_4, 0)

                                        ' A table 27 row qualifies when its column 0 equals either
                                        ' cell of the table 15 pair.
                                        If vOb20 = vOb22 _
                                        Or vOb20 = vOb23 Then

                                            vOb31 = vPozicProtivnik27(vPath_4, 0) : vOb32 = vPozicProtivnik27(vPath_4, 1)
                                            vOb33 = vPozicProtivnik27(vPath_4, 2) : vOb34 = vPozicProtivnik27(vPath_4, 3)
                                            vOb35 = vPozicProtivnik27(vPath_4, 4)
                                            ' Both column 3 and column 4 of the table 27 row must
                                            ' differ from vOb26; one equal value rejects the row.
                                            If vOb34 <> vOb26 _
                                            And vOb35 <> vOb26 Then 'no try bouch

                                                ' Picks the cell of the pair that the table 27 row
                                                ' did not start on. Example: vOb22 = 5, vOb23 = 9
                                                ' and vOb20 = 9 give q = 5. If vOb22 equals vOb23,
                                                ' the first branch wins and q takes that same value.
                                                vCellHit = 0
                                                If vCellHit = 0 Then
                                                    If vOb20 = vOb22 Then
                                                        q = vOb23 : vCellHit = 1
                                                    End If
                                                End If
                                                If vCellHit = 0 Then
                                                    If vOb20 = vOb23 Then
                                                        q = vOb22 : vCellHit = 1
                                                    End If
                                                End If
                                                ' The row was admitted because vOb20 equals vOb22 or
                                                ' vOb23, so one branch above always matches and this
                                                ' test passes.
                                                If vCellHit = 1 Then
                                                    ' The unmatched partner q must also give False
                                                    ' before the last level is tried.
                                                    If Not f2.fAdvantage_prize_4Z(q) Then

                                                        ' Last level: a table 20 row whose column 0 is cell
                                                        ' 1 or cell 2 of the table 27 row (vOb32, vOb33).
                                                        For vPath_5 = 0 To vNumPozicProtivnik20 - 1
                                                            vOb20 = vPozicProtivnik20(vPath_5, 0)
                                                            If vOb20 = vOb32 _
                                                            Or vOb20 = vOb33 Then

                                                                vOb41 = vPozicProtivnik20(vPath_5, 0) : vOb42 = vPozicProtivnik20(vPath_5, 1)
                                                                vOb43 = vPozicProtivnik20(vPath_5, 3) : vOb44 = vPozicProtivnik20(vPath_5, 4)
                                                                vOb45 = vPozicProtivnik20(vPath_5, 5)

                                                                ' Only column 1 of this row is screened;
                                                                ' f2.fPosRoundPos is not applied at this level.
                                                                If Not f2.fAdvantage_prize_4Z(vOb42) Then 'moviy reshat'

                                                                    ' vOb51 becomes the other of vOb32 and vOb33 under
                                                                    ' the same first-match rule used for q, and it too
                                                                    ' must give False.
                                                                    vCellHit = 0
                                                                    If vCellHit = 0 Then
                                                                        If vOb20 = vOb32 Then
                                                                            vOb51 = vOb33 : vCellHit = 1
                                                                        End If
                                                                    End If
                                                                    If vCellHit = 0 Then
                                                                        If vOb20 = vOb33 Then
                                                                            vOb51 = vOb32 : vCellHit = 1
                                                                        End If
                                                                    End If

                                                                    If vCellHit = 1 Then

                                                                        If Not f2.fAdvantage_prize_4Z(vOb51) Then

                                                                            ' The final check receives only the start cell vOb10
                                                                            ' and the constant 2; deeper rows matter only by
                                                                            ' reaching this call. On True, Return leaves every
                                                                            ' nested loop, so later candidates are never
                                                                            ' examined.
                                                                            If f2.fCourseIsResolved_2(vOb10, 2) Then
                                                                                vPozicIgrok = vOb10
                                                                                vFlag3 = 1
                                                                                Return
                                                                            End If

                                                                        End If

                                                                    End If

                                                                End If

                                                            End If
                                                        Next 'kuda igrok
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next 'kuda igrok
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Longer chain of the same kind: start row in table 20, a presence test in table 30, then a
    ''' table 13 row containing the start cell. Next comes a second table 20 row on one of that
    ''' row's other cells, then a table 15 row on one of the two cells still left. Last is a final
    ''' table 20 row on that table 15 row's pair. Success writes vPozicIgrok and vFlag3 and returns;
    ''' failure leaves both unchanged.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_34Z_N2()

        Dim vCellHit As Integer
        Dim vPath_1, vPath_2, vPath_3, vPath_4, vPath_5, vPath_6 As Integer

        ' vOb15 to vOb17 are reloaded from each table 13 row so that its four candidate cells can
        ' be compared with vOb10.
        Dim vOb10, vOb11, vOb12, vOb13, vOb14, vOb15, vOb16, vOb17 As Integer
        Dim vOb20, vOb21, vOb22, vOb23, vOb24, vOb25, vOb26 As Integer
        Dim vOb31, vOb32, vOb33 As Integer
        Dim vOb41, vOb42, vOb43, vOb44, vOb45 As Integer
        Dim vOb51, vOb52 As Integer
        Dim vOb61, vOb62, vOb63, vOb64, vOb65, vOb66 As Integer
        Dim vOb71 As Integer
        Dim vOb81, vOb82, vOb83, vOb84, vOb85 As Integer
        Dim vOb91 As Integer

        For vPath_1 = 0 To vNumPozicProtivnik20 - 1

            vOb10 = vPozicProtivnik20(vPath_1, 0) : vOb11 = vPozicProtivnik20(vPath_1, 1)
            vOb12 = vPozicProtivnik20(vPath_1, 3) : vOb13 = vPozicProtivnik20(vPath_1, 4)
            vOb14 = vPozicProtivnik20(vPath_1, 5)

            ' Unlike the first sub, the start row is also rejected when column 1 gives True from
            ' f2.fAdvantage_prize_4Z; with And, both calls are made for every row.
            If f2.fPosRoundPos(vOb10, vOb11) _
            And Not f2.fAdvantage_prize_4Z(vOb11) Then

                ' As before, table 30 is consulted only to confirm that vOb10 appears in its
                ' column 0.
                For vPath_2 = 0 To vNumPozicProtivnik30 - 1

                    vOb20 = vPozicProtivnik30(vPath_2, 0)

                    If vOb20 = vOb10 Then

                        ' Table 13 is matched on any of four positions: the start cell may sit in
                        ' column 0, 3, 4 or 5.
                        For vPath_3 = 0 To vNumPozicProtivnik13 - 1

                            vOb20 = vPozicProtivnik13(vPath_3, 0)
                            vOb15 = vPozicProtivnik13(vPath_3, 3)
                            vOb16 = vPozicProtivnik13(vPath_3, 4)
                            vOb17 = vPozicProtivnik13(vPath_3, 5)
                            ' A row qualifies when vOb10 equals any of those four cells; columns 8
                            ' and 9 are screened next.
                            If vOb10 = vOb20 _
                            Or vOb10 = vOb15 _
                            Or vOb10 = vOb16 _
                            Or vOb10 = vOb17 Then

                                vOb21 = vPozicProtivnik13(vPath_3, 0)
                                vOb22 = vPozicProtivnik13(vPath_3, 3)
                                vOb23 = vPozicProtivnik13(vPath_3, 4)
                                vOb24 = vPozicProtivnik13(vPath_3, 5)
                                vOb25 = vPozicProtivnik13(vPath_3, 8)
                                vOb26 = vPozicProtivnik13(vPath_3, 9)

                                ' Both column 8 and column 9 of the table 13 row must give False.
                                If Not f2.fAdvantage_prize_4Z(vOb25) _
                                And Not f2.fAdvantage_prize_4Z(vOb26) Then

                                    ' Copies the three cells other than the first one equal to
                                    ' vOb10 into vOb31 to vOb33, keeping column order. Example:
                                    ' cells (0, 3, 4, 5) = (4, 7, 4, 2) with vOb10 = 4 hit the
                                    ' first branch, giving vOb31 = 7, vOb32 = 4, vOb33 = 2. A
                                    ' repeated start value can therefore remain among the three.
                                    vCellHit = 0

                                    If vCellHit = 0 Then
                                        If vOb10 = vOb20 Then
                                            vOb31 = vOb15 : vOb32 = vOb16 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb15 Then
                                            vOb31 = vOb20 : vOb32 = vOb16 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb16 Then
                                            vOb31 = vOb20 : vOb32 = vOb15 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb17 Then
                                            vOb31 = vOb20 : vOb32 = vOb15 : vOb33 = vOb16 : vCellHit = 1
                                        End If
                                    End If

                                    ' The row was admitted on one of the four equalities, so
                                    ' vCellHit is 1 here for every admitted row.
                                    If vCellHit = 1 Then

                                        If True Then

                                            ' A second table 20 row must start on one of the three
                                            ' remaining cells and pass the same two tests as the
                                            ' start row.
                                            For vPath_4 = 0 To vNumPozicProtivnik20 - 1

                                                vOb20 = vPozicProtivnik20(vPath_4, 0)
                                                If vOb20 = vOb31 _
                                                Or vOb20 = vOb32 _
                                                Or vOb20 = vOb33 Then

                                                    vOb41 = vPozicProtivnik20(vPath_4, 0)
                                                    vOb42 = vPozicProtivnik20(vPath_4, 1)
                                                    vOb43 = vPozicProtivnik20(vPath_4, 3)
                                                    vOb44 = vPozicProtivnik20(vPath_4, 4)
                                                    vOb45 = vPozicProtivnik20(vPath_4, 5)

                                                    If f2.fPosRoundPos(vOb41, vOb42) _
                                                    And Not f2.fAdvantage_prize_4Z(vOb42) Then

                                                        ' vOb51 and vOb52 keep, in order, the two cells this
                                                        ' row did not start on. Example: vOb31 to vOb33 = 3,
                                                        ' 6, 8 and vOb20 = 6 give vOb51 = 3 and vOb52 = 8.
                                                        vCellHit = 0

                                                        If vCellHit = 0 Then
                                                            If vOb20 = vOb31 Then
                                                                vOb51 = vOb32 : vOb52 = vOb33 : vCellHit = 1
                                                            End If
                                                        End If
                                                        If vCellHit = 0 Then
                                                            If vOb20 = vOb32 Then
                                                                vOb51 = vOb31 : vOb52 = vOb33 : vCellHit = 1
                                                            End If
                                                        End If
                                                        If vCellHit = 0 Then
                                                            If vOb20 = vOb33 Then
                                                                vOb51 = vOb31 : vOb52 = vOb32 : vCellHit = 1
                                                            End If
                                                        End If

                                                        If vCellHit = 1 Then

                                                            If True Then

                                                                ' A table 15 row must begin on vOb51 or vOb52; its
                                                                ' columns 1 and 2 (vOb62, vOb63) are carried to the
                                                                ' final level.
                                                                For vPath_5 = 0 To vNumPozicProtivnik15 - 1

                                                                    vOb20 = vPozicProtivnik15(vPath_5, 0)

                                                                    If vOb20 = vOb51 _
                                                                    Or vOb20 = vOb52 Then

                                                                        vOb61 = vPozicProtivnik15(vPath_5, 0) : vOb62 = vPozicProtivnik15(vPath_5, 1)
                                                                        vOb63 = vPozicProtivnik15(vPath_5, 2) : vOb64 = vPozicProtivnik15(vPath_5, 6)
                                                                        vOb65 = vPozicProtivnik15(vPath_5, 7) : vOb66 = vPozicProtivnik15(vPath_5, 3)
                                                                        ' Columns 6 and 7 of the table 15 row must both give
                                                                        ' False, as in the first sub.
                                                                        If Not f2.fAdvantage_prize_4Z(vOb64) _
                                                                        And Not f2.fAdvantage_prize_4Z(vOb65) Then

                                                                            ' vOb71 is whichever of vOb51 and vOb52 this row did
                                                                            ' not begin on, and it must give False as well.
                                                                            vCellHit = 0

                                                                            If vCellHit = 0 Then
                                                                                If vOb20 = vOb51 Then
                                                                                    vOb71 = vOb52 : vCellHit = 1
                                                                                End If
                                                                            End If
                                                                            If vCellHit = 0 Then
                                                                                If vOb20 = vOb52 Then
                                                                                    vOb71 = vOb51 : vCellHit = 1
                                                                                End If
                                                                            End If

                                                                            If vCellHit = 1 Then

                                                                                If Not f2.fAdvantage_prize_4Z(vOb71) Then

                                                                                    ' Final level: a table 20 row starting on vOb62 or
                                                                                    ' vOb63, whose column 1 and whose unmatched partner
                                                                                    ' vOb91 both give False.
                                                                                    For vPath_6 = 0 To vNumPozicProtivnik20 - 1

                                                                                        vOb20 = vPozicProtivnik20(vPath_6, 0)
                                                                                        If vOb20 = vOb62 _
                                                                                        Or vOb20 = vOb63 Then

                                                                                            vOb81 = vPozicProtivnik20(vPath_6, 0) : vOb82 = vPozicProtivnik20(vPath_6, 1)
                                                                                            vOb83 = vPozicProtivnik20(vPath_6, 3) : vOb84 = vPozicProtivnik20(vPath_6, 4)
                                                                                            vOb85 = vPozicProtivnik20(vPath_6, 5)

                                                                                            If Not f2.fAdvantage_prize_4Z(vOb82) Then 'moviy reshat'

                                                                                                ' Same first-match partner rule: if vOb62 equals
                                                                                                ' vOb63, vOb91 takes that value from the first
                                                                                                ' branch.
                                                                                                vCellHit = 0

                                                                                                If vCellHit = 0 Then
                                                                                                    If vOb20 = vOb62 Then
                                                                                                        vOb91 = vOb63 : vCellHit = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vCellHit = 0 Then
                                                                                                    If vOb20 = vOb63 Then
                                                                                                        vOb91 = vOb62 : vCellHit = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vCellHit = 1 Then

                                                                                                    If Not f2.fAdvantage_prize_4Z(vOb91) Then

                                                                                                        ' As in the first sub, only vOb10 goes to the final
                                                                                                        ' check, and the first chain in loop order that
                                                                                                        ' passes ends the sub.
                                                                                                        If f2.fCourseIsResolved_2(vOb10, 2) Then
                                                                                                            vPozicIgrok = vOb10
                                                                                                            vFlag3 = 1
                                                                                                            Return
                                                                                                        End If 'proverka

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If
                                                                                    Next 'kuda igrok

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    End If
                                                                Next 'kuda igrok

                                                            End If

                                                        End If

                                                    End If

                                                End If
                                            Next 'kuda igrok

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
    ''' Deepest search. After the table 13 match, a table 15 row starting on the start cell itself
    ''' supplies a pair (vOb42, vOb43) and a value vOb46. A second table 20 row and a first table 27
    ''' row follow the other table 13 cells. A second table 27 row must start on the table 15 pair,
    ''' must not repeat the first table 27 row's cells 3 and 4, and must share a cell with it.
    ''' Result handling matches the other two subs.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_12_Plus_11B_24Z_Plus_11B_13Z_Plus_12_23Z_Plus_13Z_23Z()

        Dim vCellHit As Integer
        Dim vPath_1, vPath_2, vPath_3, vPath_4, vPath_5, vPath_6, vPath_7 As Integer

        Dim vOb10, vOb11, vOb12, vOb13, vOb14, vOb15, vOb16, vOb17 As Integer
        Dim vOb20, vOb21, vOb22, vOb23, vOb24, vOb25, vOb26 As Integer
        Dim vOb31, vOb32, vOb33 As Integer
        Dim vOb40, vOb41, vOb42, vOb43, vOb44, vOb45, vOb46 As Integer
        Dim vOb51, vOb52, vOb53, vOb54, vOb55 As Integer
        Dim vOb61, vOb62 As Integer
        Dim vOb71, vOb72, vOb73, vOb74, vOb75 As Integer
        Dim vOb81 As Integer
        Dim vOb91, vOb92, vOb93, vOb94, vOb95 As Integer
        Dim vOb101 As Integer
        Dim vOb111, vOb112 As Integer

        For vPath_1 = 0 To vNumPozicProtivnik20 - 1

            ' The start row is chosen and screened exactly as in the previous sub: column 1 must
            ' pass f2.fPosRoundPos together with column 0 and must give False.
            vOb10 = vPozicProtivnik20(vPath_1, 0) : vOb11 = vPozicProtivnik20(vPath_1, 1)
            vOb12 = vPozicProtivnik20(vPath_1, 3) : vOb13 = vPozicProtivnik20(vPath_1, 4)
            vOb14 = vPozicProtivnik20(vPath_1, 5)

            If f2.fPosRoundPos(vOb10, vOb11) _
            And Not f2.fAdvantage_prize_4Z(vOb11) Then

                For vPath_2 = 0 To vNumPozicProtivnik30 - 1

                    vOb20 = vPozicProtivnik30(vPath_2, 0)

                    If vOb20 = vOb10 Then 'obstrel

                        ' Table 13 is matched on column 0, 3, 4 or 5, as in the previous sub;
                        ' vOb20 holds column 0 and is used by the selection below.
                        For vPath_3 = 0 To vNumPozicProtivnik13 - 1

                            vOb20 = vPozicProtivnik13(vPath_3, 0)
                            vOb15 = vPozicProtivnik13(vPath_3, 3)
                            vOb16 = vPozicProtivnik13(vPath_3, 4)
                            vOb17 = vPozicProtivnik13(vPath_3, 5)
                            If vOb10 = vOb20 _
                            Or vOb10 = vOb15 _
                            Or vOb10 = vOb16 _
                            Or vOb10 = vOb17 Then

                                vOb21 = vPozicProtivnik13(vPath_3, 0)
                                vOb22 = vPozicProtivnik13(vPath_3, 3)
                                vOb23 = vPozicProtivnik13(vPath_3, 4)
                                vOb24 = vPozicProtivnik13(vPath_3, 5)
                                vOb25 = vPozicProtivnik13(vPath_3, 8)
                                vOb26 = vPozicProtivnik13(vPath_3, 9)

                                If Not f2.fAdvantage_prize_4Z(vOb25) _
                                And Not f2.fAdvantage_prize_4Z(vOb26) Then

                                    ' vOb31 to vOb33 become the three table 13 cells left after
                                    ' the first one equal to vOb10, in column order.
                                    vCellHit = 0

                                    If vCellHit = 0 Then
                                        If vOb10 = vOb20 Then
                                            vOb31 = vOb15 : vOb32 = vOb16 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb15 Then
                                            vOb31 = vOb20 : vOb32 = vOb16 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb16 Then
                                            vOb31 = vOb20 : vOb32 = vOb15 : vOb33 = vOb17 : vCellHit = 1
                                        End If
                                    End If
                                    If vCellHit = 0 Then
                                        If vOb10 = vOb17 Then
                                            vOb31 = vOb20 : vOb32 = vOb15 : vOb33 = vOb16 : vCellHit = 1
                                        End If
                                    End If

                                    If vCellHit = 1 Then

                                        If True Then

                                            ' From here vOb40 is the scratch value reloaded at
                                            ' each level. This table 15 row must begin on vOb10
                                            ' itself; its cells 1 and 2 seed the last level, and
                                            ' column 3 (vOb46) is what both table 27 rows must
                                            ' avoid.
                                            For vPath_4 = 0 To vNumPozicProtivnik15 - 1

                                                vOb40 = vPozicProtivnik15(vPath_4, 0)

                                                If vOb40 = vOb10 Then

                                                    vOb41 = vPozicProtivnik15(vPath_4, 0) : vOb42 = vPozicProtivnik15(vPath_4, 1)
                                                    vOb43 = vPozicProtivnik15(vPath_4, 2) : vOb44 = vPozicProtivnik15(vPath_4, 6)
                                                    vOb45 = vPozicProtivnik15(vPath_4, 7) : vOb46 = vPozicProtivnik15(vPath_4, 3)

                                                    ' Columns 6 and 7 of this table 15 row must both
                                                    ' give False before the table 13 cells are followed.
                                                    If Not f2.fAdvantage_prize_4Z(vOb44) _
                                                    And Not f2.fAdvantage_prize_4Z(vOb45) Then
                                                        ' The second table 20 row is found as in the
                                                        ' previous sub, starting on one of vOb31 to vOb33
                                                        ' and passing both start tests.
                                                        For vPath_5 = 0 To vNumPozicProtivnik20 - 1

                                                            vOb40 = vPozicProtivnik20(vPath_5, 0)
                                                            If vOb40 = vOb31 _
                                                            Or vOb40 = vOb32 _
                                                            Or vOb40 = vOb33 Then

                                                                vOb51 = vPozicProtivnik20(vPath_5, 0) : vOb52 = vPozicProtivnik20(vPath_5, 1)
                                                                vOb53 = vPozicProtivnik20(vPath_5, 3) : vOb54 = vPozicProtivnik20(vPath_5, 4)
                                                                vOb55 = vPozicProtivnik20(vPath_5, 5)
                                                                If f2.fPosRoundPos(vOb51, vOb52) _
                                                                And Not f2.fAdvantage_prize_4Z(vOb52) Then

                                                                    ' vOb61 and vOb62 keep, in order, the two table 13
                                                                    ' cells this table 20 row did not start on.
                                                                    vCellHit = 0

                                                                    If vCellHit = 0 Then
                                                                        If vOb40 = vOb31 Then
                                                                            vOb61 = vOb32 : vOb62 = vOb33 : vCellHit = 1
                                                                        End If
                                                                    End If
                                                                    If vCellHit = 0 Then
                                                                        If vOb40 = vOb32 Then
                                                                            vOb61 = vOb31 : vOb62 = vOb33 : vCellHit = 1
                                                                        End If
                                                                    End If
                                                                    If vCellHit = 0 Then
                                                                        If vOb40 = vOb33 Then
                                                                            vOb61 = vOb31 : vOb62 = vOb32 : vCellHit = 1
                                                                        End If
                                                                    End If

                                                                    If vCellHit = 1 Then

                                                                        If True Then

                                                                            ' First table 27 row: it begins on vOb61 or vOb62,
                                                                            ' and its cells 1 and 2 (vOb72, vOb73) are kept for
                                                                            ' the shared-cell test.
                                                                            For vPath_6 = 0 To vNumPozicProtivnik27 - 1

                                                                                vOb40 = vPozicProtivnik27(vPath_6, 0)

                                                                                If vOb40 = vOb61 _
                                                                                Or vOb40 = vOb62 Then

                                                                                    vOb71 = vPozicProtivnik27(vPath_6, 0) : vOb72 = vPozicProtivnik27(vPath_6, 1)
                                                                                    vOb73 = vPozicProtivnik27(vPath_6, 2) : vOb74 = vPozicProtivnik27(vPath_6, 3)
                                                                                    vOb75 = vPozicProtivnik27(vPath_6, 4)

                                                                                    ' Cells 3 and 4 of this row must both differ from
                                                                                    ' vOb46; they are also remembered for comparison
                                                                                    ' with the second table 27 row.
                                                                                    If vOb74 <> vOb46 _
                                                                                    And vOb75 <> vOb46 Then 'no try bouch

                                                                                        ' vOb81 is the member of vOb61 and vOb62 that the
                                                                                        ' row did not start on; when both are equal, the
                                                                                        ' first branch wins.
                                                                                        vCellHit = 0
                                                                                        If vCellHit = 0 Then
                                                                                            If vOb40 = vOb61 Then
                                                                                                vOb81 = vOb62 : vCellHit = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vCellHit = 0 Then
                                                                                            If vOb40 = vOb62 Then
                                                                                                vOb81 = vOb61 : vCellHit = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vCellHit = 1 Then
                                                                                            If Not f2.fAdvantage_prize_4Z(vOb81) Then

                                                                                                ' Second table 27 row: it begins on vOb42 or vOb43
                                                                                                ' from the table 15 row and is compared with the
                                                                                                ' first table 27 row found above.
                                                                                                For vPath_7 = 0 To vNumPozicProtivnik27 - 1

                                                                                                    vOb40 = vPozicProtivnik27(vPath_7, 0)

                                                                                                    If vOb40 = vOb42 _
                                                                                                    Or vOb40 = vOb43 Then

                                                                                                        vOb91 = vPozicProtivnik27(vPath_7, 0) : vOb92 = vPozicProtivnik27(vPath_7, 1)
                                                                                                        vOb93 = vPozicProtivnik27(vPath_7, 2) : vOb94 = vPozicProtivnik27(vPath_7, 3)
                                                                                                        vOb95 = vPozicProtivnik27(vPath_7, 4)

                                                                                                        ' And binds tighter than Or, so this reads (vOb94 =
                                                                                                        ' vOb74 And vOb95 = vOb75) Or (vOb94 = vOb75 And
                                                                                                        ' vOb95 = vOb74). A row whose cells 3 and 4 equal
                                                                                                        ' the first row's pair in either order, e.g. (3, 4)
                                                                                                        ' against (4, 3), takes the empty branch and is
                                                                                                        ' passed over. Otherwise both cells must differ from
                                                                                                        ' vOb46.
                                                                                                        If vOb94 = vOb74 And vOb95 = vOb75 _
                                                                                                        Or vOb94 = vOb75 And vOb95 = vOb74 Then 'ogon'
                                                                                                        ElseIf vOb94 <> vOb46 _
                                                                                                        And vOb95 <> vOb46 Then 'no try bouch

                                                                                                            ' vOb101 is the member of vOb42 and vOb43 this row
                                                                                                            ' did not start on, and it must give False.
                                                                                                            vCellHit = 0
                                                                                                            If vCellHit = 0 Then
                                                                                                                If vOb40 = vOb42 Then
                                                                                                                    vOb101 = vOb43 : vCellHit = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vCellHit = 0 Then
                                                                                                                If vOb40 = vOb43 Then
                                                                                                                    vOb101 = vOb42 : vCellHit = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vCellHit = 1 Then
                                                                                                                If Not f2.fAdvantage_prize_4Z(vOb101) Then

                                                                                                                    ' Looks for a cell shared by the two table 27 rows,
                                                                                                                    ' testing 92=72, 92=73, 93=72 and 93=73 in that
                                                                                                                    ' order; vOb111 and vOb112 get each row's unshared
                                                                                                                    ' cell. Example: vOb72 = 5, vOb73 = 8, vOb92 = 8,
                                                                                                                    ' vOb93 = 2 stop at the second test with vOb111 = 5
                                                                                                                    ' and vOb112 = 2.
                                                                                                                    vCellHit = 0
                                                                                                                    If vCellHit = 0 Then
                                                                                                                        If vOb92 = vOb72 Then
                                                                                                                            vOb111 = vOb73 : vOb112 = vOb93 : vCellHit = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vCellHit = 0 Then
                                                                                                                        If vOb92 = vOb73 Then
                                                                                                                            vOb111 = vOb72 : vOb112 = vOb93 : vCellHit = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vCellHit = 0 Then
                                                                                                                        If vOb93 = vOb72 Then
                                                                                                                            vOb111 = vOb73 : vOb112 = vOb92 : vCellHit = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vCellHit = 0 Then
                                                                                                                        If vOb93 = vOb73 Then
                                                                                                                            vOb111 = vOb72 : vOb112 = vOb92 : vCellHit = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    ' With no shared cell, vCellHit stays 0 and this
                                                                                                                    ' second table 27 row is dropped without a final
                                                                                                                    ' check.
                                                                                                                    If vCellHit = 1 Then

                                                                                                                        ' Both unshared cells must give False before the
                                                                                                                        ' start cell is checked.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(vOb111) _
                                                                                                                        And Not f2.fAdvantage_prize_4Z(vOb112) Then

                                                                                                                            ' The first complete chain in loop order sets
                                                                                                                            ' vPozicIgrok and vFlag3, and Return exits every
                                                                                                                            ' loop. If none completes, the sub ends with both
                                                                                                                            ' fields as they were.
                                                                                                                            If f2.fCourseIsResolved_2(vOb10, 2) Then
                                                                                                                                vPozicIgrok = vOb10
                                                                                                                                vFlag3 = 1
                                                                                                                                Return
                                                                                                                            End If 'proverka

                                                                                                                        End If

                                                                                                                    End If

                                                                                                                End If
                                                                                                            End If

                                                                                                        End If

                                                                                                    End If
                                                                                                Next

                                                                                            End If
                                                                                        End If 'try'

                                                                                    End If 'try'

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
                        Next

                    End If
                Next
            End If
        Next

    End Sub

End Class

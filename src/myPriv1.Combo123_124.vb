' Searches shared position tables for a cell that starts a chain of linked rows passing every
' check, then stores it in vPozicIgrok and sets vFlag3 to 1. fCombo124 and fCombo123 each run a
' fixed depth of nested scans. Each level keeps rows whose column 0 equals a cell from the row
' above, then drops rows by comparing cell pairs and by calls on f2 that must return False.
' Argument n picks the tables: 2 uses the vPozicIgrok tables with fAdvantage_loss, while 1 uses
' the vPozicProtivnik tables with fAdvantage_prize_4Z and an extra fCourseIsResolved_2(..., 2)
' test. Any other n leaves shared state untouched, and neither method sets vFlag3 back to 0.
Partial Public Class myPriv1

    ''' <summary>
    ''' Builds a four-row chain: a table 24 row for candidate x1, a table 15 row starting at x1, a
    ''' table 27 row starting at one of that row's columns 1 or 2, and a table 24 row starting at
    ''' one of the table 27 row's columns 1 or 2. At each link, the cell of the column 1/2 pair that
    ''' was not followed (vFowl_x4Igrok, vFowl_x5Igrok) must also pass the check.
    ''' </summary>
    Private Sub fCombo124(ByVal n As Integer)

        ' vNeighbor holds column 0 of the row being scanned at whichever level ran last. After a
        ' match it also tells the one-pass Do blocks which of the two link cells was hit.
        Dim vNeighbor As Integer
        Dim vI, vK, vL, vM As Integer
        Dim vX1Igrok, vX1f1Igrok, vX1f2Igrok, vX1f3Igrok, vX1f4Igrok, vX1f5Igrok As Integer
        Dim vX2Igrok, vX2f1Igrok, vX2f2Igrok, vX2f3Igrok, vX2f4Igrok, vX2f5Igrok As Integer
        Dim vX3Igrok, vX3f1Igrok, vX3f2Igrok, vX3f3Igrok, vX3f4Igrok As Integer
        Dim vX4Igrok, vX4f1Igrok, vX4f2Igrok, vX4f3Igrok, vX4f4Igrok, vX4f5Igrok As Integer
        ' Each partner variable holds the cell of a column 1/2 pair that the next level did not
        ' start from.
        Dim vFowl_x4Igrok, vFowl_x5Igrok As Integer

        ' At most one of the two blocks runs per call, since n is tested for 2 and then for 1.
        ' Both blocks apply the same column layout and pair rules.
        If n = 2 Then   'xf1xf2;.(xf3)

            ' Outer scan over table 24. Column 0 is the candidate x1 that gets returned, and
            ' columns 1, 4 and 5 must each fail the check. Columns 2 and 3 form an unordered pair
            ' that later levels use to reject repeats.
            For vI = 0 To vNumPozicIgrok24 - 1
                vX1f1Igrok = vPozicIgrok24(vI, 1)
                vX1f2Igrok = vPozicIgrok24(vI, 4)
                vX1f3Igrok = vPozicIgrok24(vI, 5)
                vX1f4Igrok = vPozicIgrok24(vI, 2)
                vX1f5Igrok = vPozicIgrok24(vI, 3)
                vX1Igrok = vPozicIgrok24(vI, 0)

                ' All three calls must return False, otherwise the row is dropped before any inner
                ' scan. Because VB's And does not short-circuit, all three calls run even when the
                ' first returns True.
                If f2.fAdvantage_loss(vX1f1Igrok) = False And f2.fAdvantage_loss(vX1f2Igrok) = False And _
                f2.fAdvantage_loss(vX1f3Igrok) = False Then
                    ' Linear scan of all of table 15 for rows whose column 0 equals x1. Several
                    ' rows may match, and each is tried in table order.
                    For vK = 0 To vNumPozicIgrok15 - 1

                        vNeighbor = vPozicIgrok15(vK, 0)

                        If vNeighbor = vX1Igrok Then

                            vX2Igrok = vPozicIgrok15(vK, 0)
                            vX2f1Igrok = vPozicIgrok15(vK, 1)
                            vX2f2Igrok = vPozicIgrok15(vK, 2)
                            ' Table 15 has its own column layout. Columns 1 and 2 are the link
                            ' cells to the next level, columns 6 and 7 are checked cells, and
                            ' column 3 is a single cell compared against pairs.
                            vX2f3Igrok = vPozicIgrok15(vK, 6)
                            vX2f4Igrok = vPozicIgrok15(vK, 7)
                            vX2f5Igrok = vPozicIgrok15(vK, 3)

                            ' Drops the table 15 row if its column 3 equals either cell of x1's
                            ' pair, or if column 6 or column 7 passes the check.
                            If vX2f5Igrok <> vX1f4Igrok And vX2f5Igrok <> vX1f5Igrok And f2.fAdvantage_loss(vX2f3Igrok) = False And f2.fAdvantage_loss(vX2f4Igrok) = False Then

                                ' Third level: a table 27 row is taken when its column 0 equals
                                ' either link cell of the table 15 row, so each table 15 row can
                                ' fan out two ways.
                                For vL = 0 To vNumPozicIgrok27 - 1

                                    vNeighbor = vPozicIgrok27(vL, 0)

                                    If vNeighbor = vX2f1Igrok Or vNeighbor = vX2f2Igrok Then

                                        vX3Igrok = vPozicIgrok27(vL, 0)
                                        vX3f1Igrok = vPozicIgrok27(vL, 1)
                                        vX3f2Igrok = vPozicIgrok27(vL, 2)
                                        vX3f3Igrok = vPozicIgrok27(vL, 3)
                                        vX3f4Igrok = vPozicIgrok27(vL, 4)

                                        ' GoTo E jumps to the Next of the vL loop and skips only
                                        ' this table 27 row. It fires when the row's pair in
                                        ' columns 3/4 equals x1's pair in either order. For
                                        ' example, x1's pair (5, 9) and a table 27 pair (9, 5) is
                                        ' skipped.
                                        If (vX3f3Igrok = vX1f4Igrok And vX3f4Igrok = vX1f5Igrok) Or (vX3f3Igrok = vX1f5Igrok And vX3f4Igrok = vX1f4Igrok) Then GoTo E
                                        ' Neither cell of the table 27 pair may equal column 3 of
                                        ' the table 15 row, the same rule the table 15 row met
                                        ' against x1's pair.
                                        If (vX3f3Igrok <> vX2f5Igrok And vX3f4Igrok <> vX2f5Igrok) Then

                                            ' The Do While 0 = 0 runs at most once and works as a
                                            ' block with early exits, since every path ends in
                                            ' Exit Do. The enclosing If guarantees vNeighbor
                                            ' equals one of the two link cells, so one branch
                                            ' always assigns. Example: link cells 17 and 23 with
                                            ' the table 27 row starting at 17 gives vFowl_x4Igrok
                                            ' = 23.
                                            Do While 0 = 0

                                                If vNeighbor = vX2f1Igrok Then
                                                    vFowl_x4Igrok = vX2f2Igrok
                                                    Exit Do
                                                End If

                                                If vNeighbor = vX2f2Igrok Then
                                                    vFowl_x4Igrok = vX2f1Igrok
                                                    Exit Do
                                                End If

                                                Exit Do
                                            Loop

                                            ' If the unfollowed partner passes the check, the
                                            ' whole table 27 row is abandoned before the fourth
                                            ' scan.
                                            If f2.fAdvantage_loss(vFowl_x4Igrok) = False Then

                                                ' Fourth level scans table 24 again, with its own
                                                ' index vM, for rows whose column 0 is column 1 or 2
                                                ' of the table 27 row. The outer vI scan position is
                                                ' unaffected.
                                                For vM = 0 To vNumPozicIgrok24 - 1
                                                    vNeighbor = vPozicIgrok24(vM, 0)
                                                    If vNeighbor = vX3f1Igrok Or vNeighbor = vX3f2Igrok Then
                                                        vX4f1Igrok = vPozicIgrok24(vM, 1)
                                                        vX4f2Igrok = vPozicIgrok24(vM, 4)
                                                        vX4f3Igrok = vPozicIgrok24(vM, 5)
                                                        vX4f4Igrok = vPozicIgrok24(vM, 2)
                                                        vX4f5Igrok = vPozicIgrok24(vM, 3)
                                                        vX4Igrok = vPozicIgrok24(vM, 0)

                                                        ' GoTo G moves on to the next vM row when this row's
                                                        ' pair in columns 2/3 equals, in either order, x1's
                                                        ' pair or the table 27 pair in columns 3/4.
                                                        If (vX4f4Igrok = vX1f4Igrok And vX4f5Igrok = vX1f5Igrok) Or (vX4f4Igrok = vX1f5Igrok And vX4f5Igrok = vX1f4Igrok) Or (vX4f4Igrok = vX3f3Igrok And vX4f5Igrok = vX3f4Igrok) Or (vX4f4Igrok = vX3f4Igrok And vX4f5Igrok = vX3f3Igrok) Or (vX4f4Igrok = vX3f3Igrok And vX4f5Igrok = vX3f4Igrok) Or (vX4f4Igrok = vX3f4Igrok And vX4f5Igrok = vX3f3Igrok) Then GoTo G

                                                        ' Applies the same three-column test used on x1's
                                                        ' row to the fourth-level row.
                                                        If f2.fAdvantage_loss(vX4f1Igrok) = False And f2.fAdvantage_loss(vX4f2Igrok) = False And f2.fAdvantage_loss(vX4f3Igrok) = False Then

                                                            ' Mirrors the earlier partner choice. If the
                                                            ' fourth-level row started from column 1 of the
                                                            ' table 27 row, vFowl_x5Igrok takes column 2, and
                                                            ' the reverse. vNeighbor here is the matched column
                                                            ' 0, so one branch always assigns.
                                                            Do While 0 = 0
                                                                If vNeighbor = vX3f1Igrok Then
                                                                    vFowl_x5Igrok = vX3f2Igrok
                                                                    Exit Do
                                                                End If

                                                                If vNeighbor = vX3f2Igrok Then
                                                                    vFowl_x5Igrok = vX3f1Igrok
                                                                    Exit Do
                                                                End If

                                                                Exit Do
                                                            Loop

                                                            If f2.fAdvantage_loss(vFowl_x5Igrok) = False Then

                                                                ' Final gate on x1. fCourseIsResolved_2 must be True
                                                                ' for this n. When Igrok is "+",
                                                                ' fCheck_DangerousCagesAtDagger must also be False;
                                                                ' when Igrok is "0" that result is not required. Any
                                                                ' other Igrok value fails. Without short-circuiting,
                                                                ' every call in the condition still runs.
                                                                If f2.fCourseIsResolved_2(vX1Igrok, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vX1Igrok) = False) Or Igrok = "0") Then

                                                                    ' The result goes out through shared fields, not a
                                                                    ' return value. Exit Sub leaves all nested loops at
                                                                    ' once, so the first complete chain in row order
                                                                    ' decides the cell.
                                                                    vPozicIgrok = vX1Igrok
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If

                                                            End If

                                                        End If

                                                    End If

' Label G sits on the vM loop's Next, so the jump above only advances to the next fourth-level
' row.
G:                                              Next  '(vM)

                                            End If

                                        End If

                                    End If

' Label E sits on the vL loop's Next, so the earlier jump keeps the current table 15 row and moves
' to the next table 27 row.
E:                              Next  '(vL)

                            End If

                        End If

                    Next  '(vK)

                End If

            Next  '(vI)

        End If

        ' Same chain over the vPozicProtivnik tables, with fAdvantage_prize_4Z in place of
        ' fAdvantage_loss. Column positions and pair rules match the n = 2 block.
        If n = 1 Then   'xf1xf2;.(xf3)

            For vI = 0 To vNumPozicProtivnik24 - 1
                vX1f1Igrok = vPozicProtivnik24(vI, 1)
                vX1f2Igrok = vPozicProtivnik24(vI, 4)
                vX1f3Igrok = vPozicProtivnik24(vI, 5)
                vX1f4Igrok = vPozicProtivnik24(vI, 2)
                vX1f5Igrok = vPozicProtivnik24(vI, 3)
                vX1Igrok = vPozicProtivnik24(vI, 0)

                ' Drops the opponent row unless columns 1, 4 and 5 all return False from
                ' fAdvantage_prize_4Z. All three calls run.
                If f2.fAdvantage_prize_4Z(vX1f1Igrok) = False And f2.fAdvantage_prize_4Z(vX1f2Igrok) = False And _
                f2.fAdvantage_prize_4Z(vX1f3Igrok) = False Then
                    For vK = 0 To vNumPozicProtivnik15 - 1

                        vNeighbor = vPozicProtivnik15(vK, 0)

                        If vNeighbor = vX1Igrok Then

                            vX2Igrok = vPozicProtivnik15(vK, 0)
                            vX2f1Igrok = vPozicProtivnik15(vK, 1)
                            vX2f2Igrok = vPozicProtivnik15(vK, 2)
                            vX2f3Igrok = vPozicProtivnik15(vK, 6)
                            vX2f4Igrok = vPozicProtivnik15(vK, 7)
                            vX2f5Igrok = vPozicProtivnik15(vK, 3)

                            ' Column 3 of the table 15 row must differ from both cells of x1's
                            ' pair, and columns 6 and 7 must fail the check.
                            If vX2f5Igrok <> vX1f4Igrok And vX2f5Igrok <> vX1f5Igrok And f2.fAdvantage_prize_4Z(vX2f3Igrok) = False And f2.fAdvantage_prize_4Z(vX2f4Igrok) = False Then
                                For vL = 0 To vNumPozicProtivnik27 - 1

                                    vNeighbor = vPozicProtivnik27(vL, 0)

                                    If vNeighbor = vX2f1Igrok Or vNeighbor = vX2f2Igrok Then
                                        vX3Igrok = vPozicProtivnik27(vL, 0)
                                        vX3f1Igrok = vPozicProtivnik27(vL, 1)
                                        vX3f2Igrok = vPozicProtivnik27(vL, 2)
                                        vX3f3Igrok = vPozicProtivnik27(vL, 3)
                                        vX3f4Igrok = vPozicProtivnik27(vL, 4)

                                        ' GoTo E1 needs its own label because labels must be
                                        ' unique within a method. Like E, it moves on to the next
                                        ' table 27 row.
                                        If (vX3f3Igrok = vX1f4Igrok And vX3f4Igrok = vX1f5Igrok) Or (vX3f3Igrok = vX1f5Igrok And vX3f4Igrok = vX1f4Igrok) Then GoTo E1
                                        If (vX3f3Igrok <> vX2f5Igrok And vX3f4Igrok <> vX2f5Igrok) Then

                                            Do While 0 = 0
                                                If vNeighbor = vX2f1Igrok Then
                                                    vFowl_x4Igrok = vX2f2Igrok
                                                    Exit Do
                                                End If

                                                If vNeighbor = vX2f2Igrok Then
                                                    vFowl_x4Igrok = vX2f1Igrok
                                                    Exit Do
                                                End If

                                                Exit Do
                                            Loop
                                            ' The unfollowed link cell of the table 15 row must
                                            ' fail fAdvantage_prize_4Z before the fourth scan
                                            ' starts.
                                            If f2.fAdvantage_prize_4Z(vFowl_x4Igrok) = False Then
                                                For vM = 0 To vNumPozicProtivnik24 - 1
                                                    vNeighbor = vPozicProtivnik24(vM, 0)
                                                    If vNeighbor = vX3f1Igrok Or vNeighbor = vX3f2Igrok Then
                                                        vX4f1Igrok = vPozicProtivnik24(vM, 1)
                                                        vX4f2Igrok = vPozicProtivnik24(vM, 4)
                                                        vX4f3Igrok = vPozicProtivnik24(vM, 5)
                                                        vX4f4Igrok = vPozicProtivnik24(vM, 2)
                                                        vX4f5Igrok = vPozicProtivnik24(vM, 3)
                                                        vX4Igrok = vPozicProtivnik24(vM, 0)

                                                        ' GoTo H skips a fourth-level row whose columns 2/3
                                                        ' repeat x1's pair or the table 27 pair, in either
                                                        ' order.
                                                        If (vX4f4Igrok = vX1f4Igrok And vX4f5Igrok = vX1f5Igrok) Or (vX4f4Igrok = vX1f5Igrok And vX4f5Igrok = vX1f4Igrok) Or (vX4f4Igrok = vX3f3Igrok And vX4f5Igrok = vX3f4Igrok) Or (vX4f4Igrok = vX3f4Igrok And vX4f5Igrok = vX3f3Igrok) Or (vX4f4Igrok = vX3f3Igrok And vX4f5Igrok = vX3f4Igrok) Or (vX4f4Igrok = vX3f4Igrok And vX4f5Igrok = vX3f3Igrok) Then GoTo H

                                                        If f2.fAdvantage_prize_4Z(vX4f1Igrok) = False And f2.fAdvantage_prize_4Z(vX4f2Igrok) = False And f2.fAdvantage_prize_4Z(vX4f3Igrok) = False Then

                                                            Do While 0 = 0
                                                                If vNeighbor = vX3f1Igrok Then
                                                                    vFowl_x5Igrok = vX3f2Igrok
                                                                    Exit Do
                                                                End If

                                                                If vNeighbor = vX3f2Igrok Then
                                                                    vFowl_x5Igrok = vX3f1Igrok
                                                                    Exit Do
                                                                End If

                                                                Exit Do
                                                            Loop
                                                            If f2.fAdvantage_prize_4Z(vFowl_x5Igrok) = False Then

                                                                ' Stricter than the n = 2 gate. fCourseIsResolved_2
                                                                ' must be True both for n (here 1) and for 2 before
                                                                ' a cell found in the opponent tables is accepted.
                                                                If f2.fCourseIsResolved_2(vX1Igrok, n) = True And f2.fCourseIsResolved_2(vX1Igrok, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vX1Igrok) = False) Or Igrok = "0") Then

                                                                    ' Writes the same two fields as the n = 2 branch and
                                                                    ' stops at the first complete chain.
                                                                    vPozicIgrok = vX1Igrok
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If
                                                            End If
                                                        End If
                                                    End If
H:                                              Next  '(vM)
                                            End If
                                        End If
                                    End If
E1:                             Next  '(vL)
                            End If

                        End If

                    Next  '(vK)
                End If

            Next  '(vI)
        End If

    End Sub

    ''' <summary>
    ''' Builds a five-row chain: a table 20 row for candidate x1, a table 15 row from x1, a second
    ''' table 15 row from one of its link cells, a table 24 row from the other link cell, and a
    ''' table 24 row from a link cell of the second table 15 row. x1 must also sit in columns 6/7 of
    ''' the second table 15 row, so the cell beside it can be checked as a third partner.
    ''' </summary>
    Private Sub fCombo123(ByVal n As Integer)

        Dim vNeighbor As Integer
        Dim vI, vJ, vK, vL, vM As Integer
        Dim vX1Igrok, vX1f1Igrok, vX1f3Igrok, vX1f4Igrok, vX1f5Igrok As Integer
        Dim vX2Igrok, vX2f1Igrok, vX2f2Igrok, vX2f3Igrok, vX2f4Igrok, vX2f5Igrok As Integer
        Dim vX3Igrok, vX3f1Igrok, vX3f2Igrok, vX3f3Igrok, vX3f4Igrok, vX3f5Igrok As Integer
        Dim vX4Igrok, vX4f1Igrok, vX4f2Igrok, vX4f3Igrok, vX4f4Igrok, vX4f5Igrok As Integer
        Dim vX5Igrok, vX5f1Igrok, vX5f2Igrok, vX5f3Igrok, vX5f4Igrok, vX5f5Igrok As Integer
        ' vFowl_x6Igrok is the cell beside x1 in columns 6/7 of the second table 15 row.
        ' vFlagFowl_x6 records whether such a pairing exists, which the cell variable alone cannot
        ' show.
        Dim vFowl_x4Igrok, vFowl_x5Igrok, vFowl_x6Igrok As Integer
        Dim vFlagFowl_x6 As Integer

        ' As in fCombo124, n = 2 searches the vPozicIgrok tables and n = 1 the vPozicProtivnik
        ' tables. Any other n does nothing.
        If n = 2 Then

            ' Outer scan over table 20. Column 0 is the candidate x1, and column 1 is passed with
            ' it to fPosRoundPos.
            For vK = 0 To vNumPozicIgrok20 - 1

                vX1Igrok = vPozicIgrok20(vK, 0)
                vX1f1Igrok = vPozicIgrok20(vK, 1)
                vX1f3Igrok = vPozicIgrok20(vK, 3)
                vX1f4Igrok = vPozicIgrok20(vK, 4)
                vX1f5Igrok = vPozicIgrok20(vK, 5)

                ' fPosRoundPos(x1, column 1) must be True and column 1 must fail fAdvantage_loss
                ' before table 15 is scanned.
                If f2.fPosRoundPos(vX1Igrok, vX1f1Igrok) = True And f2.fAdvantage_loss(vX1f1Igrok) = False Then
                    ' Second level: every table 15 row whose column 0 is x1. Unlike fCombo124, its
                    ' column 3 is not compared against a pair here.
                    For vI = 0 To vNumPozicIgrok15 - 1
                        vNeighbor = vPozicIgrok15(vI, 0)
                        If vNeighbor = vX1Igrok Then
                            vX2Igrok = vPozicIgrok15(vI, 0)
                            vX2f1Igrok = vPozicIgrok15(vI, 1)
                            vX2f2Igrok = vPozicIgrok15(vI, 2)
                            vX2f3Igrok = vPozicIgrok15(vI, 6)
                            vX2f4Igrok = vPozicIgrok15(vI, 7)
                            vX2f5Igrok = vPozicIgrok15(vI, 3)

                            ' Only columns 6 and 7 are checked. Columns 1 and 2 serve as link
                            ' cells, and column 3 is compared with the next table 15 row.
                            If f2.fAdvantage_loss(vX2f3Igrok) = False And f2.fAdvantage_loss(vX2f4Igrok) = False Then
                                ' Third level scans table 15 again with index vJ, taking rows
                                ' whose column 0 is either link cell of the x2 row.
                                For vJ = 0 To vNumPozicIgrok15 - 1
                                    vNeighbor = vPozicIgrok15(vJ, 0)
                                    If vNeighbor = vX2f1Igrok Or vNeighbor = vX2f2Igrok Then
                                        vX3Igrok = vPozicIgrok15(vJ, 0)
                                        vX3f1Igrok = vPozicIgrok15(vJ, 1)
                                        vX3f2Igrok = vPozicIgrok15(vJ, 2)
                                        vX3f3Igrok = vPozicIgrok15(vJ, 6)
                                        vX3f4Igrok = vPozicIgrok15(vJ, 7)
                                        vX3f5Igrok = vPozicIgrok15(vJ, 3)

                                        ' GoTo F skips this x3 row when its columns 6/7 hold the
                                        ' same two cells as the x2 row's, in either order. For
                                        ' example, x2 (4, 11) and x3 (11, 4) is skipped.
                                        If (vX3f3Igrok = vX2f3Igrok And vX3f4Igrok = vX2f4Igrok) Or (vX3f3Igrok = vX2f4Igrok And vX3f4Igrok = vX2f3Igrok) Then GoTo F
                                        ' Column 3 must be equal in the two table 15 rows, the
                                        ' reverse of the inequality rule in fCombo124.
                                        If vX3f5Igrok = vX2f5Igrok Then
                                            ' One-pass block that sets vFowl_x4Igrok to the x2
                                            ' link cell that x3 did not start from. The guard
                                            ' above ensures one branch assigns it.
                                            Do While 0 = 0
                                                If vNeighbor = vX2f1Igrok Then
                                                    vFowl_x4Igrok = vX2f2Igrok
                                                    Exit Do
                                                End If
                                                If vNeighbor = vX2f2Igrok Then
                                                    vFowl_x4Igrok = vX2f1Igrok
                                                    Exit Do
                                                End If
                                                Exit Do
                                            Loop
                                            ' The partner cell is not checked here; it becomes the
                                            ' key for the next scan instead.
                                            If True Then
                                                ' Fourth level: table 24 rows whose column 0 equals
                                                ' vFowl_x4Igrok. These rows start from the other
                                                ' branch of the x2 row.
                                                For vM = 0 To vNumPozicIgrok24 - 1
                                                    vNeighbor = vPozicIgrok24(vM, 0)
                                                    If vNeighbor = vFowl_x4Igrok Then
                                                        vX4f1Igrok = vPozicIgrok24(vM, 1)
                                                        vX4f2Igrok = vPozicIgrok24(vM, 4)
                                                        vX4f3Igrok = vPozicIgrok24(vM, 5)
                                                        vX4f4Igrok = vPozicIgrok24(vM, 2)
                                                        vX4f5Igrok = vPozicIgrok24(vM, 3)
                                                        vX4Igrok = vPozicIgrok24(vM, 0)

                                                        ' Columns 1, 4 and 5 of the x4 row must all fail
                                                        ' fAdvantage_loss before the fifth scan runs.
                                                        If f2.fAdvantage_loss(vX4f1Igrok) = False And f2.fAdvantage_loss(vX4f2Igrok) = False And f2.fAdvantage_loss(vX4f3Igrok) = False Then
                                                            ' Fifth level, nested in the x4 loop: table 24 rows
                                                            ' whose column 0 is a link cell of x3. This
                                                            ' overwrites vNeighbor, which is reloaded at the top
                                                            ' of the next vM pass.
                                                            For vL = 0 To vNumPozicIgrok24 - 1

                                                                vNeighbor = vPozicIgrok24(vL, 0)

                                                                If vNeighbor = vX3f1Igrok Or vNeighbor = vX3f2Igrok Then
                                                                    vX5f1Igrok = vPozicIgrok24(vL, 1)
                                                                    vX5f2Igrok = vPozicIgrok24(vL, 4)
                                                                    vX5f3Igrok = vPozicIgrok24(vL, 5)
                                                                    vX5f4Igrok = vPozicIgrok24(vL, 2)
                                                                    vX5f5Igrok = vPozicIgrok24(vL, 3)
                                                                    vX5Igrok = vPozicIgrok24(vL, 0)

                                                                    ' GoTo B skips an x5 row whose pair in columns 2/3
                                                                    ' repeats the x4 row's pair, in either order.
                                                                    If (vX5f4Igrok = vX4f4Igrok And vX5f5Igrok = vX4f5Igrok) Or (vX5f4Igrok = vX4f5Igrok And vX5f5Igrok = vX4f4Igrok) Then GoTo B

                                                                    ' x5 must start from a different cell than x4, and
                                                                    ' its columns 1, 4 and 5 must fail the check.
                                                                    If vX5Igrok <> vX4Igrok And f2.fAdvantage_loss(vX5f1Igrok) = False And f2.fAdvantage_loss(vX5f2Igrok) = False And f2.fAdvantage_loss(vX5f3Igrok) = False Then

                                                                        ' Sets vFowl_x5Igrok to the x3 link cell that x5 did
                                                                        ' not start from. vNeighbor matched one of them, so
                                                                        ' one branch assigns.
                                                                        Do While 0 = 0

                                                                            If vNeighbor = vX3f1Igrok Then
                                                                                vFowl_x5Igrok = vX3f2Igrok
                                                                                Exit Do
                                                                            End If

                                                                            If vNeighbor = vX3f2Igrok Then
                                                                                vFowl_x5Igrok = vX3f1Igrok
                                                                                Exit Do
                                                                            End If

                                                                            Exit Do

                                                                        Loop

                                                                        If f2.fAdvantage_loss(vFowl_x5Igrok) = False Then

                                                                            ' The flag is reset for every x5 row, so a pairing
                                                                            ' from an earlier row cannot carry over. Column 6 is
                                                                            ' tested first. Example: x3 columns 6/7 of (x1, 30)
                                                                            ' or (30, x1) both give 30, while (30, 31) gives no
                                                                            ' partner and the chain fails.
                                                                            vFlagFowl_x6 = 0
                                                                            If vX3f3Igrok = vX1Igrok Then
                                                                                vFowl_x6Igrok = vX3f4Igrok
                                                                                vFlagFowl_x6 = 1
                                                                            End If
                                                                            If vFlagFowl_x6 = 0 Then
                                                                                If vX3f4Igrok = vX1Igrok Then
                                                                                    vFowl_x6Igrok = vX3f3Igrok
                                                                                    vFlagFowl_x6 = 1
                                                                                End If
                                                                            End If

                                                                            If vFlagFowl_x6 = 1 Then

                                                                                ' The cell beside x1 must also fail fAdvantage_loss.
                                                                                ' This is the last cell test before the gate on x1
                                                                                ' itself.
                                                                                If f2.fAdvantage_loss(vFowl_x6Igrok) = False Then

                                                                                    ' Same gate as fCombo124: fCourseIsResolved_2 for n,
                                                                                    ' plus the fCheck_DangerousCagesAtDagger condition
                                                                                    ' only when Igrok is "+".
                                                                                    If f2.fCourseIsResolved_2(vX1Igrok, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vX1Igrok) = False) Or Igrok = "0") Then

                                                                                        ' The first complete five-row chain in scan order
                                                                                        ' sets the result and leaves every loop.
                                                                                        vPozicIgrok = vX1Igrok
                                                                                        vFlag3 = 1
                                                                                        Exit Sub

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    End If

                                                                End If

' Label B on the vL loop's Next, so a repeated pair only skips the current x5 row.
B:                                                          Next  '(vL)

                                                        End If

                                                    End If

                                                Next  '(vM)

                                            End If

                                        End If

                                    End If

' Label F on the vJ loop's Next, so a repeated 6/7 pair moves on to the next x3 candidate.
F:                              Next   '(vJ)

                            End If

                        End If

                    Next   '(vI)

                End If

            Next ' (vK)

        End If

        ' Opponent-table form of the same five-row chain. fPosRoundPos stays the same, while the
        ' cell check becomes fAdvantage_prize_4Z.
        If n = 1 Then

            For vK = 0 To vNumPozicProtivnik20 - 1

                vX1Igrok = vPozicProtivnik20(vK, 0)
                vX1f1Igrok = vPozicProtivnik20(vK, 1)
                vX1f3Igrok = vPozicProtivnik20(vK, 3)
                vX1f4Igrok = vPozicProtivnik20(vK, 4)
                vX1f5Igrok = vPozicProtivnik20(vK, 5)

                ' The opening test keeps fPosRoundPos on x1 and its column 1, and uses the other
                ' predicate for column 1.
                If f2.fPosRoundPos(vX1Igrok, vX1f1Igrok) = True And f2.fAdvantage_prize_4Z(vX1f1Igrok) = False Then
                    For vI = 0 To vNumPozicProtivnik15 - 1
                        vNeighbor = vPozicProtivnik15(vI, 0)
                        If vNeighbor = vX1Igrok Then
                            vX2Igrok = vPozicProtivnik15(vI, 0)
                            vX2f1Igrok = vPozicProtivnik15(vI, 1)
                            vX2f2Igrok = vPozicProtivnik15(vI, 2)
                            vX2f3Igrok = vPozicProtivnik15(vI, 6)
                            vX2f4Igrok = vPozicProtivnik15(vI, 7)
                            vX2f5Igrok = vPozicProtivnik15(vI, 3)

                            If f2.fAdvantage_prize_4Z(vX2f3Igrok) = False And f2.fAdvantage_prize_4Z(vX2f4Igrok) = False Then
                                For vJ = 0 To vNumPozicProtivnik15 - 1
                                    vNeighbor = vPozicProtivnik15(vJ, 0)
                                    If vNeighbor = vX2f1Igrok Or vNeighbor = vX2f2Igrok Then
                                        vX3Igrok = vPozicProtivnik15(vJ, 0)
                                        vX3f1Igrok = vPozicProtivnik15(vJ, 1)
                                        vX3f2Igrok = vPozicProtivnik15(vJ, 2)
                                        vX3f3Igrok = vPozicProtivnik15(vJ, 6)
                                        vX3f4Igrok = vPozicProtivnik15(vJ, 7)
                                        vX3f5Igrok = vPozicProtivnik15(vJ, 3)

                                        ' GoTo C mirrors F: it skips an x3 row that repeats the x2
                                        ' row's 6/7 pair in either order.
                                        If (vX3f3Igrok = vX2f3Igrok And vX3f4Igrok = vX2f4Igrok) Or (vX3f3Igrok = vX2f4Igrok And vX3f4Igrok = vX2f3Igrok) Then GoTo C
                                        If vX3f5Igrok = vX2f5Igrok Then
                                            Do While 0 = 0
                                                If vNeighbor = vX2f1Igrok Then
                                                    vFowl_x4Igrok = vX2f2Igrok
                                                    Exit Do
                                                End If
                                                If vNeighbor = vX2f2Igrok Then
                                                    vFowl_x4Igrok = vX2f1Igrok
                                                    Exit Do
                                                End If
                                                Exit Do
                                            Loop
                                            If True Then
                                                For vM = 0 To vNumPozicProtivnik24 - 1
                                                    vNeighbor = vPozicProtivnik24(vM, 0)
                                                    If vNeighbor = vFowl_x4Igrok Then
                                                        vX4f1Igrok = vPozicProtivnik24(vM, 1)
                                                        vX4f2Igrok = vPozicProtivnik24(vM, 4)
                                                        vX4f3Igrok = vPozicProtivnik24(vM, 5)
                                                        vX4f4Igrok = vPozicProtivnik24(vM, 2)
                                                        vX4f5Igrok = vPozicProtivnik24(vM, 3)
                                                        vX4Igrok = vPozicProtivnik24(vM, 0)

                                                        If f2.fAdvantage_prize_4Z(vX4f1Igrok) = False And f2.fAdvantage_prize_4Z(vX4f2Igrok) = False And f2.fAdvantage_prize_4Z(vX4f3Igrok) = False Then

                                                            ' As in the n = 2 branch, this inner scan reassigns
                                                            ' vNeighbor, and the next vM pass reloads it.
                                                            For vL = 0 To vNumPozicProtivnik24 - 1

                                                                vNeighbor = vPozicProtivnik24(vL, 0)
                                                                If vNeighbor = vX3f1Igrok Or vNeighbor = vX3f2Igrok Then
                                                                    vX5f1Igrok = vPozicProtivnik24(vL, 1)
                                                                    vX5f2Igrok = vPozicProtivnik24(vL, 4)
                                                                    vX5f3Igrok = vPozicProtivnik24(vL, 5)
                                                                    vX5f4Igrok = vPozicProtivnik24(vL, 2)
                                                                    vX5f5Igrok = vPozicProtivnik24(vL, 3)
                                                                    vX5Igrok = vPozicProtivnik24(vL, 0)

                                                                    ' GoTo D mirrors B: it skips an x5 row that repeats
                                                                    ' the x4 row's 2/3 pair.
                                                                    If (vX5f4Igrok = vX4f4Igrok And vX5f5Igrok = vX4f5Igrok) Or (vX5f4Igrok = vX4f5Igrok And vX5f5Igrok = vX4f4Igrok) Then GoTo D

                                                                    If vX5Igrok <> vX4Igrok And f2.fAdvantage_prize_4Z(vX5f1Igrok) = False And f2.fAdvantage_prize_4Z(vX5f2Igrok) = False And f2.fAdvantage_prize_4Z(vX5f3Igrok) = False Then

                                                                        Do While 0 = 0

                                                                            If vNeighbor = vX3f1Igrok Then
                                                                                vFowl_x5Igrok = vX3f2Igrok
                                                                                Exit Do
                                                                            End If

                                                                            If vNeighbor = vX3f2Igrok Then
                                                                                vFowl_x5Igrok = vX3f1Igrok
                                                                                Exit Do
                                                                            End If

                                                                            Exit Do

                                                                        Loop

                                                                        If f2.fAdvantage_prize_4Z(vFowl_x5Igrok) = False Then

                                                                            ' Finds the cell beside x1 in the x3 row's columns
                                                                            ' 6/7, checking column 6 first, as in the n = 2
                                                                            ' branch.
                                                                            vFlagFowl_x6 = 0
                                                                            If vX3f3Igrok = vX1Igrok Then
                                                                                vFowl_x6Igrok = vX3f4Igrok
                                                                                vFlagFowl_x6 = 1
                                                                            End If
                                                                            If vFlagFowl_x6 = 0 Then
                                                                                If vX3f4Igrok = vX1Igrok Then
                                                                                    vFowl_x6Igrok = vX3f3Igrok
                                                                                    vFlagFowl_x6 = 1
                                                                                End If
                                                                            End If

                                                                            If vFlagFowl_x6 = 1 Then

                                                                                If f2.fAdvantage_prize_4Z(vFowl_x6Igrok) = False Then

                                                                                    ' As in fCombo124's n = 1 gate, fCourseIsResolved_2
                                                                                    ' must hold both for n and for 2.
                                                                                    If f2.fCourseIsResolved_2(vX1Igrok, n) = True And f2.fCourseIsResolved_2(vX1Igrok, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vX1Igrok) = False) Or Igrok = "0") Then

                                                                                        vPozicIgrok = vX1Igrok
                                                                                        vFlag3 = 1
                                                                                        Exit Sub

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    End If

                                                                End If

' Label D on the vL loop's Next, so skipping an x5 row keeps the current x4 row.
D:                                                          Next  '(vL)

                                                        End If

                                                    End If

                                                Next  '(vM)

                                            End If

                                        End If

                                    End If
' Label C on the vJ loop's Next, so the x2 row stays current while the next x3 row is tried.
C:                              Next   '(vJ)
                            End If

                        End If

                    Next   '(vI)

                End If

            Next ' (vK)

        End If

    End Sub

End Class

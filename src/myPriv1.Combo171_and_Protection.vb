' Searches class-level position tables for a chain of linked rows and, at the first chain that
' passes every check, stores the chain's starting cell in vPozicIgrok, sets vFlag3 to 1 and
' returns at once. Each method nests one loop per table, and at each level a row is kept only when
' its column 0 equals a value taken from the row chosen one level up. Individual cells are vetoed
' by f2.fAdvantage_prize_4Z or, in the vReshim = 2 branch of fCombo171, by f2.fAdvantage_loss, and
' a final f2.fCourseIsResolved_2 call gates the write. The tables and their vNumPozic counts must
' be filled before any call, since loops read rows 0 to count minus one only. No method ever
' clears vFlag3 or vPozicIgrok, so when nothing matches both keep whatever values they had before
' the call.
Partial Public Class myPriv1

    ''' <summary>
    ''' Builds a chain of six rows. It starts with a vPozicProtivnik20 row and finds a
    ''' vPozicProtivnik13 row containing its cell, then a vPozicProtivnik24 row on one of the other
    ''' three 13-row cells. Next come a second vPozicProtivnik20 row keyed by the 24-row's column 1,
    ''' and a vPozicProtivnik15 row on one of the two remaining 13-row cells. Last is another
    ''' vPozicProtivnik15 row keyed by the first 15-row's column 1 or 2. Every leftover cell that
    ''' the matching produces is vetoed through f2.fAdvantage_prize_4Z, and the first complete chain
    ''' wins.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_12_Plus_12_22_Plus_13_24Z_22()
        Dim vPriz1, vPriz2 As Integer
        Dim i20 As Integer
        Dim vPozic1, vPrice1, vDirect1, vLen1, vDirect11, vDirect12 As Integer
        Dim vPozic0, vPrice0, vDirect0, vLen0 As Integer
        Dim vPozic4, vPrice4, vDirect4, vLen4 As Integer
        Dim vLen6 As Integer
        Dim vPozic5, vPrice5, vDirect5, vLen5 As Integer
        Dim vPozic2, vDirect2, vLen2, vDirect21, vDirect22 As Integer
        Dim vPozic3, vPrice3, vDirect3, vLen3 As Integer
        Dim vDirect31, vDirect32, vDirect321, vDirect322 As Integer
        Dim vPriz11 As Integer
        Dim vPriz31, vPriz32 As Integer
        Dim vPriz4, vPriz5 As Integer
        Dim vPriz41, vPriz42 As Integer
        Dim vA1, vA2, vA3, vA4 As Integer
        Dim vB1, vB2 As Integer
        Dim vPosA1, vPosA2, vPosA3 As Integer
        Dim vPosB1, vPosB2, vPosB3 As Integer


        ' vPozic0 is the candidate cell for the whole search; it is the only value written out on
        ' success, so every inner level exists just to qualify or reject this one row.
        For i20 = 0 To vNumPozicProtivnik20 - 1

            vPozic0 = vPozicProtivnik20(i20, 0)
            vPrice0 = vPozicProtivnik20(i20, 1)
            vDirect0 = vPozicProtivnik20(i20, 3)
            vLen4 = vPozicProtivnik20(i20, 4)
            vLen5 = vPozicProtivnik20(i20, 5)


            ' VB's And does not short-circuit, so f2.fAdvantage_prize_4Z(vPrice0) is evaluated
            ' even when f2.fPosRoundPos already returned False; a row survives only when the first
            ' call is True and the second is False.
            If f2.fPosRoundPos(vPozic0, vPrice0) And Not (f2.fAdvantage_prize_4Z(vPrice0)) Then

                ' The candidate must also occur as column 0 of some vPozicProtivnik30 row. Every
                ' matching row re-runs the whole inner search, so a cell listed twice in that
                ' table is searched twice with identical results.
                For vPriz1 = 0 To vNumPozicProtivnik30 - 1
                    vPozic1 = vPozicProtivnik30(vPriz1, 0)
                    If vPozic1 = vPozic0 Then
                        ' Scans vPozicProtivnik13 for rows that hold vPozic0 in any of columns 0,
                        ' 3, 4 or 5; columns 8 and 9 of a matching row are then vetoed before the
                        ' row is used.
                        For vPriz2 = 0 To vNumPozicProtivnik13 - 1
                            vPozic1 = vPozicProtivnik13(vPriz2, 0)
                            vPrice1 = vPozicProtivnik13(vPriz2, 3)
                            vDirect11 = vPozicProtivnik13(vPriz2, 4)
                            vDirect12 = vPozicProtivnik13(vPriz2, 5)
                            ' Each Case lists values to compare with vPozic0, and an empty Case
                            ' body means the row is kept; only when vPozic0 equals none of the
                            ' four values does Case Else skip to the next 13-row.
                            Select Case vPozic0
                                Case vPozic1, vPrice1
                                Case vDirect11
                                Case vDirect12
                                Case Else : Continue For
                            End Select
                            vPozic3 = vPozicProtivnik13(vPriz2, 0)
                            vPrice3 = vPozicProtivnik13(vPriz2, 3)
                            vDirect31 = vPozicProtivnik13(vPriz2, 4)
                            vDirect32 = vPozicProtivnik13(vPriz2, 5)
                            vDirect321 = vPozicProtivnik13(vPriz2, 8)
                            vDirect322 = vPozicProtivnik13(vPriz2, 9)
                            ' Both extra cells of the 13-row, columns 8 and 9, must pass the veto;
                            ' if either is flagged the whole row is dropped before any of its
                            ' cells are split.
                            If Not (f2.fAdvantage_prize_4Z(vDirect321)) And Not (f2.fAdvantage_prize_4Z(vDirect322)) Then
                                ' Splits the 13-row into vPozic0 and the other three cells,
                                ' testing columns 0, 3, 4, 5 in that order so the first equal
                                ' column wins. Example: columns (10, 20, 30, 40) with vPozic0 = 30
                                ' give vPosA1 = 10, vPosA2 = 20, vPosA3 = 40.
                                vA1 = 0
                                If vA1 = 0 Then
                                    If vPozic0 = vPozic1 Then
                                        vPosA1 = vPrice1
                                        vPosA2 = vDirect31
                                        vPosA3 = vDirect32
                                        vA1 = 1
                                    End If
                                End If
                                If vA1 = 0 Then
                                    If vPozic0 = vPrice1 Then
                                        vPosA1 = vPozic1
                                        vPosA2 = vDirect31
                                        vPosA3 = vDirect32
                                        vA1 = 1
                                    End If
                                End If
                                If vA1 = 0 Then
                                    If vPozic0 = vDirect31 Then
                                        vPosA1 = vPozic1
                                        vPosA2 = vPrice1
                                        vPosA3 = vDirect32
                                        vA1 = 1
                                    End If
                                End If
                                If vA1 = 0 Then
                                    If vPozic0 = vDirect32 Then
                                        vPosA1 = vPozic1
                                        vPosA2 = vPrice1
                                        vPosA3 = vDirect31
                                        vA1 = 1
                                    End If
                                End If

                                If vA1 = 1 Then
                                    If True Then

                                        ' Looks for vPozicProtivnik24 rows whose column 0 is one
                                        ' of the three remaining 13-row cells; vPrice1 and vLen1,
                                        ' vLen5, vDirect1, vDirect2 are then overwritten with this
                                        ' row's columns 1, 4, 5, 2 and 3.
                                        For vPriz31 = 0 To vNumPozicProtivnik24 - 1

                                            vPozic1 = vPozicProtivnik24(vPriz31, 0)
                                            Select Case vPozic1
                                                Case vPosA1, vPosA2
                                                Case vPosA3
                                                Case Else : Continue For

                                            End Select


                                            vPrice1 = vPozicProtivnik24(vPriz31, 1)
                                            vLen1 = vPozicProtivnik24(vPriz31, 4)
                                            vLen5 = vPozicProtivnik24(vPriz31, 5)
                                            vDirect1 = vPozicProtivnik24(vPriz31, 2)
                                            vDirect2 = vPozicProtivnik24(vPriz31, 3)
                                            vPozic2 = vPozicProtivnik24(vPriz31, 0)

                                            If True Then
                                                ' Removes the 24-row's cell from the three vPosA
                                                ' cells and keeps the other two as vPosB1 and
                                                ' vPosB2, which later select the first
                                                ' vPozicProtivnik15 row. Example: vPosA = (10, 20,
                                                ' 40) and a 24-row on 20 give vPosB1 = 10, vPosB2 =
                                                ' 40.
                                                vA2 = 0
                                                If vA2 = 0 Then
                                                    If vPozic1 = vPosA1 Then
                                                        vPosB1 = vPosA2
                                                        vPosB2 = vPosA3
                                                        vA2 = 1
                                                    End If
                                                End If
                                                If vA2 = 0 Then
                                                    If vPozic1 = vPosA2 Then
                                                        vPosB1 = vPosA1
                                                        vPosB2 = vPosA3
                                                        vA2 = 1
                                                    End If
                                                End If
                                                If vA2 = 0 Then
                                                    If vPozic1 = vPosA3 Then
                                                        vPosB1 = vPosA1
                                                        vPosB2 = vPosA2
                                                        vA2 = 1
                                                    End If
                                                End If
                                                If vA2 = 1 Then
                                                    If True Then
                                                        ' Finds vPozicProtivnik20 rows whose column 0 equals
                                                        ' the 24-row's column 1. vPrice3 therefore always
                                                        ' equals vPrice1 here, and this value is compared
                                                        ' again in the vB2 step below.
                                                        For vPriz32 = 0 To vNumPozicProtivnik20 - 1

                                                            vPozic1 = vPozicProtivnik20(vPriz32, 0)
                                                            If vPozic1 = vPrice1 Then


                                                                vPrice3 = vPozicProtivnik20(vPriz32, 0)
                                                                vLen2 = vPozicProtivnik20(vPriz32, 1)
                                                                vDirect3 = vPozicProtivnik20(vPriz32, 3)
                                                                vLen4 = vPozicProtivnik20(vPriz32, 4)
                                                                vLen6 = vPozicProtivnik20(vPriz32, 5)

                                                                ' And binds tighter than Or, so each of the six
                                                                ' pairs is one alternative. The 24-row's columns 2
                                                                ' and 3 must equal two different cells among the
                                                                ' 20-row's columns 3, 4 and 5, in either order.
                                                                ' Example: pair (5, 7) against (7, 9, 5) matches
                                                                ' through vDirect1 = vLen6 and vDirect2 = vDirect3.
                                                                ' The 20-row's column 1 must also pass the veto.
                                                                If (vDirect1 = vDirect3 And vDirect2 = vLen4 Or vDirect1 = vLen4 And vDirect2 = vDirect3 _
                                                                   Or vDirect1 = vDirect3 And vDirect2 = vLen6 Or vDirect1 = vLen6 And vDirect2 = vDirect3 _
                                                                    Or vDirect1 = vLen4 And vDirect2 = vLen6 Or vDirect1 = vLen6 And vDirect2 = vLen4) _
                                                                     And Not (f2.fAdvantage_prize_4Z(vLen2)) Then

                                                                    ' The first vPozicProtivnik15 row must sit on vPosB1
                                                                    ' or vPosB2. vLen6 is reused here for column 6,
                                                                    ' which is safe only because the pair test above has
                                                                    ' already read the 20-row value.
                                                                    For vPriz4 = 0 To vNumPozicProtivnik15 - 1
                                                                        vPozic1 = vPozicProtivnik15(vPriz4, 0)
                                                                        If vPozic1 = vPosB1 Or vPozic1 = vPosB2 Then

                                                                            vPozic4 = vPozicProtivnik15(vPriz4, 0)
                                                                            vPrice4 = vPozicProtivnik15(vPriz4, 1)
                                                                            vDirect4 = vPozicProtivnik15(vPriz4, 2)
                                                                            vLen6 = vPozicProtivnik15(vPriz4, 6)
                                                                            vLen0 = vPozicProtivnik15(vPriz4, 7)
                                                                            vDirect22 = vPozicProtivnik15(vPriz4, 3)

                                                                            ' Columns 6 and 7 of this 15-row are vetoed
                                                                            ' together; since And does not short-circuit, both
                                                                            ' veto calls run even when the first already rejects
                                                                            ' the row.
                                                                            If Not (f2.fAdvantage_prize_4Z(vLen6)) And Not (f2.fAdvantage_prize_4Z(vLen0)) Then
                                                                                ' Keeps whichever of vPosB1 or vPosB2 this 15-row
                                                                                ' does not sit on as vPosB3. Example: vPosB = (10,
                                                                                ' 40) and a row on 40 give vPosB3 = 10, which must
                                                                                ' itself pass the veto.
                                                                                vA3 = 0
                                                                                If vA3 = 0 Then
                                                                                    If vPozic1 = vPosB1 Then
                                                                                        vPosB3 = vPosB2
                                                                                        vA3 = 1
                                                                                    End If
                                                                                End If
                                                                                If vA3 = 0 Then
                                                                                    If vPozic1 = vPosB2 Then
                                                                                        vPosB3 = vPosB1
                                                                                        vA3 = 1
                                                                                    End If
                                                                                End If
                                                                                If vA3 = 1 Then
                                                                                    If Not (f2.fAdvantage_prize_4Z(vPosB3)) Then

                                                                                        ' The second vPozicProtivnik15 row must start at the
                                                                                        ' first 15-row's column 1 or column 2. The same
                                                                                        ' table is scanned again from row 0, so the row can
                                                                                        ' be reached from either end of the first one.
                                                                                        For vPriz5 = 0 To vNumPozicProtivnik15 - 1

                                                                                            vPozic1 = vPozicProtivnik15(vPriz5, 0)
                                                                                            If vPozic1 = vPrice4 Or vPozic1 = vDirect4 Then

                                                                                                vPozic5 = vPozicProtivnik15(vPriz5, 0)
                                                                                                vPrice5 = vPozicProtivnik15(vPriz5, 1)
                                                                                                vDirect5 = vPozicProtivnik15(vPriz5, 2)
                                                                                                vLen3 = vPozicProtivnik15(vPriz5, 6)
                                                                                                vLen6 = vPozicProtivnik15(vPriz5, 7)
                                                                                                vDirect21 = vPozicProtivnik15(vPriz5, 3)


                                                                                                ' Column 3 of the second 15-row must differ from
                                                                                                ' both cells of the 24-row pair and from column 3 of
                                                                                                ' the first 15-row. Its columns 6 and 7 must also
                                                                                                ' pass the veto before the leftover cells are
                                                                                                ' checked.
                                                                                                If Not (vDirect21 = vDirect1) And Not (vDirect21 = vDirect2) And Not (vDirect21 = vDirect22) _
                                                                                                   And Not (f2.fAdvantage_prize_4Z(vLen3)) And Not (f2.fAdvantage_prize_4Z(vLen6)) Then


                                                                                                    ' Takes the cell of the first 15-row's columns 1 and
                                                                                                    ' 2 that the second 15-row does not start on.
                                                                                                    ' Example: columns (8, 9) with the second row on 9
                                                                                                    ' give vPriz42 = 8; if the two columns are equal,
                                                                                                    ' column 1 wins.
                                                                                                    vA4 = 0
                                                                                                    If vA4 = 0 Then
                                                                                                        If vPozic1 = vPrice4 Then
                                                                                                            vPriz42 = vDirect4
                                                                                                            vA4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vA4 = 0 Then
                                                                                                        If vPozic1 = vDirect4 Then
                                                                                                            vPriz42 = vPrice4
                                                                                                            vA4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vA4 = 1 Then

                                                                                                        If Not (f2.fAdvantage_prize_4Z(vPriz42)) Then


                                                                                                            ' Compares the 24-row's columns 4 and 5 with the
                                                                                                            ' second 20-row's column 1 and keeps the unmatched
                                                                                                            ' one. Example: vLen1 = 11, vLen5 = 12 and vLen2 =
                                                                                                            ' 12 give vPriz41 = 11. If neither column equals
                                                                                                            ' vLen2, vB1 stays 0 and the chain is dropped.
                                                                                                            vB1 = 0
                                                                                                            If vB1 = 0 Then
                                                                                                                If vLen1 = vLen2 Then
                                                                                                                    vPriz41 = vLen5
                                                                                                                    vB1 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vB1 = 0 Then
                                                                                                                If vLen5 = vLen2 Then
                                                                                                                    vPriz41 = vLen1
                                                                                                                    vB1 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vB1 = 1 Then
                                                                                                                If Not (f2.fAdvantage_prize_4Z(vPriz41)) Then

                                                                                                                    ' Does the same for the second 15-row: the side of
                                                                                                                    ' its columns 1 and 2 that does not equal vPrice3
                                                                                                                    ' becomes vPriz11. Since vPrice3 is the 24-row's
                                                                                                                    ' column 1, this ties the last row back to the third
                                                                                                                    ' level of the chain.
                                                                                                                    vB2 = 0
                                                                                                                    If vB2 = 0 Then
                                                                                                                        If vPrice3 = vPrice5 Then
                                                                                                                            vPriz11 = vDirect5
                                                                                                                            vB2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vB2 = 0 Then
                                                                                                                        If vPrice3 = vDirect5 Then
                                                                                                                            vPriz11 = vPrice5
                                                                                                                            vB2 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If vB2 = 1 Then
                                                                                                                        If Not (f2.fAdvantage_prize_4Z(vPriz11)) Then
                                                                                                                            ' The cell must pass f2.fCourseIsResolved_2 with a
                                                                                                                            ' fixed second argument of 2, and this check is made
                                                                                                                            ' only after every table test has passed. A False
                                                                                                                            ' here drops this chain but lets the loops go on to
                                                                                                                            ' the next one.
                                                                                                                            If f2.fCourseIsResolved_2(vPozic0, 2) Then


                                                                                                                                ' Success path: the first qualifying vPozic0 is
                                                                                                                                ' published together with the flag, and Exit Sub
                                                                                                                                ' leaves every loop at once, so later rows are never
                                                                                                                                ' examined even if they would also qualify.
                                                                                                                                vPozicIgrok = vPozic0
                                                                                                                                vFlag3 = 1
                                                                                                                                Exit Sub
                                                                                                                            End If

                                                                                                                        End If
                                                                                                                    End If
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

                                        Next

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
    ''' Follows a shorter chain of three rows. The first is a vPozicProtivnik20 row that passes
    ''' f2.fPosRoundPos and is listed in vPozicProtivnik30. Next comes the vPozicProtivnik15 row
    ''' keyed by that row's column 1, and last a vPozicProtivnik20 row keyed by the 15-row's column
    ''' 1 or 2. Leftover cells are vetoed through f2.fAdvantage_prize_4Z, and the first full chain
    ''' is published.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_12_Plus_12_24Z()
        Dim vPriz1, vPriz2, vPriz5 As Integer
        Dim i20 As Integer
        Dim vPozic1 As Integer
        Dim vPozic0, vPrice0, vDirect0 As Integer
        Dim vPozic4, vPrice4, vDirect4, vLen4 As Integer
        Dim vLen6 As Integer
        Dim vPozic5, vPrice5, vDirect5, vLen5 As Integer
        Dim vDirect2 As Integer
        Dim vPriz52 As Integer
        Dim vA1 As Integer


        For i20 = 0 To vNumPozicProtivnik20 - 1

            vPozic0 = vPozicProtivnik20(i20, 0)
            vPrice0 = vPozicProtivnik20(i20, 1)
            vDirect0 = vPozicProtivnik20(i20, 3)
            vLen4 = vPozicProtivnik20(i20, 4)
            vLen5 = vPozicProtivnik20(i20, 5)


            ' Unlike the longer protection search, the starting row's column 1 is not vetoed here;
            ' only f2.fPosRoundPos has to accept the pair of columns 0 and 1.
            If f2.fPosRoundPos(vPozic0, vPrice0) Then

                ' Duplicates of vPozic0 in vPozicProtivnik30 each repeat the inner search; since
                ' the first success exits, this only costs time when no chain exists.
                For vPriz1 = 0 To vNumPozicProtivnik30 - 1
                    vPozic1 = vPozicProtivnik30(vPriz1, 0)
                    If vPozic1 = vPozic0 Then
                        ' The vPozicProtivnik15 row is chosen by column 0 equal to the starting
                        ' row's column 1 (vPrice0), not by vPozic0 itself.
                        For vPriz2 = 0 To vNumPozicProtivnik15 - 1
                            vPozic1 = vPozicProtivnik15(vPriz2, 0)
                            If vPozic1 = vPrice0 Then


                                vPozic4 = vPozicProtivnik15(vPriz2, 0)
                                vPrice4 = vPozicProtivnik15(vPriz2, 1)
                                vDirect4 = vPozicProtivnik15(vPriz2, 2)
                                vLen6 = vPozicProtivnik15(vPriz2, 6)
                                vLen5 = vPozicProtivnik15(vPriz2, 7)
                                vDirect2 = vPozicProtivnik15(vPriz2, 3)

                                If Not (f2.fAdvantage_prize_4Z(vLen6)) And Not (f2.fAdvantage_prize_4Z(vLen5)) Then


                                    ' The second vPozicProtivnik20 row must start at the 15-row's
                                    ' column 1 or 2, and its own column 1 must pass the veto;
                                    ' vLen4 and vLen5 are reloaded here but only used as scratch.
                                    For vPriz5 = 0 To vNumPozicProtivnik20 - 1
                                        vPozic1 = vPozicProtivnik20(vPriz5, 0)
                                        If vPozic1 = vPrice4 Or vPozic1 = vDirect4 Then
                                            vPozic5 = vPozicProtivnik20(vPriz5, 0)
                                            vPrice5 = vPozicProtivnik20(vPriz5, 1)
                                            vDirect5 = vPozicProtivnik20(vPriz5, 3)
                                            vLen4 = vPozicProtivnik20(vPriz5, 4)
                                            vLen5 = vPozicProtivnik20(vPriz5, 5)

                                            If Not (f2.fAdvantage_prize_4Z(vPrice5)) Then


                                                ' Keeps the 15-row end that the second 20-row does
                                                ' not start on. Example: 15-row columns (8, 9) with
                                                ' the 20-row on 9 give vPriz52 = 8; when both
                                                ' columns hold the same value, column 1 is matched
                                                ' first.
                                                vA1 = 0
                                                If vA1 = 0 Then
                                                    If vPozic1 = vPrice4 Then
                                                        vPriz52 = vDirect4
                                                        vA1 = 1
                                                    End If
                                                End If
                                                If vA1 = 0 Then
                                                    If vPozic1 = vDirect4 Then
                                                        vPriz52 = vPrice4
                                                        vA1 = 1
                                                    End If
                                                End If
                                                If vA1 = 1 Then

                                                    If Not (f2.fAdvantage_prize_4Z(vPriz52)) Then
                                                        ' The final gate again passes a fixed 2 to
                                                        ' f2.fCourseIsResolved_2; on True the starting cell
                                                        ' is published and the search ends, and on False the
                                                        ' remaining rows are still tried.
                                                        If f2.fCourseIsResolved_2(vPozic0, 2) Then


                                                            vPozicIgrok = vPozic0
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If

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
        Next
    End Sub

    ''' <summary>
    ''' Looks for a 24-row cell that has two different 15-rows starting on it, plus a further 24-row
    ''' reached from the first 15-row. vReshim selects the tables. With 2 it uses the vPozicIgrok
    ''' tables and f2.fAdvantage_loss vetoes; with 1 it uses the vPozicProtivnik tables and
    ''' f2.fAdvantage_prize_4Z vetoes. Any other value returns without doing anything. Each branch
    ''' publishes its first match and exits.
    ''' </summary>
    Private Sub fCombo171(ByVal vReshim As Integer)
        Dim vPriz0, vPriz1, vPriz2, vPriz3 As Integer
        Dim vPozic1 As Integer
        Dim vPozic0 As Integer
        Dim vPozic4, vPrice4, vDirect4, vLen4 As Integer
        Dim vPozic6, vPrice6, vDirect6, vLen6 As Integer
        Dim vPozic5, vDirect5, vLen5 As Integer
        Dim vDirect1, vDirect2, vLen2 As Integer
        Dim vPozic3, vDirect3, vLen3 As Integer
        Dim vDirect11, vDirect12 As Integer
        Dim vPriz31, vPriz32 As Integer
        Dim vPriz62 As Integer
        Dim vA1 As Integer
        Dim vB1 As Integer

        ' Branch for vReshim = 2; the vReshim = 1 branch below mirrors it step by step, changing
        ' only the tables, the veto functions and the final gate.
        If vReshim = 2 Then

            For vPriz0 = 0 To vNumPozicIgrok24 - 1

                vPozic1 = vPozicIgrok24(vPriz0, 1)
                vLen4 = vPozicIgrok24(vPriz0, 4)
                vLen5 = vPozicIgrok24(vPriz0, 5)
                vDirect1 = vPozicIgrok24(vPriz0, 2)
                vDirect2 = vPozicIgrok24(vPriz0, 3)
                vPozic0 = vPozicIgrok24(vPriz0, 0)

                ' Columns 1, 4 and 5 of the starting 24-row must all pass the veto. vLen4 and
                ' vLen5 are later reused for other columns, so these checks must stay ahead of the
                ' inner loops.
                If Not (f2.fAdvantage_loss(vPozic1)) And _
                               Not (f2.fAdvantage_loss(vLen4)) And _
                                  Not (f2.fAdvantage_loss(vLen5)) _
                                 Then
                    ' First 15-row (A) on the same cell. Its column 3 must lie outside the 24-row
                    ' pair in columns 2 and 3, and its columns 6 and 7 must pass the veto.
                    For vPriz1 = 0 To vNumPozicIgrok15 - 1
                        vPozic5 = vPozicIgrok15(vPriz1, 0)
                        If vPozic5 = vPozic0 Then
                            vPozic4 = vPozicIgrok15(vPriz1, 0)
                            vPrice4 = vPozicIgrok15(vPriz1, 1)
                            vDirect4 = vPozicIgrok15(vPriz1, 2)
                            vLen6 = vPozicIgrok15(vPriz1, 6)
                            vLen2 = vPozicIgrok15(vPriz1, 7)
                            vDirect3 = vPozicIgrok15(vPriz1, 3)

                            If Not (vDirect3 = vDirect1) And Not (vDirect3 = vDirect2) _
                   And Not (f2.fAdvantage_loss(vLen6)) And Not (f2.fAdvantage_loss(vLen2)) _
                       Then

                                ' Second 15-row (B) on the same cell. Requiring its column 3 to
                                ' differ from A's column 3 also rules out B being the same row as
                                ' A.
                                For vPriz2 = 0 To vNumPozicIgrok15 - 1
                                    vPozic6 = vPozicIgrok15(vPriz2, 0)
                                    If vPozic6 = vPozic0 Then
                                        vPozic6 = vPozicIgrok15(vPriz2, 0)
                                        vPrice6 = vPozicIgrok15(vPriz2, 1)
                                        vDirect6 = vPozicIgrok15(vPriz2, 2)
                                        vLen5 = vPozicIgrok15(vPriz2, 6)
                                        vLen2 = vPozicIgrok15(vPriz2, 7)
                                        vDirect11 = vPozicIgrok15(vPriz2, 3)

                                        If Not (vDirect11 = vDirect1) And Not (vDirect11 = vDirect2) _
                                          And Not (vDirect11 = vDirect3) _
              And Not (f2.fAdvantage_loss(vLen5)) And Not (f2.fAdvantage_loss(vLen2)) _
                             Then

                                            ' Third row (C) is a vPozicIgrok24 row whose column 0
                                            ' is A's column 1 or column 2; vLen3 and vLen4 take
                                            ' its columns 4 and 5, and vPozic5 is reused for its
                                            ' column 1.
                                            For vPriz3 = 0 To vNumPozicIgrok24 - 1
                                                vPozic6 = vPozicIgrok24(vPriz3, 0)
                                                If vPozic6 = vPrice4 Or vPozic6 = vDirect4 Then
                                                    vPozic5 = vPozicIgrok24(vPriz3, 1)
                                                    vLen3 = vPozicIgrok24(vPriz3, 4)
                                                    vLen4 = vPozicIgrok24(vPriz3, 5)
                                                    vDirect5 = vPozicIgrok24(vPriz3, 2)
                                                    vDirect12 = vPozicIgrok24(vPriz3, 3)
                                                    vPozic3 = vPozicIgrok24(vPriz3, 0)

                                                    ' If C's pair of columns 2 and 3 equals the starting
                                                    ' row's pair in either order, the GoTo jumps to the
                                                    ' label at the end of this iteration. Example: (5,
                                                    ' 7) against (7, 5) skips the row.
                                                    If (vDirect5 = vDirect1 And vDirect12 = vDirect2 _
                                                   Or vDirect5 = vDirect2 And vDirect12 = vDirect1) Then GoTo STOP_Streets
                                                    ' C's pair must avoid column 3 of both A and B, and
                                                    ' C's column 1 is checked with the _2 variant of the
                                                    ' veto rather than the one used for every other
                                                    ' cell.
                                                    If Not (vDirect5 = vDirect3) And Not (vDirect12 = vDirect3) _
                                    And Not (vDirect5 = vDirect11) And Not (vDirect12 = vDirect11) _
                                    And Not (f2.fAdvantage_loss_2(vPozic5)) Then

                                                        ' Keeps the end of A's columns 1 and 2 that C does
                                                        ' not sit on. Example: A columns (8, 9) with C on 8
                                                        ' give vPriz62 = 9, which must pass the veto.
                                                        vA1 = 0
                                                        If vA1 = 0 Then
                                                            If vPozic6 = vPrice4 Then
                                                                vPriz62 = vDirect4
                                                                vA1 = 1
                                                            End If
                                                        End If
                                                        If vA1 = 0 Then
                                                            If vPozic6 = vDirect4 Then
                                                                vPriz62 = vPrice4
                                                                vA1 = 1
                                                            End If
                                                        End If
                                                        If vA1 = 1 Then

                                                            If Not (f2.fAdvantage_loss(vPriz62)) Then


                                                                ' Links C to B by trying four equalities in order: C
                                                                ' column 4 or 5 against B column 1, then against B
                                                                ' column 2. The first hit takes the unmatched cell
                                                                ' of each side. Example: C (11, 12) and B (12, 13)
                                                                ' give vPriz31 = 11 and vPriz32 = 13.
                                                                vB1 = 0
                                                                If vB1 = 0 Then
                                                                    If vLen3 = vPrice6 Then
                                                                        vPriz31 = vLen4
                                                                        vPriz32 = vDirect6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen4 = vPrice6 Then
                                                                        vPriz31 = vLen3
                                                                        vPriz32 = vDirect6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen3 = vDirect6 Then
                                                                        vPriz31 = vLen4
                                                                        vPriz32 = vPrice6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen4 = vDirect6 Then
                                                                        vPriz31 = vLen3
                                                                        vPriz32 = vPrice6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 1 Then
                                                                    If Not (f2.fAdvantage_loss(vPriz31)) And _
                                                               Not (f2.fAdvantage_loss(vPriz32)) Then
                                                                        ' The inner And binds first, so the cell must pass
                                                                        ' f2.fCourseIsResolved_2 and either Igrok is "+"
                                                                        ' with f2.fCheck_DangerousCagesAtDagger False, or
                                                                        ' Igrok is "0". Any other Igrok value always fails
                                                                        ' here.
                                                                        If (f2.fCourseIsResolved_2(vPozic0, vReshim) And _
                                                                                   (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozic0) = False Or _
                                                                     Igrok = "0")) Then


                                                                            ' The first cell to pass is published and the method
                                                                            ' returns, so the vReshim = 1 branch is never
                                                                            ' reached in the same call.
                                                                            vPozicIgrok = vPozic0
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If

                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                    End If


' Landing point for the GoTo above; it sits just before the End If, so a jump skips only the rest
' of the current C row and the vPriz3 loop continues.
STOP_Streets:
                                                End If
                                            Next
                                        End If
                                    End If

                                Next
                            End If
                        End If
                    Next

                End If
            Next
        End If


        ' Branch for vReshim = 1. It repeats the vReshim = 2 search over the vPozicProtivnik
        ' tables and swaps every f2.fAdvantage_loss veto for f2.fAdvantage_prize_4Z.
        If vReshim = 1 Then

            For vPriz0 = 0 To vNumPozicProtivnik24 - 1

                vPozic1 = vPozicProtivnik24(vPriz0, 1)
                vLen4 = vPozicProtivnik24(vPriz0, 4)
                vLen5 = vPozicProtivnik24(vPriz0, 5)
                vDirect1 = vPozicProtivnik24(vPriz0, 2)
                vDirect2 = vPozicProtivnik24(vPriz0, 3)
                vPozic0 = vPozicProtivnik24(vPriz0, 0)

                ' The same three cells of the starting 24-row are vetoed as in the other branch:
                ' column 1 and columns 4 and 5.
                If Not (f2.fAdvantage_prize_4Z(vPozic1)) And _
                               Not (f2.fAdvantage_prize_4Z(vLen4)) And _
                                  Not (f2.fAdvantage_prize_4Z(vLen5)) _
                                 Then
                    For vPriz1 = 0 To vNumPozicProtivnik15 - 1
                        vPozic5 = vPozicProtivnik15(vPriz1, 0)
                        If vPozic5 = vPozic0 Then
                            vPozic4 = vPozicProtivnik15(vPriz1, 0)
                            vPrice4 = vPozicProtivnik15(vPriz1, 1)
                            vDirect4 = vPozicProtivnik15(vPriz1, 2)
                            vLen6 = vPozicProtivnik15(vPriz1, 6)
                            vLen2 = vPozicProtivnik15(vPriz1, 7)
                            vDirect3 = vPozicProtivnik15(vPriz1, 3)

                            If Not (vDirect3 = vDirect1) And Not (vDirect3 = vDirect2) _
                   And Not (f2.fAdvantage_prize_4Z(vLen6)) And Not (f2.fAdvantage_prize_4Z(vLen2)) _
                       Then

                                For vPriz2 = 0 To vNumPozicProtivnik15 - 1
                                    vPozic6 = vPozicProtivnik15(vPriz2, 0)
                                    If vPozic6 = vPozic0 Then
                                        vPozic6 = vPozicProtivnik15(vPriz2, 0)
                                        vPrice6 = vPozicProtivnik15(vPriz2, 1)
                                        vDirect6 = vPozicProtivnik15(vPriz2, 2)
                                        vLen5 = vPozicProtivnik15(vPriz2, 6)
                                        vLen2 = vPozicProtivnik15(vPriz2, 7)
                                        vDirect11 = vPozicProtivnik15(vPriz2, 3)

                                        If Not (vDirect11 = vDirect1) And Not (vDirect11 = vDirect2) _
                                          And Not (vDirect11 = vDirect3) _
              And Not (f2.fAdvantage_prize_4Z(vLen5)) And Not (f2.fAdvantage_prize_4Z(vLen2)) _
                             Then

                                            For vPriz3 = 0 To vNumPozicProtivnik24 - 1
                                                vPozic6 = vPozicProtivnik24(vPriz3, 0)
                                                If vPozic6 = vPrice4 Or vPozic6 = vDirect4 Then
                                                    vPozic5 = vPozicProtivnik24(vPriz3, 1)
                                                    vLen3 = vPozicProtivnik24(vPriz3, 4)
                                                    vLen4 = vPozicProtivnik24(vPriz3, 5)
                                                    vDirect5 = vPozicProtivnik24(vPriz3, 2)
                                                    vDirect12 = vPozicProtivnik24(vPriz3, 3)
                                                    vPozic3 = vPozicProtivnik24(vPriz3, 0)

                                                    ' Same pair-equality skip as in the other branch,
                                                    ' with its own label because two labels in one
                                                    ' method cannot share a name.
                                                    If (vDirect5 = vDirect1 And vDirect12 = vDirect2 _
                                                   Or vDirect5 = vDirect2 And vDirect12 = vDirect1) Then GoTo STOP1_Streets
                                                    ' C's column 1 is vetoed with
                                                    ' f2.fAdvantage_prize_4Z_2 here, matching the use of
                                                    ' the _2 variant in the other branch.
                                                    If Not (vDirect5 = vDirect3) And Not (vDirect12 = vDirect3) _
                                    And Not (vDirect5 = vDirect11) And Not (vDirect12 = vDirect11) _
                                    And Not (f2.fAdvantage_prize_4Z_2(vPozic5)) Then

                                                        vA1 = 0
                                                        If vA1 = 0 Then
                                                            If vPozic6 = vPrice4 Then
                                                                vPriz62 = vDirect4
                                                                vA1 = 1
                                                            End If
                                                        End If
                                                        If vA1 = 0 Then
                                                            If vPozic6 = vDirect4 Then
                                                                vPriz62 = vPrice4
                                                                vA1 = 1
                                                            End If
                                                        End If
                                                        If vA1 = 1 Then

                                                            If Not (f2.fAdvantage_prize_4Z(vPriz62)) Then


                                                                vB1 = 0
                                                                If vB1 = 0 Then
                                                                    If vLen3 = vPrice6 Then
                                                                        vPriz31 = vLen4
                                                                        vPriz32 = vDirect6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen4 = vPrice6 Then
                                                                        vPriz31 = vLen3
                                                                        vPriz32 = vDirect6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen3 = vDirect6 Then
                                                                        vPriz31 = vLen4
                                                                        vPriz32 = vPrice6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 0 Then
                                                                    If vLen4 = vDirect6 Then
                                                                        vPriz31 = vLen3
                                                                        vPriz32 = vPrice6
                                                                        vB1 = 1
                                                                    End If
                                                                End If
                                                                If vB1 = 1 Then
                                                                    If Not (f2.fAdvantage_prize_4Z(vPriz31)) And _
                                                               Not (f2.fAdvantage_prize_4Z(vPriz32)) Then
                                                                        ' Stricter than the vReshim = 2 gate:
                                                                        ' f2.fCourseIsResolved_2 must return True both with
                                                                        ' vReshim (1) and with 2, and the same Igrok rule
                                                                        ' applies.
                                                                        If (f2.fCourseIsResolved_2(vPozic0, vReshim) And _
                                                         f2.fCourseIsResolved_2(vPozic0, 2) And _
                                                                                   (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozic0) = False Or _
                                                                     Igrok = "0")) Then


                                                                            ' Publishing here also ends the call; since branch 2
                                                                            ' returned earlier only on success, reaching this
                                                                            ' line means vReshim was 1.
                                                                            vPozicIgrok = vPozic0
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If

                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                    End If


STOP1_Streets:
                                                End If
                                            Next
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

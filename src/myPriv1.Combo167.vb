' Searches integer tables for a cell that passes a chain of linked checks. On the first success it
' writes that cell to vPozicIgrok, sets vFlag3 to 1 and returns at once. In each two-dimensional
' table, column 0 holds a cell key. A matching row passes its other columns down as keys or
' excluded cells for the next nested scan: 24 → 27 → 15 → 31 → 24 in fCombo167, and 37 → 27 → 24 →
' 24 → 4 in fProtection_Mass37_Type1_3Z_3_And_3_Igrok. Both methods read the same class-level
' tables, row counts and output fields, and neither ever clears vFlag3, so a 1 left by an earlier
' call survives a search that finds nothing.
Partial Public Class myPriv1
    ''' <summary>
    ''' n chooses the table family. With 2, the Igrok tables are scanned and cells are screened by
    ''' f2.fAdvantage_loss. With 1, the Protivnik tables are scanned and screened by
    ''' f2.fAdvantage_prize_4Z. Any other n falls through both If blocks and returns without
    ''' touching vPozicIgrok or vFlag3. n is also forwarded to f2.fCourseIsResolved_2 in the final
    ''' gate of each branch.
    ''' </summary>
    Private Sub fCombo167(ByVal n As Integer)
        Dim vNewPoziciaActiveIgrok As Integer
        Dim vNewPoziciaActiveProtivnik As Integer
        ' vCheck1, vCheck2 and vCheck3 act as first-match latches. Each is reset to 0 before its
        ' chain, and the first branch whose test holds sets it to 1, so the remaining branches of
        ' that chain are skipped and earlier branches take priority on ties.
        Dim vCheck1 As Integer
        Dim vCheck2 As Integer
        Dim vCheck3 As Integer
        Dim voPozicIgrok24 As Integer
        Dim voPozicIgrok24_2 As Integer
        Dim voPozicIgrok24_a2 As Integer
        Dim voPozicIgrok24_a3 As Integer
        Dim voPozicIgrok24_a4 As Integer
        Dim vNewPozicIgrok24 As Integer
        Dim voPozicIgrok27 As Integer
        Dim voPozicIgrok27_f4 As Integer
        Dim voPozicIgrok27_e4 As Integer
        Dim voPozicIgrok27_f3 As Integer
        Dim voPozicIgrok27_e3 As Integer
        Dim voPozicIgrok15 As Integer
        Dim voPozicIgrok15_e4 As Integer
        Dim voPozicIgrok15_d4 As Integer
        Dim voPozicIgrok15_e9 As Integer
        Dim voPozicIgrok15_d9 As Integer
        Dim vvPozicIgrok15 As Integer
        Dim voPozicIgrok31 As Integer
        Dim voPozicIgrok31_e5 As Integer
        Dim voPozicIgrok31_d5 As Integer
        Dim voPozicIgrok31_e7 As Integer
        Dim voPozicIgrok31_d7 As Integer
        Dim voPozicIgrok24_4 As Integer
        Dim voPozicIgrok24_b2 As Integer
        Dim voPozicIgrok24_b3 As Integer
        Dim voPozicIgrok24_d4 As Integer
        Dim voPozicIgrok24_e4 As Integer
        Dim voPozicIgrok24_d5 As Integer
        ' Receives whichever of the 27 row's column 1/2 cells was not used as the key of the
        ' current vPozicIgrok31 row.
        Dim fNewPozic_Jampy23_K4_3 As Integer
        Dim voPozicIgrok31_f3 As Integer
        Dim voPozicIgrok31_f4 As Integer
        Dim voPozicIgrok31_f5 As Integer
        Dim voPozicIgrok24_f5 As Integer
        Dim voPozicProtivnik24 As Integer
        Dim voPozicProtivnik24_2 As Integer
        Dim voPozicProtivnik24_a2 As Integer
        Dim voPozicProtivnik24_a3 As Integer
        Dim voPozicProtivnik24_a4 As Integer
        Dim vNewPozicProtivnik24 As Integer
        Dim voPozicProtivnik27 As Integer
        Dim voPozicProtivnik27_f4 As Integer
        Dim voPozicProtivnik27_e4 As Integer
        Dim voPozicProtivnik27_f3 As Integer
        Dim voPozicProtivnik27_e3 As Integer
        Dim voPozicProtivnik15 As Integer
        Dim voPozicProtivnik15_e4 As Integer
        Dim voPozicProtivnik15_d4 As Integer
        Dim voPozicProtivnik15_e9 As Integer
        Dim voPozicProtivnik15_d9 As Integer
        Dim vvPozicProtivnik15 As Integer
        Dim voPozicProtivnik31 As Integer
        Dim voPozicProtivnik31_e5 As Integer
        Dim voPozicProtivnik31_d5 As Integer
        Dim voPozicProtivnik31_e7 As Integer
        Dim voPozicProtivnik31_d7 As Integer
        Dim voPozicProtivnik24_5 As Integer
        Dim voPozicProtivnik24_b2 As Integer
        Dim voPozicProtivnik24_b3 As Integer
        Dim voPozicProtivnik24_d4 As Integer
        Dim voPozicProtivnik24_e4 As Integer
        Dim voPozicProtivnik24_d5 As Integer
        Dim fNewPozicProtivnik23_K4_2 As Integer
        Dim voPozicProtivnik31_f3 As Integer
        Dim voPozicProtivnik31_f4 As Integer
        Dim voPozicProtivnik31_f5 As Integer
        Dim voPozicProtivnik24_f5 As Integer
        ' A five-level nested search. Every level must find a matching row for the chain to reach
        ' the final gate, and the first full success ends the method. So when several cells
        ' qualify, row order in the tables decides which one is chosen.
        If n = 2 Then
            ' Outer scan over vPozicIgrok24. A count of 0 gives the range 0 To -1, which runs no
            ' iterations, so nothing is chosen.
            For vvIndexOldPozicIgrok24 = 0 To vNumPozicIgrok24 - 1
                ' Column 0 is the candidate cell finally written to vPozicIgrok. Columns 1, 4 and
                ' 5 are screened just below. Columns 2 and 3 form a pair that later rows must not
                ' repeat in either order.
                voPozicIgrok24 = vPozicIgrok24(vvIndexOldPozicIgrok24, 1)
                voPozicIgrok24_2 = vPozicIgrok24(vvIndexOldPozicIgrok24, 4)
                voPozicIgrok24_a2 = vPozicIgrok24(vvIndexOldPozicIgrok24, 5)
                voPozicIgrok24_a3 = vPozicIgrok24(vvIndexOldPozicIgrok24, 2)
                voPozicIgrok24_a4 = vPozicIgrok24(vvIndexOldPozicIgrok24, 3)
                vNewPozicIgrok24 = vPozicIgrok24(vvIndexOldPozicIgrok24, 0)
                ' All three cells must make f2.fAdvantage_loss return False. VB's And does not
                ' short-circuit, so all three calls run even after one of them has returned True.
                If Not f2.fAdvantage_loss(voPozicIgrok24) And Not f2.fAdvantage_loss(voPozicIgrok24_2) And Not f2.fAdvantage_loss(voPozicIgrok24_a2) Then
                    ' Looks for vPozicIgrok27 rows keyed by the same candidate cell. If more than
                    ' one row carries that key, each is tried in table order.
                    For vvIndexOldPozicIgrok27 = 0 To vNumPozicIgrok27 - 1
                        ' vNewPoziciaActiveIgrok is reused as the scratch key at every level. Each
                        ' level reads it only right after assigning it within the same iteration,
                        ' so the inner loops overwriting it does no harm here.
                        vNewPoziciaActiveIgrok = vPozicIgrok27(vvIndexOldPozicIgrok27, 0)
                        If vNewPoziciaActiveIgrok = vNewPozicIgrok24 Then
                            voPozicIgrok27 = vPozicIgrok27(vvIndexOldPozicIgrok27, 0)
                            ' Columns 1 and 2 are the two cells that may key a vPozicIgrok31 row.
                            ' Columns 3 and 4 form a pair compared against the outer 24 row's
                            ' pair.
                            voPozicIgrok27_f4 = vPozicIgrok27(vvIndexOldPozicIgrok27, 1)
                            voPozicIgrok27_e4 = vPozicIgrok27(vvIndexOldPozicIgrok27, 2)
                            voPozicIgrok27_f3 = vPozicIgrok27(vvIndexOldPozicIgrok27, 3)
                            voPozicIgrok27_e3 = vPozicIgrok27(vvIndexOldPozicIgrok27, 4)
                            ' Rejects the row when its 3/4 pair equals the 24 row's 2/3 pair in
                            ' either order. And binds tighter than Or, so this reads (f3=a3 And
                            ' e3=a4) Or (f3=a4 And e3=a3). Example: a3=5, a4=9 with f3=9, e3=5
                            ' matches the second half, so the row is skipped.
                            If Not (voPozicIgrok27_f3 = voPozicIgrok24_a3 And voPozicIgrok27_e3 = voPozicIgrok24_a4 Or voPozicIgrok27_f3 = voPozicIgrok24_a4 And voPozicIgrok27_e3 = voPozicIgrok24_a3) Then
                                If True Then
                                    ' Scans vPozicIgrok15 rows keyed by the same candidate cell.
                                    ' Each matching row is tried against everything found so far.
                                    For vvIndexOldPozicIgrok15 = 0 To vNumPozicIgrok15 - 1
                                        vNewPoziciaActiveIgrok = vPozicIgrok15(vvIndexOldPozicIgrok15, 0)
                                        If vNewPoziciaActiveIgrok = vNewPozicIgrok24 Then
                                            voPozicIgrok15 = vPozicIgrok15(vvIndexOldPozicIgrok15, 0)
                                            ' Columns 1 and 2 form a pair that is later matched
                                            ' against the leftover 31 cells. Column 3 is a single
                                            ' cell kept apart from earlier pairs. Columns 6 and 7
                                            ' are screened by f2.fAdvantage_loss.
                                            voPozicIgrok15_e4 = vPozicIgrok15(vvIndexOldPozicIgrok15, 1)
                                            voPozicIgrok15_d4 = vPozicIgrok15(vvIndexOldPozicIgrok15, 2)
                                            voPozicIgrok15_e9 = vPozicIgrok15(vvIndexOldPozicIgrok15, 6)
                                            voPozicIgrok15_d9 = vPozicIgrok15(vvIndexOldPozicIgrok15, 7)
                                            vvPozicIgrok15 = vPozicIgrok15(vvIndexOldPozicIgrok15, 3)
                                            ' Not binds looser than =, so each Not x = y means x
                                            ' <> y. The column-3 cell must differ from all four
                                            ' cells of the 24 and 27 pairs, and both the column-6
                                            ' and column-7 cells must make f2.fAdvantage_loss
                                            ' return False.
                                            If Not vvPozicIgrok15 = voPozicIgrok24_a3 And Not vvPozicIgrok15 = voPozicIgrok24_a4 And Not vvPozicIgrok15 = voPozicIgrok27_f3 And Not vvPozicIgrok15 = voPozicIgrok27_e3 And Not f2.fAdvantage_loss(voPozicIgrok15_e9) And Not f2.fAdvantage_loss(voPozicIgrok15_d9) Then
                                                ' Scans vPozicIgrok31 rows whose key is either of
                                                ' the 27 row's column 1/2 cells.
                                                For vvIndexOldPozicIgrok31 = 0 To vNumPozicIgrok31 - 1
                                                    vNewPoziciaActiveIgrok = vPozicIgrok31(vvIndexOldPozicIgrok31, 0)
                                                    If vNewPoziciaActiveIgrok = voPozicIgrok27_f4 OrElse vNewPoziciaActiveIgrok = voPozicIgrok27_e4 Then
                                                        voPozicIgrok31 = vPozicIgrok31(vvIndexOldPozicIgrok31, 0)
                                                        ' Columns 1, 2 and 3 are three cells, any one of
                                                        ' which may key a second vPozicIgrok24 row. Column 4
                                                        ' is a single cell that is kept out of the later
                                                        ' pairs.
                                                        voPozicIgrok31_e5 = vPozicIgrok31(vvIndexOldPozicIgrok31, 1)
                                                        voPozicIgrok31_d5 = vPozicIgrok31(vvIndexOldPozicIgrok31, 2)
                                                        voPozicIgrok31_e7 = vPozicIgrok31(vvIndexOldPozicIgrok31, 3)
                                                        voPozicIgrok31_d7 = vPozicIgrok31(vvIndexOldPozicIgrok31, 4)
                                                        ' Column 4 of the 31 row must not repeat either cell
                                                        ' of the 27 row's 3/4 pair or the 15 row's column-3
                                                        ' cell.
                                                        If Not (voPozicIgrok31_d7 = voPozicIgrok27_f3 Or voPozicIgrok31_d7 = voPozicIgrok27_e3 Or voPozicIgrok31_d7 = vvPozicIgrok15) Then
                                                            ' Keeps whichever 27 cell did not key this 31 row.
                                                            ' The test on the enclosing If guarantees one branch
                                                            ' fires; if the two cells are equal, the first
                                                            ' branch wins. Example: key 12 with f4=12 and e4=19
                                                            ' leaves 19 in fNewPozic_Jampy23_K4_3.
                                                            vCheck1 = 0
                                                            If vCheck1 = 0 Then
                                                                If vNewPoziciaActiveIgrok = voPozicIgrok27_f4 Then
                                                                    fNewPozic_Jampy23_K4_3 = voPozicIgrok27_e4
                                                                    vCheck1 = 1
                                                                End If
                                                            End If
                                                            If vCheck1 = 0 Then
                                                                If vNewPoziciaActiveIgrok = voPozicIgrok27_e4 Then
                                                                    fNewPozic_Jampy23_K4_3 = voPozicIgrok27_f4
                                                                    vCheck1 = 1
                                                                End If
                                                            End If
                                                            If vCheck1 = 1 Then
                                                                ' The 27 cell left unused must also make
                                                                ' f2.fAdvantage_loss return False before the second
                                                                ' 24 scan begins.
                                                                If Not f2.fAdvantage_loss(fNewPozic_Jampy23_K4_3) Then
                                                                    ' A second, independent pass over vPozicIgrok24 with
                                                                    ' its own index. It looks for rows keyed by any of
                                                                    ' the three 31 cells, while the outer 24 row's
                                                                    ' values stay fixed in the voPozicIgrok24 variables.
                                                                    For vvIndexOldPozicIgrok24_2 = 0 To vNumPozicIgrok24 - 1
                                                                        vNewPoziciaActiveIgrok = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 0)
                                                                        If vNewPoziciaActiveIgrok = voPozicIgrok31_e5 OrElse vNewPoziciaActiveIgrok = voPozicIgrok31_d5 OrElse vNewPoziciaActiveIgrok = voPozicIgrok31_e7 Then
                                                                            ' Same column layout as the outer 24 row. Columns 1,
                                                                            ' 4 and 5 are screened, and columns 2 and 3 form a
                                                                            ' pair checked against the pairs found earlier.
                                                                            voPozicIgrok24_4 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 1)
                                                                            voPozicIgrok24_b2 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 4)
                                                                            voPozicIgrok24_b3 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 5)
                                                                            voPozicIgrok24_d4 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 2)
                                                                            voPozicIgrok24_e4 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 3)
                                                                            voPozicIgrok24_d5 = vPozicIgrok24(vvIndexOldPozicIgrok24_2, 0)
                                                                            ' Rejects this row if its 2/3 pair equals, in either
                                                                            ' order, the outer 24 row's 2/3 pair or the 27 row's
                                                                            ' 3/4 pair. Each pair is grouped by And before the
                                                                            ' Or terms are combined.
                                                                            If Not (voPozicIgrok24_d4 = voPozicIgrok24_a3 And voPozicIgrok24_e4 = voPozicIgrok24_a4 Or voPozicIgrok24_d4 = voPozicIgrok24_a4 And voPozicIgrok24_e4 = voPozicIgrok24_a3 Or voPozicIgrok24_d4 = voPozicIgrok27_f3 And voPozicIgrok24_e4 = voPozicIgrok27_e3 Or voPozicIgrok24_d4 = voPozicIgrok27_e3 And voPozicIgrok24_e4 = voPozicIgrok27_f3 Or voPozicIgrok24_d4 = voPozicIgrok27_f3 And voPozicIgrok24_e4 = voPozicIgrok27_e3 Or voPozicIgrok24_d4 = voPozicIgrok27_e3 And voPozicIgrok24_e4 = voPozicIgrok27_f3) Then
                                                                                ' Neither pair cell may equal the 15 row's column-3
                                                                                ' cell or the 31 row's column-4 cell. Columns 1, 4
                                                                                ' and 5 must all make f2.fAdvantage_loss return
                                                                                ' False, and every operand is evaluated because And
                                                                                ' does not short-circuit.
                                                                                If Not voPozicIgrok24_d4 = vvPozicIgrok15 And Not voPozicIgrok24_e4 = vvPozicIgrok15 And Not voPozicIgrok24_d4 = voPozicIgrok31_d7 And Not voPozicIgrok24_e4 = voPozicIgrok31_d7 And Not f2.fAdvantage_loss(voPozicIgrok24_4) And Not f2.fAdvantage_loss(voPozicIgrok24_b2) And Not f2.fAdvantage_loss(voPozicIgrok24_b3) Then
                                                                                    ' Stores the two 31 cells that did not key this row
                                                                                    ' in voPozicIgrok31_f3 and voPozicIgrok31_f4, in the
                                                                                    ' order shown. The key matched one of the three at
                                                                                    ' the test on the enclosing If, so one branch always
                                                                                    ' fires. Example: e5=10, d5=14, e7=17 with key 14
                                                                                    ' gives f3=10 and f4=17.
                                                                                    vCheck2 = 0
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveIgrok = voPozicIgrok31_e5 Then
                                                                                            voPozicIgrok31_f3 = voPozicIgrok31_d5
                                                                                            voPozicIgrok31_f4 = voPozicIgrok31_e7
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveIgrok = voPozicIgrok31_d5 Then
                                                                                            voPozicIgrok31_f3 = voPozicIgrok31_e5
                                                                                            voPozicIgrok31_f4 = voPozicIgrok31_e7
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveIgrok = voPozicIgrok31_e7 Then
                                                                                            voPozicIgrok31_f3 = voPozicIgrok31_e5
                                                                                            voPozicIgrok31_f4 = voPozicIgrok31_d5
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 1 Then
                                                                                        If True Then
                                                                                            ' Matches one leftover 31 cell against either cell
                                                                                            ' of the 15 row's 1/2 pair, trying f3 before f4 and
                                                                                            ' column 1 before column 2. The 15 partner goes to
                                                                                            ' voPozicIgrok31_f5 and the other leftover to
                                                                                            ' voPozicIgrok24_f5. Example: f3=10, f4=17, e4=17,
                                                                                            ' d4=22: the first two tests miss, the third hits,
                                                                                            ' giving f5=22 and 24_f5=10. With no match, vCheck3
                                                                                            ' stays 0 and the row is dropped.
                                                                                            vCheck3 = 0
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicIgrok31_f3 = voPozicIgrok15_e4 Then
                                                                                                    voPozicIgrok31_f5 = voPozicIgrok15_d4
                                                                                                    voPozicIgrok24_f5 = voPozicIgrok31_f4
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicIgrok31_f3 = voPozicIgrok15_d4 Then
                                                                                                    voPozicIgrok31_f5 = voPozicIgrok15_e4
                                                                                                    voPozicIgrok24_f5 = voPozicIgrok31_f4
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicIgrok31_f4 = voPozicIgrok15_e4 Then
                                                                                                    voPozicIgrok31_f5 = voPozicIgrok15_d4
                                                                                                    voPozicIgrok24_f5 = voPozicIgrok31_f3
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicIgrok31_f4 = voPozicIgrok15_d4 Then
                                                                                                    voPozicIgrok31_f5 = voPozicIgrok15_e4
                                                                                                    voPozicIgrok24_f5 = voPozicIgrok31_f3
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 1 Then
                                                                                                ' Both cells produced by the pairing step must make
                                                                                                ' f2.fAdvantage_loss return False.
                                                                                                If Not f2.fAdvantage_loss(voPozicIgrok31_f5) And Not f2.fAdvantage_loss(voPozicIgrok24_f5) Then
                                                                                                    ' Final gate: f2.fCourseIsResolved_2 must accept the
                                                                                                    ' candidate for n. With Igrok "+",
                                                                                                    ' f2.fCheck_DangerousCagesAtDagger must also return
                                                                                                    ' False; with "0" that test is ignored; any other
                                                                                                    ' Igrok value fails the gate. None of these
                                                                                                    ' operators short-circuit, so every call here runs
                                                                                                    ' whatever Igrok holds.
                                                                                                    If f2.fCourseIsResolved_2(vNewPozicIgrok24, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vNewPozicIgrok24) Or Igrok = "0") Then
                                                                                                        ' The first success wins. The outer 24 row's
                                                                                                        ' column-0 cell becomes vPozicIgrok, vFlag3 is
                                                                                                        ' raised, and Exit Sub leaves every open loop, so no
                                                                                                        ' later row is examined.
                                                                                                        vPozicIgrok = vNewPozicIgrok24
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
            Next
        End If
        ' n = 1 mirrors the n = 2 search step for step on the Protivnik tables, using
        ' f2.fAdvantage_prize_4Z wherever that branch uses f2.fAdvantage_loss. Column meanings,
        ' pair rules and the first-hit exit are the same.
        If n = 1 Then
            ' Outer scan over vPozicProtivnik24. A count of 0 skips this branch entirely.
            For vvIndexOldPozicProtivnik24 = 0 To vNumPozicProtivnik24 - 1
                voPozicProtivnik24 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 1)
                voPozicProtivnik24_2 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 4)
                voPozicProtivnik24_a2 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 5)
                voPozicProtivnik24_a3 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 2)
                voPozicProtivnik24_a4 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 3)
                vNewPozicProtivnik24 = vPozicProtivnik24(vvIndexOldPozicProtivnik24, 0)
                ' Columns 1, 4 and 5 of the outer row must all make f2.fAdvantage_prize_4Z return
                ' False; all three calls run.
                If Not f2.fAdvantage_prize_4Z(voPozicProtivnik24) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_2) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_a2) Then
                    For vvIndexOldPozicProtivnik27 = 0 To vNumPozicProtivnik27 - 1
                        vNewPoziciaActiveProtivnik = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 0)
                        ' Only 27 rows keyed by the outer candidate cell continue.
                        If vNewPoziciaActiveProtivnik = vNewPozicProtivnik24 Then
                            voPozicProtivnik27 = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 0)
                            voPozicProtivnik27_f4 = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 1)
                            voPozicProtivnik27_e4 = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 2)
                            voPozicProtivnik27_f3 = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 3)
                            voPozicProtivnik27_e3 = vPozicProtivnik27(vvIndexOldPozicProtivnik27, 4)
                            ' Rejects the 27 row when its 3/4 pair equals the 24 row's 2/3 pair in
                            ' either order, grouped as (And) Or (And).
                            If Not (voPozicProtivnik27_f3 = voPozicProtivnik24_a3 And voPozicProtivnik27_e3 = voPozicProtivnik24_a4 Or voPozicProtivnik27_f3 = voPozicProtivnik24_a4 And voPozicProtivnik27_e3 = voPozicProtivnik24_a3) Then
                                If True Then
                                    For vvIndexOldPozicProtivnik15 = 0 To vNumPozicProtivnik15 - 1
                                        vNewPoziciaActiveProtivnik = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 0)
                                        If vNewPoziciaActiveProtivnik = vNewPozicProtivnik24 Then
                                            voPozicProtivnik15 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 0)
                                            voPozicProtivnik15_e4 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 1)
                                            voPozicProtivnik15_d4 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 2)
                                            voPozicProtivnik15_e9 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 6)
                                            voPozicProtivnik15_d9 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 7)
                                            vvPozicProtivnik15 = vPozicProtivnik15(vvIndexOldPozicProtivnik15, 3)
                                            ' The 15 row's column-3 cell must differ from all four
                                            ' earlier pair cells, and its column-6 and column-7
                                            ' cells must make f2.fAdvantage_prize_4Z return False.
                                            If Not vvPozicProtivnik15 = voPozicProtivnik24_a3 And Not vvPozicProtivnik15 = voPozicProtivnik24_a4 And Not vvPozicProtivnik15 = voPozicProtivnik27_f3 And Not vvPozicProtivnik15 = voPozicProtivnik27_e3 And Not f2.fAdvantage_prize_4Z(voPozicProtivnik15_e9) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik15_d9) Then
                                                For vvIndexOldPozicProtivnik31 = 0 To vNumPozicProtivnik31 - 1
                                                    vNewPoziciaActiveProtivnik = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 0)
                                                    ' The 31 row must be keyed by one of the two 27
                                                    ' cells.
                                                    If vNewPoziciaActiveProtivnik = voPozicProtivnik27_f4 OrElse vNewPoziciaActiveProtivnik = voPozicProtivnik27_e4 Then
                                                        voPozicProtivnik31 = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 0)
                                                        voPozicProtivnik31_e5 = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 1)
                                                        voPozicProtivnik31_d5 = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 2)
                                                        voPozicProtivnik31_e7 = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 3)
                                                        voPozicProtivnik31_d7 = vPozicProtivnik31(vvIndexOldPozicProtivnik31, 4)
                                                        ' The 31 row's column-4 cell may not repeat the 27
                                                        ' row's 3/4 cells or the 15 row's column-3 cell.
                                                        If Not (voPozicProtivnik31_d7 = voPozicProtivnik27_f3 Or voPozicProtivnik31_d7 = voPozicProtivnik27_e3 Or voPozicProtivnik31_d7 = vvPozicProtivnik15) Then
                                                            ' Keeps the 27 cell that did not key the 31 row; on
                                                            ' equal cells the first branch wins, and one branch
                                                            ' always fires.
                                                            vCheck1 = 0
                                                            If vCheck1 = 0 Then
                                                                If vNewPoziciaActiveProtivnik = voPozicProtivnik27_f4 Then
                                                                    fNewPozicProtivnik23_K4_2 = voPozicProtivnik27_e4
                                                                    vCheck1 = 1
                                                                End If
                                                            End If
                                                            If vCheck1 = 0 Then
                                                                If vNewPoziciaActiveProtivnik = voPozicProtivnik27_e4 Then
                                                                    fNewPozicProtivnik23_K4_2 = voPozicProtivnik27_f4
                                                                    vCheck1 = 1
                                                                End If
                                                            End If
                                                            If vCheck1 = 1 Then
                                                                ' The unused 27 cell must make
                                                                ' f2.fAdvantage_prize_4Z return False.
                                                                If Not f2.fAdvantage_prize_4Z(fNewPozicProtivnik23_K4_2) Then
                                                                    ' Second independent pass over vPozicProtivnik24,
                                                                    ' for rows keyed by any of the three 31 cells.
                                                                    For vvIndexOldPozicProtivnik24_2 = 0 To vNumPozicProtivnik24 - 1
                                                                        vNewPoziciaActiveProtivnik = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 0)
                                                                        If vNewPoziciaActiveProtivnik = voPozicProtivnik31_e5 OrElse vNewPoziciaActiveProtivnik = voPozicProtivnik31_d5 OrElse vNewPoziciaActiveProtivnik = voPozicProtivnik31_e7 Then
                                                                            voPozicProtivnik24_5 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 1)
                                                                            voPozicProtivnik24_b2 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 4)
                                                                            voPozicProtivnik24_b3 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 5)
                                                                            voPozicProtivnik24_d4 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 2)
                                                                            voPozicProtivnik24_e4 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 3)
                                                                            voPozicProtivnik24_d5 = vPozicProtivnik24(vvIndexOldPozicProtivnik24_2, 0)
                                                                            ' Rejects this row if its 2/3 pair equals the outer
                                                                            ' 24 pair or the 27 row's 3/4 pair in either order.
                                                                            If Not (voPozicProtivnik24_d4 = voPozicProtivnik24_a3 And voPozicProtivnik24_e4 = voPozicProtivnik24_a4 Or voPozicProtivnik24_d4 = voPozicProtivnik24_a4 And voPozicProtivnik24_e4 = voPozicProtivnik24_a3 Or voPozicProtivnik24_d4 = voPozicProtivnik27_f3 And voPozicProtivnik24_e4 = voPozicProtivnik27_e3 Or voPozicProtivnik24_d4 = voPozicProtivnik27_e3 And voPozicProtivnik24_e4 = voPozicProtivnik27_f3 Or voPozicProtivnik24_d4 = voPozicProtivnik27_f3 And voPozicProtivnik24_e4 = voPozicProtivnik27_e3 Or voPozicProtivnik24_d4 = voPozicProtivnik27_e3 And voPozicProtivnik24_e4 = voPozicProtivnik27_f3) Then
                                                                                ' Pair cells must avoid the 15 row's column-3 cell
                                                                                ' and the 31 row's column-4 cell, and columns 1, 4
                                                                                ' and 5 must make f2.fAdvantage_prize_4Z return
                                                                                ' False.
                                                                                If Not voPozicProtivnik24_d4 = vvPozicProtivnik15 And Not voPozicProtivnik24_e4 = vvPozicProtivnik15 And Not voPozicProtivnik24_d4 = voPozicProtivnik31_d7 And Not voPozicProtivnik24_e4 = voPozicProtivnik31_d7 And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_5) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_b2) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_b3) Then
                                                                                    ' Keeps the two 31 cells other than this row's key,
                                                                                    ' in the same order as the n = 2 branch.
                                                                                    vCheck2 = 0
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveProtivnik = voPozicProtivnik31_e5 Then
                                                                                            voPozicProtivnik31_f3 = voPozicProtivnik31_d5
                                                                                            voPozicProtivnik31_f4 = voPozicProtivnik31_e7
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveProtivnik = voPozicProtivnik31_d5 Then
                                                                                            voPozicProtivnik31_f3 = voPozicProtivnik31_e5
                                                                                            voPozicProtivnik31_f4 = voPozicProtivnik31_e7
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 0 Then
                                                                                        If vNewPoziciaActiveProtivnik = voPozicProtivnik31_e7 Then
                                                                                            voPozicProtivnik31_f3 = voPozicProtivnik31_e5
                                                                                            voPozicProtivnik31_f4 = voPozicProtivnik31_d5
                                                                                            vCheck2 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vCheck2 = 1 Then
                                                                                        If True Then
                                                                                            ' Pairs a leftover 31 cell with a 15 pair cell in
                                                                                            ' the same priority order as the n = 2 branch,
                                                                                            ' setting voPozicProtivnik31_f5 and
                                                                                            ' voPozicProtivnik24_f5. If nothing matches, the row
                                                                                            ' is dropped.
                                                                                            vCheck3 = 0
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicProtivnik31_f3 = voPozicProtivnik15_e4 Then
                                                                                                    voPozicProtivnik31_f5 = voPozicProtivnik15_d4
                                                                                                    voPozicProtivnik24_f5 = voPozicProtivnik31_f4
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicProtivnik31_f3 = voPozicProtivnik15_d4 Then
                                                                                                    voPozicProtivnik31_f5 = voPozicProtivnik15_e4
                                                                                                    voPozicProtivnik24_f5 = voPozicProtivnik31_f4
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicProtivnik31_f4 = voPozicProtivnik15_e4 Then
                                                                                                    voPozicProtivnik31_f5 = voPozicProtivnik15_d4
                                                                                                    voPozicProtivnik24_f5 = voPozicProtivnik31_f3
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 0 Then
                                                                                                If voPozicProtivnik31_f4 = voPozicProtivnik15_d4 Then
                                                                                                    voPozicProtivnik31_f5 = voPozicProtivnik15_e4
                                                                                                    voPozicProtivnik24_f5 = voPozicProtivnik31_f3
                                                                                                    vCheck3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vCheck3 = 1 Then
                                                                                                ' Both paired cells must make f2.fAdvantage_prize_4Z
                                                                                                ' return False.
                                                                                                If Not f2.fAdvantage_prize_4Z(voPozicProtivnik31_f5) And Not f2.fAdvantage_prize_4Z(voPozicProtivnik24_f5) Then
                                                                                                    ' Unlike the n = 2 gate, f2.fCourseIsResolved_2 must
                                                                                                    ' accept the candidate both for n (here 1) and for
                                                                                                    ' 2. The Igrok rule is the same as in that branch.
                                                                                                    If f2.fCourseIsResolved_2(vNewPozicProtivnik24, n) And f2.fCourseIsResolved_2(vNewPozicProtivnik24, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vNewPozicProtivnik24) Or Igrok = "0") Then
                                                                                                        ' The Protivnik candidate is written to vPozicIgrok,
                                                                                                        ' the same field the n = 2 branch sets, and the
                                                                                                        ' method returns at once with vFlag3 raised.
                                                                                                        vPozicIgrok = vNewPozicProtivnik24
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
            Next
        End If
    End Sub
    ''' <summary>
    ''' Looks for a cell listed in vPozicProtivnik37 with column-1 value 1. That cell must also key
    ''' a vPozicIgrok27 row and a vPozicIgrok24 row, pass the f2 screens, and appear in the
    ''' vPozicProtivnik4 list. The first such cell goes to vPozicIgrok with vFlag3 = 1. When no cell
    ''' qualifies, both fields keep their old values.
    ''' </summary>
    Private Sub fProtection_Mass37_Type1_3Z_3_And_3_Igrok()
        Dim voPozicProtivnikCage37 As Integer
        Dim voPozicProtivnikCage14 As Integer
        Dim vNewPoziciaActiveIgrok As Integer
        Dim voPozicIgrok27 As Integer
        Dim voPozicIgrok27_f4 As Integer
        Dim voPozicIgrok27_e4 As Integer
        Dim voPozicIgrok27_f3 As Integer
        Dim voPozicIgrok27_e3 As Integer
        Dim voPozicIgrok24 As Integer
        Dim voPozicIgrok24_4 As Integer
        Dim voPozicIgrok24_2 As Integer
        Dim voPozicIgrok24_a2 As Integer
        Dim voPozicIgrok24_a3 As Integer
        Dim voPozicIgrok24_a4 As Integer
        Dim vvPozicIgrok24 As Integer
        Dim voPozicIgrok24_f4 As Integer
        Dim voPozicIgrok24_f6 As Integer
        Dim voPozicIgrok24_f5 As Integer
        Dim voPozicIgrok24_f7 As Integer
        Dim voPozicIgrok24_f3 As Integer
        Dim vvPozicIgrok24_f4 As Integer
        Dim vCheck1 As Integer
        Dim vNewPozicIgrok27_f3 As Integer
        Dim voPozicProtivnikCage4 As Integer
        ' The search runs only while vNumPozicProtivnik30 is 0; any other count returns
        ' immediately with no fields changed.
        If vNumPozicProtivnik30 = 0 Then
            For vvIndexOldPozicProtivnikCage37 = 0 To vNumPozicProtivnik37 - 1
                ' Column 0 of a 37 row is the cell under test; column 1 chooses the Select Case
                ' branch.
                voPozicProtivnikCage37 = vPozicProtivnik37(vvIndexOldPozicProtivnikCage37, 0)
                voPozicProtivnikCage14 = vPozicProtivnik37(vvIndexOldPozicProtivnikCage37, 1)
                ' Only column-1 value 1 has a Case, so rows with any other value are passed over.
                Select Case voPozicProtivnikCage14
                    Case Is = 1
                        For vvIndexOldPozicIgrok27 = 0 To vNumPozicIgrok27 - 1
                            voPozicIgrok27 = vPozicIgrok27(vvIndexOldPozicIgrok27, 0)
                            ' Finds each 27 row keyed by the 37 cell; its column 1/2 cells key the
                            ' second 24 pass below.
                            If voPozicIgrok27 = voPozicProtivnikCage37 Then
                                voPozicIgrok27 = vPozicIgrok27(vvIndexOldPozicIgrok27, 0)
                                voPozicIgrok27_f4 = vPozicIgrok27(vvIndexOldPozicIgrok27, 1)
                                voPozicIgrok27_e4 = vPozicIgrok27(vvIndexOldPozicIgrok27, 2)
                                voPozicIgrok27_f3 = vPozicIgrok27(vvIndexOldPozicIgrok27, 3)
                                voPozicIgrok27_e3 = vPozicIgrok27(vvIndexOldPozicIgrok27, 4)
                                ' Then each 24 row keyed by that same 37 cell. If more than one
                                ' row carries the key, each is tried in table order.
                                For vvIndexOldPozicIgrok24 = 0 To vNumPozicIgrok24 - 1
                                    voPozicIgrok24 = vPozicIgrok24(vvIndexOldPozicIgrok24, 0)
                                    If voPozicIgrok24 = voPozicProtivnikCage37 Then
                                        voPozicIgrok24_4 = vPozicIgrok24(vvIndexOldPozicIgrok24, 1)
                                        voPozicIgrok24_2 = vPozicIgrok24(vvIndexOldPozicIgrok24, 4)
                                        voPozicIgrok24_a2 = vPozicIgrok24(vvIndexOldPozicIgrok24, 5)
                                        voPozicIgrok24_a3 = vPozicIgrok24(vvIndexOldPozicIgrok24, 2)
                                        voPozicIgrok24_a4 = vPozicIgrok24(vvIndexOldPozicIgrok24, 3)
                                        vvPozicIgrok24 = vPozicIgrok24(vvIndexOldPozicIgrok24, 0)
                                        ' Uses f2.fAdvantage_loss_2 on columns 1, 4 and 5 of the
                                        ' 24 row. All three must return False, and all three calls
                                        ' run.
                                        If Not f2.fAdvantage_loss_2(voPozicIgrok24_4) And Not f2.fAdvantage_loss_2(voPozicIgrok24_2) And Not f2.fAdvantage_loss_2(voPozicIgrok24_a2) Then
                                            ' Second pass over vPozicIgrok24 for rows keyed by
                                            ' either of the 27 row's column 1/2 cells. Of such a
                                            ' row only column 1 feeds a test.
                                            For vvIndexOldPozicIgrok24_f4 = 0 To vNumPozicIgrok24 - 1
                                                vNewPoziciaActiveIgrok = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 0)
                                                If vNewPoziciaActiveIgrok = voPozicIgrok27_f4 OrElse vNewPoziciaActiveIgrok = voPozicIgrok27_e4 Then
                                                    voPozicIgrok24_f4 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 1)
                                                    voPozicIgrok24_f6 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 4)
                                                    voPozicIgrok24_f5 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 5)
                                                    voPozicIgrok24_f7 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 2)
                                                    voPozicIgrok24_f3 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 3)
                                                    vvPozicIgrok24_f4 = vPozicIgrok24(vvIndexOldPozicIgrok24_f4, 0)
                                                    ' Column 1 of the second 24 row must make
                                                    ' f2.fAdvantage_loss_2 return False.
                                                    If Not f2.fAdvantage_loss_2(voPozicIgrok24_f4) Then
                                                        ' The 27 cell that did not key the second 24 row
                                                        ' goes to vNewPozicIgrok27_f3. Example: key 8 with
                                                        ' f4=8 and e4=15 gives 15. One branch always fires,
                                                        ' since the key matched one of the two cells.
                                                        vCheck1 = 0
                                                        If vCheck1 = 0 Then
                                                            If vNewPoziciaActiveIgrok = voPozicIgrok27_f4 Then
                                                                vNewPozicIgrok27_f3 = voPozicIgrok27_e4
                                                                vCheck1 = 1
                                                            End If
                                                        End If
                                                        If vCheck1 = 0 Then
                                                            If vNewPoziciaActiveIgrok = voPozicIgrok27_e4 Then
                                                                vNewPozicIgrok27_f3 = voPozicIgrok27_f4
                                                                vCheck1 = 1
                                                            End If
                                                        End If
                                                        If vCheck1 = 1 Then
                                                            ' The leftover cell is screened with
                                                            ' f2.fAdvantage_loss, not the _2 variant used above.
                                                            If Not f2.fAdvantage_loss(vNewPozicIgrok27_f3) Then
                                                                ' The 37 cell itself must then be accepted by
                                                                ' f2.fCourseIsResolved_2 with 2.
                                                                If f2.fCourseIsResolved_2(voPozicProtivnikCage37, 2) Then
                                                                    ' Membership test: the 37 cell must appear among the
                                                                    ' first vNumPozicProtivnik4 entries of the
                                                                    ' one-dimensional vPozicProtivnik4 list; a count of
                                                                    ' 0 means it never does.
                                                                    For vvIndexOldPozicProtivnikCage4 = 0 To vNumPozicProtivnik4 - 1
                                                                        voPozicProtivnikCage4 = vPozicProtivnik4(vvIndexOldPozicProtivnikCage4)
                                                                        If voPozicProtivnikCage4 = voPozicProtivnikCage37 Then
                                                                            ' The first hit sets vPozicIgrok to the 37 cell,
                                                                            ' raises vFlag3 and leaves every loop, so later 37
                                                                            ' rows are never checked.
                                                                            vPozicIgrok = voPozicProtivnikCage37
                                                                            vFlag3 = 1
                                                                            Exit Sub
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
                                Next
                            End If
                        Next
                End Select
            Next
        End If
    End Sub
End Class

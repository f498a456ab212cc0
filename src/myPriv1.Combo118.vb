' Searches linked rows of two position tables and, on the first chain that passes every test,
' stores that chain's starting value kk in vPozicIgrok, sets vFlag3 to 1 and returns. With n = 2
' the chain is built from vPozicIgrok24 and vPozicIgrok15, and the values along it must make
' f2.fAdvantage_loss return False. With n = 1 the same chain is built from vPozicProtivnik24 and
' vPozicProtivnik15 under f2.fAdvantage_prize_4Z. Each link is found by scanning a table for rows
' whose column 0 equals a value taken from the previous link, giving six nested linear scans.
' Apart from the two fields written on a hit, class fields are only read, and any n other than 1
' or 2 does nothing.
Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' The result is the pair vPozicIgrok and vFlag3, written together only on a hit and left as
    ''' they were otherwise. vFlag3 = 1 after the call therefore shows a hit only if it held another
    ''' value before. The first hit in scan order wins: earlier outer rows in the 24 table take
    ''' precedence, then earlier partner, link and end rows. Reordering the tables can change which
    ''' kk is chosen.
    ''' </summary>
    Private Sub fCombo118(ByVal n As Integer)
        ' d34, d39, d28, d29, d35 and d36 index the six nested scans. d1, d2, d3, d4Z and d5 are
        ' 0/1 flags; each is reset to 0 just before a step that picks the other member of a pair,
        ' and set to 1 once that member is found.
        Dim k, m, p, pp, d2, d3, d4Z, d5, d6, d7, d8, d9, d10, d11, d12, d13, d14, d15, d16, d17, d18, d19, d20, d21, d22, d23, d24, d25, d26, d27, d28, d29, d30, d31, d32, d33, d34, d35, d36, d37, d38, d39, d40, d41, d42, d43, d44, d45, d46, d47, d48, d49, d50, d51, d52, d53, d54, d55, d56, d57, d58, d59, d60, d61, d62, d63, d64, d65, d66, d67, d68, d69, d70, d71, d72, d73 As Integer
        ' These hold fields copied from the row matched at each level. kkp is reused as the scan
        ' key in every loop. Each level must therefore derive its other-member value (kvp1, kvn1,
        ' kvn11) from kkp before entering the next loop, which overwrites kkp.
        Dim kk, m5, m6, nnn1, nnn2, nnp, kkp, mnnp, mm5, mm6, ff1, ff2, fp, ppnn, mm1, mm2, kbp1, kbp2, fp1, ppn1n1, mn1, mn2, kbn11, kbn12, ffn1, ppn2n2, mn21, mn22, kbn21, kbn22, ffn2, nkp, mp325, mp326, nnp1, nnp2, nfp, kvp1, kvn1, kvn11, cc, mmf80, d1, mkf11 As Integer

        ' n = 2 branch. The loop bounds are the row-count fields rather than array sizes, so a
        ' count of 0 runs nothing, and a count must not exceed the array's first dimension.
        If n = 2 Then
            ' Each row of vPozicIgrok24 is a possible chain start. Column 1 is the candidate kk
            ' that is stored on success, column 0 (nnp) is the key for finding partner rows, and
            ' columns 2–3 (nnn1, nnn2) and 4–5 (m5, m6) form two unordered pairs that are compared
            ' later.
            For d34 = 0 To vNumPozicIgrok24 - 1
                kk = vPozicIgrok24(d34, 1)
                m5 = vPozicIgrok24(d34, 4)
                m6 = vPozicIgrok24(d34, 5)
                nnn1 = vPozicIgrok24(d34, 2)
                nnn2 = vPozicIgrok24(d34, 3)
                nnp = vPozicIgrok24(d34, 0)

                ' A candidate that fails this test is dropped before any inner scan, which prunes
                ' every chain that would start from this row.
                If f2.fAdvantage_loss(kk) = False Then
                    ' Partner search: a second pass over the same table for rows that share the
                    ' key nnp. The outer row always matches itself here, because its column 0 is
                    ' nnp, and the next test then discards it because its columns 4–5 pair equals
                    ' itself.
                    For d39 = 0 To vNumPozicIgrok24 - 1
                        kkp = vPozicIgrok24(d39, 0)
                        If kkp = nnp Then
                            mnnp = vPozicIgrok24(d39, 1)
                            mm5 = vPozicIgrok24(d39, 4)
                            mm6 = vPozicIgrok24(d39, 5)
                            ff1 = vPozicIgrok24(d39, 2)
                            ff2 = vPozicIgrok24(d39, 3)
                            fp = vPozicIgrok24(d39, 0)

                            ' Partners whose columns 4–5 pair equals (m5, m6) in either order are
                            ' skipped, and the GoTo acts as a continue for d39. Example: m5 = 7,
                            ' m6 = 12 with mm5 = 12, mm6 = 7 is skipped, while mm5 = 12, mm6 = 9
                            ' goes on.
                            If (mm5 = m5 And mm6 = m6) Or (mm5 = m6 And mm6 = m5) Then GoTo sljedeldad39

                            ' A partner is kept only if its columns 2–3 pair equals (nnn1, nnn2)
                            ' as an unordered pair. The outer row and the partner must therefore
                            ' agree on that pair while differing on their columns 4–5 pair.
                            If (ff1 = nnn1 And ff2 = nnn2) Or (ff1 = nnn2 And ff2 = nnn1) Then

                                ' First link: rows of vPozicIgrok15 whose key equals the partner's
                                ' column 1 value mnnp. From this row, columns 1–2 (mm1, mm2) lead
                                ' to the next link and column 3 (fp1) is the first of the values
                                ' later rows must avoid. Columns 6–7 (kbp1, kbp2) are only tested,
                                ' never followed.
                                For d28 = 0 To vNumPozicIgrok15 - 1
                                    kkp = vPozicIgrok15(d28, 0)

                                    If kkp = mnnp Then
                                        ' ppnn equals mnnp, since it is read from the column just
                                        ' compared. It is used much later to pick cc out of the
                                        ' outer row's m5 and m6.
                                        ppnn = vPozicIgrok15(d28, 0)
                                        mm1 = vPozicIgrok15(d28, 1)
                                        mm2 = vPozicIgrok15(d28, 2)
                                        kbp1 = vPozicIgrok15(d28, 6)
                                        kbp2 = vPozicIgrok15(d28, 7)
                                        fp1 = vPozicIgrok15(d28, 3)

                                        ' If either columns 6–7 value fails, this link row is
                                        ' dropped, but the d28 scan still goes on to any later row
                                        ' with the same key.
                                        If f2.fAdvantage_loss(kbp1) = False And f2.fAdvantage_loss(kbp2) = False Then
                                            ' Second link: rows of vPozicIgrok15 keyed by either
                                            ' member of (mm1, mm2). Separate rows can match each
                                            ' member, and each is tried in turn, so the chain can
                                            ' continue from either end of the pair.
                                            For d29 = 0 To vNumPozicIgrok15 - 1
                                                kkp = vPozicIgrok15(d29, 0)

                                                If kkp = mm1 Or kkp = mm2 Then
                                                    ppn1n1 = vPozicIgrok15(d29, 0)
                                                    mn1 = vPozicIgrok15(d29, 1)
                                                    mn2 = vPozicIgrok15(d29, 2)
                                                    kbn11 = vPozicIgrok15(d29, 6)
                                                    kbn12 = vPozicIgrok15(d29, 7)
                                                    ffn1 = vPozicIgrok15(d29, 3)


                                                    ' The second link's column 3 value must differ from
                                                    ' the first link's. Together with the test at the
                                                    ' third link, this keeps fp1, ffn1 and ffn2 pairwise
                                                    ' distinct.
                                                    If (ffn1 <> fp1) Then


                                                        ' Picks kvp1, the member of (mm1, mm2) that this
                                                        ' row's key did not match. Because the row was
                                                        ' selected for matching one of them, d1 always ends
                                                        ' at 1 here, and if mm1 = mm2 both branches give the
                                                        ' same value. Example: mm1 = 3, mm2 = 9 and kkp = 9
                                                        ' gives kvp1 = 3.
                                                        d1 = 0

                                                        If d1 = 0 Then
                                                            If kkp = mm1 Then
                                                                kvp1 = mm2
                                                                d1 = 1
                                                            End If
                                                        End If
                                                        If d1 = 0 Then
                                                            If kkp = mm2 Then
                                                                kvp1 = mm1
                                                                d1 = 1
                                                            End If
                                                        End If

                                                        If d1 = 1 Then
                                                            ' Only the unmatched member is tested here; the
                                                            ' matched member serves as the key of the second
                                                            ' link row and is not passed to this test.
                                                            If f2.fAdvantage_loss(kvp1) = False Then

                                                                ' Third link: rows keyed by either member of the
                                                                ' second link's columns 1–2 pair (mn1, mn2), read
                                                                ' with the same column layout as the earlier links.
                                                                For d35 = 0 To vNumPozicIgrok15 - 1
                                                                    kkp = vPozicIgrok15(d35, 0)

                                                                    If kkp = mn1 Or kkp = mn2 Then
                                                                        ppn2n2 = vPozicIgrok15(d35, 0)
                                                                        mn21 = vPozicIgrok15(d35, 1)
                                                                        mn22 = vPozicIgrok15(d35, 2)
                                                                        kbn21 = vPozicIgrok15(d35, 6)
                                                                        kbn22 = vPozicIgrok15(d35, 7)
                                                                        ffn2 = vPozicIgrok15(d35, 3)

                                                                        ' The third link's column 3 value must be distinct
                                                                        ' from both earlier ones, and both its columns 6–7
                                                                        ' values must pass. VB And does not short-circuit,
                                                                        ' so every call in this condition runs even when an
                                                                        ' earlier term is already False. The second link's
                                                                        ' kbn11 and kbn12 are not tested yet; they are
                                                                        ' checked at the very end, after the overlap test.
                                                                        If ffn2 <> fp1 And ffn2 <> ffn1 And f2.fAdvantage_loss(kbn21) = False And f2.fAdvantage_loss(kbn22) = False Then

                                                                            ' kvn1 is whichever of mn1 and mn2 the third link
                                                                            ' row did not match, chosen the same way as kvp1, so
                                                                            ' d2 also ends at 1.
                                                                            d2 = 0
                                                                            If d2 = 0 Then
                                                                                If kkp = mn1 Then
                                                                                    kvn1 = mn2
                                                                                    d2 = 1
                                                                                End If
                                                                            End If
                                                                            If d2 = 0 Then
                                                                                If kkp = mn2 Then
                                                                                    kvn1 = mn1
                                                                                    d2 = 1
                                                                                End If
                                                                            End If

                                                                            If d2 = 1 Then
                                                                                ' The unmatched member of the second link's pair
                                                                                ' must pass before any end row is looked at.
                                                                                If f2.fAdvantage_loss(kvn1) = False Then

                                                                                    ' End row: back in vPozicIgrok24, rows whose column
                                                                                    ' 0 equals either member of the third link's pair
                                                                                    ' (mn21, mn22). This row supplies nkp and the pair
                                                                                    ' (mp325, mp326), which are later compared with the
                                                                                    ' second link's columns 6–7 values.
                                                                                    For d36 = 0 To vNumPozicIgrok24 - 1
                                                                                        kkp = vPozicIgrok24(d36, 0)


                                                                                        If kkp = mn21 Or kkp = mn22 Then
                                                                                            nkp = vPozicIgrok24(d36, 1)
                                                                                            mp325 = vPozicIgrok24(d36, 4)
                                                                                            mp326 = vPozicIgrok24(d36, 5)
                                                                                            nnp1 = vPozicIgrok24(d36, 2)
                                                                                            nnp2 = vPozicIgrok24(d36, 3)
                                                                                            nfp = vPozicIgrok24(d36, 0)

                                                                                            ' An end row whose columns 2–3 pair equals the
                                                                                            ' partner's (ff1, ff2) in either order is skipped.
                                                                                            ' That is also the outer row's pair. The GoTo target
                                                                                            ' sits just before End If of the match test, so
                                                                                            ' control goes straight to Next d36.
                                                                                            If (nnp1 = ff1 And nnp2 = ff2) Or (nnp1 = ff2 And nnp2 = ff1) Then GoTo sljedeldad36


                                                                                            ' Neither columns 2–3 value of the end row may equal
                                                                                            ' fp1, ffn1 or ffn2, and its column 1 value and both
                                                                                            ' columns 4–5 values must pass the test. Example:
                                                                                            ' with fp1 = 4, ffn1 = 6 and ffn2 = 10, an end row
                                                                                            ' with nnp1 = 2 and nnp2 = 6 fails because nnp2
                                                                                            ' equals ffn1.
                                                                                            If nnp1 <> fp1 And nnp2 <> fp1 And nnp1 <> ffn1 And nnp2 <> ffn1 And nnp1 <> ffn2 And nnp2 <> ffn2 _
                                                                                                And f2.fAdvantage_loss(nkp) = False And f2.fAdvantage_loss(mp325) = False And f2.fAdvantage_loss(mp326) = False Then


                                                                                                ' kvn11 is the member of (mn21, mn22) that the end
                                                                                                ' row did not match. As with kvp1, d3 is always 1
                                                                                                ' afterwards because the row was selected for
                                                                                                ' matching one of them.
                                                                                                d3 = 0
                                                                                                If d3 = 0 Then
                                                                                                    If kkp = mn21 Then
                                                                                                        kvn11 = mn22
                                                                                                        d3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If d3 = 0 Then
                                                                                                    If kkp = mn22 Then
                                                                                                        kvn11 = mn21
                                                                                                        d3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If d3 = 1 Then
                                                                                                    If f2.fAdvantage_loss(kvn11) = False Then

                                                                                                        ' Links the outer row back to the first link: cc is
                                                                                                        ' the other member of (m5, m6) when one of them
                                                                                                        ' equals ppnn. Unlike the earlier picks, this one
                                                                                                        ' can fail, since nothing guarantees m5 or m6 equals
                                                                                                        ' ppnn; d4Z then stays 0 and the end row is dropped.
                                                                                                        ' Example: m5 = 7, m6 = 12, ppnn = 12 gives cc = 7,
                                                                                                        ' while ppnn = 5 gives no cc.
                                                                                                        d4Z = 0
                                                                                                        If d4Z = 0 Then
                                                                                                            If m5 = ppnn Then
                                                                                                                cc = m6
                                                                                                                d4Z = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If d4Z = 0 Then
                                                                                                            If m6 = ppnn Then
                                                                                                                cc = m5
                                                                                                                d4Z = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If d4Z = 1 Then
                                                                                                            ' cc is checked with f2.fAdvantage_loss_2, not the
                                                                                                            ' f2.fAdvantage_loss test used for the other values
                                                                                                            ' in this branch.
                                                                                                            If f2.fAdvantage_loss_2(cc) = False Then
                                                                                                                ' Mirror check on the partner: mmf80 is the other
                                                                                                                ' member of (mm5, mm6) when one of them equals kk,
                                                                                                                ' and this too can fail. Together with cc, it
                                                                                                                ' requires the outer row's pair to contain the
                                                                                                                ' partner's column 1 value and the partner's pair to
                                                                                                                ' contain the outer row's column 1 value.
                                                                                                                d5 = 0
                                                                                                                If d5 = 0 Then
                                                                                                                    If mm5 = kk Then
                                                                                                                        mmf80 = mm6
                                                                                                                        d5 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If d5 = 0 Then
                                                                                                                    If mm6 = kk Then
                                                                                                                        mmf80 = mm5
                                                                                                                        d5 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If d5 = 1 Then
                                                                                                                    If f2.fAdvantage_loss(mmf80) = False Then
                                                                                                                        ' mkf11 becomes 1 when kbn11 or kbn12 equals nkp,
                                                                                                                        ' mp325 or mp326. The chain of mkf11 = 0 guards
                                                                                                                        ' stops at the first equality, amounting to six
                                                                                                                        ' pairwise comparisons. Example: kbn11 = 5, kbn12 =
                                                                                                                        ' 8, nkp = 4, mp325 = 8 sets mkf11 at the kbn12 =
                                                                                                                        ' mp325 test and rejects the row.
                                                                                                                        mkf11 = 0

                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = nkp Then mkf11 = 1
                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = nkp Then mkf11 = 1
                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = mp325 Then mkf11 = 1
                                                                                                                        End If

                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = mp325 Then mkf11 = 1
                                                                                                                        End If

                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = mp326 Then mkf11 = 1
                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = mp326 Then mkf11 = 1
                                                                                                                        End If

                                                                                                                        ' Only when there is no overlap are kbn11 and kbn12
                                                                                                                        ' tested, and only after that is kk itself put to
                                                                                                                        ' the final checks.
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If f2.fAdvantage_loss(kbn11) = False And f2.fAdvantage_loss(kbn12) = False Then

                                                                                                                                ' Final acceptance: f2.fCourseIsResolved_2 must hold
                                                                                                                                ' for kk with this n. When Igrok is "+", kk must
                                                                                                                                ' also make f2.fCheck_DangerousCagesAtDagger return
                                                                                                                                ' False; when Igrok is "0" that result is ignored,
                                                                                                                                ' and any other Igrok value rejects every candidate.
                                                                                                                                ' Because And and Or do not short-circuit, all three
                                                                                                                                ' calls run regardless of Igrok.
                                                                                                                                If f2.fCourseIsResolved_2(kk, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(kk) = False) Or Igrok = "0") Then
                                                                                                                                    ' The hit is stored and the Sub leaves at once,
                                                                                                                                    ' abandoning all six loops, so no later row is
                                                                                                                                    ' considered.
                                                                                                                                    vPozicIgrok = kk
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


                                                                                            End If
' Continue target for end rows skipped by the pair test at the top of this block.
sljedeldad36:
                                                                                        End If
                                                                                    Next d36

                                                                                End If
                                                                            End If

                                                                        End If
                                                                    End If
                                                                Next d35

                                                            End If

                                                        End If

                                                    End If
                                                End If

                                            Next d29

                                        End If
                                    End If
                                Next d28


                            End If

                        End If
' Continue target for partners skipped for sharing the outer row's columns 4–5 pair; it lies
' before Next d39, so the partner scan resumes with the next row.
sljedeldad39:
                    Next d39


                End If
            Next d34
        End If


        ' n = 1 branch: the same chain over vPozicProtivnik24 and vPozicProtivnik15 with the same
        ' column layout. Every test uses f2.fAdvantage_prize_4Z instead of f2.fAdvantage_loss, and
        ' f2.fAdvantage_prize_4Z_2 for cc. Because n cannot be both 1 and 2, at most one branch
        ' runs per call.
        If n = 1 Then
            ' Outer scan over vPozicProtivnik24. As in the other branch, column 1 is the candidate
            ' that may end up in vPozicIgrok.
            For d34 = 0 To vNumPozicProtivnik24 - 1
                kk = vPozicProtivnik24(d34, 1)
                m5 = vPozicProtivnik24(d34, 4)
                m6 = vPozicProtivnik24(d34, 5)
                nnn1 = vPozicProtivnik24(d34, 2)
                nnn2 = vPozicProtivnik24(d34, 3)
                nnp = vPozicProtivnik24(d34, 0)

                ' A row whose candidate fails f2.fAdvantage_prize_4Z contributes no chains at all.
                If f2.fAdvantage_prize_4Z(kk) = False Then
                    ' Partner scan over the same table. The outer row matches its own key here and
                    ' is dropped by the next test.
                    For d39 = 0 To vNumPozicProtivnik24 - 1
                        kkp = vPozicProtivnik24(d39, 0)
                        If kkp = nnp Then
                            mnnp = vPozicProtivnik24(d39, 1)
                            mm5 = vPozicProtivnik24(d39, 4)
                            mm6 = vPozicProtivnik24(d39, 5)
                            ff1 = vPozicProtivnik24(d39, 2)
                            ff2 = vPozicProtivnik24(d39, 3)
                            fp = vPozicProtivnik24(d39, 0)

                            ' Skips, through the label before Next d39, any partner whose columns
                            ' 4–5 pair equals the outer row's in either order.
                            If (mm5 = m5 And mm6 = m6) Or (mm5 = m6 And mm6 = m5) Then GoTo sljedeldad39_2

                            ' The partner must share the outer row's columns 2–3 pair, in either
                            ' order.
                            If (ff1 = nnn1 And ff2 = nnn2) Or (ff1 = nnn2 And ff2 = nnn1) Then

                                ' First link in vPozicProtivnik15, found through the partner's
                                ' column 1 value; ppnn keeps that key for the later cc step.
                                For d28 = 0 To vNumPozicProtivnik15 - 1
                                    kkp = vPozicProtivnik15(d28, 0)

                                    If kkp = mnnp Then
                                        ppnn = vPozicProtivnik15(d28, 0)
                                        mm1 = vPozicProtivnik15(d28, 1)
                                        mm2 = vPozicProtivnik15(d28, 2)
                                        kbp1 = vPozicProtivnik15(d28, 6)
                                        kbp2 = vPozicProtivnik15(d28, 7)
                                        fp1 = vPozicProtivnik15(d28, 3)

                                        ' Both columns 6–7 values of the first link must pass
                                        ' f2.fAdvantage_prize_4Z.
                                        If f2.fAdvantage_prize_4Z(kbp1) = False And f2.fAdvantage_prize_4Z(kbp2) = False Then
                                            ' Second link, keyed by either member of (mm1, mm2);
                                            ' each matching row is tried in turn.
                                            For d29 = 0 To vNumPozicProtivnik15 - 1
                                                kkp = vPozicProtivnik15(d29, 0)

                                                If kkp = mm1 Or kkp = mm2 Then
                                                    ppn1n1 = vPozicProtivnik15(d29, 0)
                                                    mn1 = vPozicProtivnik15(d29, 1)
                                                    mn2 = vPozicProtivnik15(d29, 2)
                                                    kbn11 = vPozicProtivnik15(d29, 6)
                                                    kbn12 = vPozicProtivnik15(d29, 7)
                                                    ffn1 = vPozicProtivnik15(d29, 3)


                                                    ' Keeps the second link's column 3 value apart from
                                                    ' fp1.
                                                    If (ffn1 <> fp1) Then


                                                        ' kvp1 is the member of (mm1, mm2) not used as this
                                                        ' row's key; d1 is always 1 afterwards.
                                                        d1 = 0

                                                        If d1 = 0 Then
                                                            If kkp = mm1 Then
                                                                kvp1 = mm2
                                                                d1 = 1
                                                            End If
                                                        End If
                                                        If d1 = 0 Then
                                                            If kkp = mm2 Then
                                                                kvp1 = mm1
                                                                d1 = 1
                                                            End If
                                                        End If

                                                        If d1 = 1 Then
                                                            If f2.fAdvantage_prize_4Z(kvp1) = False Then

                                                                ' Third link, keyed by either member of (mn1, mn2).
                                                                For d35 = 0 To vNumPozicProtivnik15 - 1
                                                                    kkp = vPozicProtivnik15(d35, 0)

                                                                    If kkp = mn1 Or kkp = mn2 Then
                                                                        ppn2n2 = vPozicProtivnik15(d35, 0)
                                                                        mn21 = vPozicProtivnik15(d35, 1)
                                                                        mn22 = vPozicProtivnik15(d35, 2)
                                                                        kbn21 = vPozicProtivnik15(d35, 6)
                                                                        kbn22 = vPozicProtivnik15(d35, 7)
                                                                        ffn2 = vPozicProtivnik15(d35, 3)

                                                                        ' Requires a third distinct column 3 value and
                                                                        ' passing columns 6–7 values; all calls run because
                                                                        ' And does not short-circuit.
                                                                        If ffn2 <> fp1 And ffn2 <> ffn1 And f2.fAdvantage_prize_4Z(kbn21) = False And f2.fAdvantage_prize_4Z(kbn22) = False Then

                                                                            ' kvn1 is the unmatched member of (mn1, mn2).
                                                                            d2 = 0
                                                                            If d2 = 0 Then
                                                                                If kkp = mn1 Then
                                                                                    kvn1 = mn2
                                                                                    d2 = 1
                                                                                End If
                                                                            End If
                                                                            If d2 = 0 Then
                                                                                If kkp = mn2 Then
                                                                                    kvn1 = mn1
                                                                                    d2 = 1
                                                                                End If
                                                                            End If

                                                                            If d2 = 1 Then
                                                                                If f2.fAdvantage_prize_4Z(kvn1) = False Then

                                                                                    ' End row in vPozicProtivnik24, keyed by either
                                                                                    ' member of (mn21, mn22).
                                                                                    For d36 = 0 To vNumPozicProtivnik24 - 1
                                                                                        kkp = vPozicProtivnik24(d36, 0)


                                                                                        If kkp = mn21 Or kkp = mn22 Then
                                                                                            nkp = vPozicProtivnik24(d36, 1)
                                                                                            mp325 = vPozicProtivnik24(d36, 4)
                                                                                            mp326 = vPozicProtivnik24(d36, 5)
                                                                                            nnp1 = vPozicProtivnik24(d36, 2)
                                                                                            nnp2 = vPozicProtivnik24(d36, 3)
                                                                                            nfp = vPozicProtivnik24(d36, 0)

                                                                                            ' This label differs from sljedeldad36 because both
                                                                                            ' branches share one Sub, and VB requires label
                                                                                            ' names to be unique within a procedure.
                                                                                            If (nnp1 = ff1 And nnp2 = ff2) Or (nnp1 = ff2 And nnp2 = ff1) Then GoTo sljedeldad36_2


                                                                                            ' The end row's columns 2–3 values must avoid fp1,
                                                                                            ' ffn1 and ffn2, and nkp, mp325 and mp326 must pass
                                                                                            ' f2.fAdvantage_prize_4Z.
                                                                                            If nnp1 <> fp1 And nnp2 <> fp1 And nnp1 <> ffn1 And nnp2 <> ffn1 And nnp1 <> ffn2 And nnp2 <> ffn2 _
                                                                                                And f2.fAdvantage_prize_4Z(nkp) = False And f2.fAdvantage_prize_4Z(mp325) = False And f2.fAdvantage_prize_4Z(mp326) = False Then


                                                                                                ' kvn11 is the member of (mn21, mn22) the end row
                                                                                                ' did not match.
                                                                                                d3 = 0
                                                                                                If d3 = 0 Then
                                                                                                    If kkp = mn21 Then
                                                                                                        kvn11 = mn22
                                                                                                        d3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If d3 = 0 Then
                                                                                                    If kkp = mn22 Then
                                                                                                        kvn11 = mn21
                                                                                                        d3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If d3 = 1 Then
                                                                                                    If f2.fAdvantage_prize_4Z(kvn11) = False Then

                                                                                                        ' cc can be missing here when neither m5 nor m6
                                                                                                        ' equals ppnn, and the end row is then dropped.
                                                                                                        d4Z = 0
                                                                                                        If d4Z = 0 Then
                                                                                                            If m5 = ppnn Then
                                                                                                                cc = m6
                                                                                                                d4Z = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If d4Z = 0 Then
                                                                                                            If m6 = ppnn Then
                                                                                                                cc = m5
                                                                                                                d4Z = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If d4Z = 1 Then
                                                                                                            ' cc goes through f2.fAdvantage_prize_4Z_2, the
                                                                                                            ' counterpart of f2.fAdvantage_loss_2 in the other
                                                                                                            ' branch.
                                                                                                            If f2.fAdvantage_prize_4Z_2(cc) = False Then
                                                                                                                ' mmf80 exists only if the partner's pair contains
                                                                                                                ' kk; otherwise d5 stays 0 and the row is dropped.
                                                                                                                d5 = 0
                                                                                                                If d5 = 0 Then
                                                                                                                    If mm5 = kk Then
                                                                                                                        mmf80 = mm6
                                                                                                                        d5 = 1
                                                                                                                    End If

                                                                                                                End If
                                                                                                                If d5 = 0 Then
                                                                                                                    If mm6 = kk Then
                                                                                                                        mmf80 = mm5
                                                                                                                        d5 = 1
                                                                                                                    End If

                                                                                                                End If

                                                                                                                If d5 = 1 Then
                                                                                                                    If f2.fAdvantage_prize_4Z(mmf80) = False Then
                                                                                                                        ' Rejects the chain when kbn11 or kbn12 equals any
                                                                                                                        ' of nkp, mp325 or mp326.
                                                                                                                        mkf11 = 0
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = nkp Then mkf11 = 1

                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = nkp Then mkf11 = 1

                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = mp325 Then mkf11 = 1

                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = mp325 Then mkf11 = 1

                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn11 = mp326 Then mkf11 = 1

                                                                                                                        End If
                                                                                                                        If mkf11 = 0 Then
                                                                                                                            If kbn12 = mp326 Then mkf11 = 1

                                                                                                                        End If

                                                                                                                        If mkf11 = 0 Then

                                                                                                                            ' kbn11 and kbn12 are tested only after the overlap
                                                                                                                            ' check has passed.
                                                                                                                            If f2.fAdvantage_prize_4Z(kbn11) = False And f2.fAdvantage_prize_4Z(kbn12) = False Then

                                                                                                                                ' Stricter than the n = 2 acceptance: besides
                                                                                                                                ' fCourseIsResolved_2(kk, n), which here means (kk,
                                                                                                                                ' 1), kk must also satisfy fCourseIsResolved_2(kk,
                                                                                                                                ' 2). The Igrok rule is unchanged.
                                                                                                                                If f2.fCourseIsResolved_2(kk, n) = True And f2.fCourseIsResolved_2(kk, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(kk) = False) Or Igrok = "0") Then
                                                                                                                                    ' This branch also writes its hit to vPozicIgrok and
                                                                                                                                    ' sets the same vFlag3 as the n = 2 branch.
                                                                                                                                    vPozicIgrok = kk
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


                                                                                            End If
' Continue target for end rows whose columns 2–3 pair equals (ff1, ff2).
sljedeldad36_2:
                                                                                        End If
                                                                                    Next d36

                                                                                End If
                                                                            End If

                                                                        End If
                                                                    End If
                                                                Next d35

                                                            End If

                                                        End If

                                                    End If
                                                End If

                                            Next d29

                                        End If
                                    End If
                                Next d28


                            End If

                        End If
' Continue target for skipped partners in this branch; the scan resumes at the next d39 row.
sljedeldad39_2:
                    Next d39


                End If
            Next d34
        End If
    End Sub
End Class

' Picks a cell for vPozicIgrok from a two-step combination found in the position tables, and sets
' vFlag3 to 1 when it does. The argument n chooses the side: 2 joins the vPozicIgrok 12, 24 and 15
' tables and tests replies from vPozicProtivnik15, 1 runs the mirror search on the vPozicProtivnik
' tables against vPozicIgrok15, and any other value changes nothing. Each branch filters joined
' rows through f2 tests and then sets four reply latches. A clean pair of latches returns at once;
' otherwise the candidate waits in n21 for the fallback at the end.
Partial Public Class myPriv1

    '--------------------------------------------
    '//--- 1-я Команда комбинаций ---
    '--------------------------------------------
    Private Sub fCombo13(ByVal n As Integer)
        '1.1 Комбинации: 13, ??
        Dim n61 As Integer
        ' n61 and n62 hold the two second-step landing cells (v23 and v33), split by which one
        ' lies in the 12-row's set. n63 holds the leftover member of that set, chosen again for
        ' each second 24-row.
        Dim n63 As Integer
        Dim n62 As Integer

        ' n1, n8 and n9 are found-flags that go from 0 to 1. n2 to n5 are the reply latches. The
        ' other n variables hold columns copied from the current rows.
        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim n5 As Integer
        Dim n8 As Integer
        Dim n9 As Integer
        Dim n11 As Integer
        Dim n12 As Integer
        Dim n13 As Integer
        Dim n14 As Integer
        Dim n15 As Integer
        Dim n17 As Integer

        ' v1 is the 12-row key. v21, v31, v41, v7 and v8 come from the first 24-row. v22, v32,
        ' v42, v43 and v23, v33, v44, v45 come from the two 15-rows. v24, v34, v46 and v9 come
        ' from the second 24-row, and v26 and v36 from the reply row.
        Dim v1 As Integer
        Dim v7 As Integer
        Dim v8 As Integer
        Dim v9 As Integer
        Dim v10 As Integer
        Dim v11 As Integer
        Dim v12 As Integer
        Dim v13 As Integer
        Dim v14 As Integer
        Dim v15 As Integer
        Dim v21 As Integer
        Dim v22 As Integer
        Dim v23 As Integer
        Dim v24 As Integer
        Dim v26 As Integer
        Dim v31 As Integer
        Dim v32 As Integer
        Dim v33 As Integer
        Dim v34 As Integer
        Dim v36 As Integer
        Dim v41 As Integer
        Dim v42 As Integer
        Dim v43 As Integer
        Dim v44 As Integer
        Dim v45 As Integer
        Dim v46 As Integer

        ' ii5 becomes 1 once any candidate passes every filter but fails both return rules. Only
        ' then is the fallback at the end applied.
        Dim ii5 As Integer = 0
        ' n21 starts at -1 and takes vPos2_1 from each such candidate, so the fallback uses the
        ' last one found, not the first.
        Dim n21 As Integer = -1
        '1-я Команда комбинаций
        If n = 2 Then 'Если
            ' Branch for n = 2: every row of vPozicIgrok12 is an outer candidate, and a count of 0
            ' skips the branch. Loop bounds come from the vNum counters, so each counter must not
            ' exceed the first dimension of its array.
            For i4 = 0 To vNumPozicIgrok12 - 1
                ' Column 0 of the 12-row is the key that the first 24-row and the first 15-row
                ' must share.
                v1 = vPozicIgrok12(i4, 0)
                '-------------------------------
                For i3 = 0 To vNumPozicIgrok24 - 1
                    ' vPos1_1 is not declared in this method and every loop here overwrites it, so
                    ' each loop reloads it from its own row before comparing.
                    vPos1_1 = vPozicIgrok24(i3, 0)
                    '-------------------------------
                    If vPos1_1 = v1 Then
                        ' Columns 1, 4 and 5 of the 24-row are the three cells tested against v7.
                        ' Columns 2 and 3 (v7, v8) are the values the later n12 and n15 checks
                        ' compare with.
                        v21 = vPozicIgrok24(i3, 1)
                        v31 = vPozicIgrok24(i3, 4)
                        v41 = vPozicIgrok24(i3, 5)
                        v7 = vPozicIgrok24(i3, 2)
                        v8 = vPozicIgrok24(i3, 3)
                        ' VB And does not short-circuit, so all three f2.fNotToLoseAdvantage calls
                        ' run even when the first fails. Each must return True for the row to go
                        ' on.
                        If f2.fNotToLoseAdvantage(v21, v7, -1, 2) And f2.fNotToLoseAdvantage(v31, v7, -1, 2) And f2.fNotToLoseAdvantage(v41, v7, -1, 2) Then 'Если
                            ' vPos2_1 keeps the key v1. It is the cell written by the second
                            ' return rule and by the fallback.
                            vPos2_1 = vPos1_1 'Ячейка, которая будет передвигаться
                            '-------------------------------
                            For i2 = 0 To vNumPozicIgrok15 - 1
                                ' Second join: rows of vPozicIgrok15 with the same key v1. Each
                                ' match starts its own search.
                                vPos1_1 = vPozicIgrok15(i2, 0)
                                '-------------------------------
                                If vPos1_1 = v1 Then
                                    ' v22 and v32 are the first-step cells looked up in the next
                                    ' loop. v42 and v43 are filtered here and later serve as reply
                                    ' targets in the n3 scan.
                                    v22 = vPozicIgrok15(i2, 1)
                                    v32 = vPozicIgrok15(i2, 2)
                                    v42 = vPozicIgrok15(i2, 6)
                                    v43 = vPozicIgrok15(i2, 7)
                                    ' n12 (column 3) must differ from both v7 and v8, and later
                                    ' from n15 of the second 15-row. n14 (column 8) feeds the "+"
                                    ' rule.
                                    n12 = vPozicIgrok15(i2, 3)
                                    n14 = vPozicIgrok15(i2, 8)
                                    If (n12 <> v7) And (n12 <> v8) Then 'Если
                                        ' These 12-row columns are read only after the joins
                                        ' succeed. v11, v12 and v14 form the set the second step
                                        ' must hit, and n11 and n13 are starting cells in the n2
                                        ' and n4 scans.
                                        v11 = vPozicIgrok12(i4, 1)
                                        v12 = vPozicIgrok12(i4, 2)
                                        v14 = vPozicIgrok12(i4, 3)
                                        n11 = vPozicIgrok12(i4, 4)
                                        n13 = vPozicIgrok12(i4, 5)
                                        ' All four 15-row cells must fail f2.fAdvantage_loss, and
                                        ' both n11 and n13 must pass f2.fNotToLoseAdvantage with
                                        ' -1 in place of a partner cell.
                                        If Not f2.fAdvantage_loss(v22) And Not f2.fAdvantage_loss(v32) And Not f2.fAdvantage_loss(v42) And Not f2.fAdvantage_loss(v43) And f2.fNotToLoseAdvantage(n11, -1, -1, 2) And f2.fNotToLoseAdvantage(n13, -1, -1, 2) Then 'Если
                                            '-------------------------------
                                            For i1 = 0 To vNumPozicIgrok15 - 1
                                                ' Third join: any row of vPozicIgrok15 that starts
                                                ' at v22 or at v32, so one first row can lead to two
                                                ' second rows.
                                                vPos1_1 = vPozicIgrok15(i1, 0)
                                                '-------------------------------
                                                If vPos1_1 = v22 Or vPos1_1 = v32 Then 'Если
                                                    ' v23 and v33 are the two possible landing cells of
                                                    ' the second step. v44 and v45 are its extra cells,
                                                    ' used in the n3 and n5 scans.
                                                    v23 = vPozicIgrok15(i1, 1)
                                                    v33 = vPozicIgrok15(i1, 2)
                                                    v44 = vPozicIgrok15(i1, 6)
                                                    v45 = vPozicIgrok15(i1, 7)
                                                    ' n15 (column 3) must differ from n12 and must equal
                                                    ' v7 or v8. n17 (column 8) is the second row's input
                                                    ' to the "+" rule.
                                                    n15 = vPozicIgrok15(i1, 3)
                                                    n17 = vPozicIgrok15(i1, 8)
                                                    ' Same f2.fAdvantage_loss filter as for the first
                                                    ' 15-row, now applied to the second row's cells.
                                                    If Not f2.fAdvantage_loss(v23) And Not f2.fAdvantage_loss(v33) And Not f2.fAdvantage_loss(v44) And Not f2.fAdvantage_loss(v45) Then 'Если
                                                        ' Igrok "0" passes outright. Igrok "+" needs column
                                                        ' 8 of either 15-row to be 1: n14 = 0 with n17 = 1
                                                        ' passes, and n14 = 0 with n17 = 0 fails. Any other
                                                        ' Igrok value fails.
                                                        If (n12 <> n15) And ((Igrok = "0") Or (Igrok = "+" And (n14 = 1 Or n17 = 1))) Then 'Если
                                                            ' v13 gets whichever of v22 and v32 started this
                                                            ' row, and v15 gets the other. If v22 equals v32,
                                                            ' the second test writes the same values again.
                                                            If v22 = vPos1_1 Then 'Если
                                                                v13 = v22
                                                                v15 = v32
                                                            End If
                                                            If v32 = vPos1_1 Then 'Если
                                                                v13 = v32
                                                                v15 = v22
                                                            End If
                                                            '----------
                                                            n1 = 0
                                                            ' n1 becomes 1 only when n15 equals v7 or v8.
                                                            ' Otherwise this pair of 15-rows is dropped.
                                                            If n1 = 0 Then 'Если
                                                                If (n15 = v7) Or (n15 = v8) Then n1 = 1 '= 1 'OK
                                                            End If
                                                            '-------------------------------
                                                            If n1 = 1 Then 'Если
                                                                ' n8 checks whether v23 or v33 is one of v11, v12
                                                                ' and v14. v23 is tested first, so it wins when both
                                                                ' qualify.
                                                                n8 = 0
                                                                If n8 = 0 Then 'Если
                                                                    ' The comparison is by value only. If v23 equals
                                                                    ' v33, this first test succeeds and n61 and n62
                                                                    ' become the same cell.
                                                                    If (v23 = v11) Or (v23 = v12) Or (v23 = v14) Then
                                                                        n8 = 1 '= 1 'OK
                                                                        ' Example: v23 = 9, v33 = 14 and the set {5, 9, 12}
                                                                        ' give n61 = 9 and n62 = 14. n62 is the other
                                                                        ' landing cell, whether or not it is in the set.
                                                                        n61 = v23
                                                                        n62 = v33
                                                                    End If
                                                                End If
                                                                ' This test is reached only when v23 missed. The
                                                                ' roles swap, so n61 is still the landing cell
                                                                ' inside the set.
                                                                If n8 = 0 Then 'Если
                                                                    If (v33 = v11) Or (v33 = v12) Or (v33 = v14) Then
                                                                        n8 = 1 '= 1 'OK
                                                                        n61 = v33
                                                                        n62 = v23
                                                                    End If
                                                                End If
                                                                '-------------------
                                                                If n8 = 1 Then
                                                                    ' Fourth join: each 24-row that starts at a member
                                                                    ' of {v11, v12, v14} other than n61.
                                                                    For i5 = 0 To vNumPozicIgrok24 - 1
                                                                        vPos1_1 = vPozicIgrok24(i5, 0)
                                                                        ' Excluding n61 keeps this row from starting at the
                                                                        ' member already matched by v23 or v33.
                                                                        If vPos1_1 <> n61 Then 'Если
                                                                            If (vPos1_1 = v11) Or (vPos1_1 = v12) Or (vPos1_1 = v14) Then 'Если
                                                                                ' v24, v34 and v46 are this row's tested cells and
                                                                                ' the n2 targets. v9 is their shared partner in the
                                                                                ' f2 checks below.
                                                                                v24 = vPozicIgrok24(i5, 1)
                                                                                v34 = vPozicIgrok24(i5, 4)
                                                                                v46 = vPozicIgrok24(i5, 5)
                                                                                v9 = vPozicIgrok24(i5, 2)
                                                                                v10 = vPozicIgrok24(i5, 3)
                                                                                ' n63 becomes the first of v11, v12 and v14 that is
                                                                                ' neither this row's start nor n61. Example: set {5,
                                                                                ' 9, 12}, start 5 and n61 = 9 give n63 = 12.
                                                                                n9 = 0
                                                                                If n9 = 0 Then 'Если
                                                                                    ' The start differs from n61 and both lie in the
                                                                                    ' set, so with three distinct members exactly one is
                                                                                    ' left for n63. If none qualifies, n63 keeps its
                                                                                    ' earlier value, which is 0 on the first pass
                                                                                    ' because VB sets Integer locals to 0.
                                                                                    If Not ((v11 = vPos1_1) Or (v11 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v11
                                                                                    End If
                                                                                End If
                                                                                If n9 = 0 Then 'Если
                                                                                    If Not ((v12 = vPos1_1) Or (v12 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v12
                                                                                    End If
                                                                                End If
                                                                                If n9 = 0 Then 'Если
                                                                                    If Not ((v14 = vPos1_1) Or (v14 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v14
                                                                                    End If
                                                                                End If
                                                                                ' All four checks must pass: the three cells of this
                                                                                ' 24-row against v9, and the leftover member n63 on
                                                                                ' its own.
                                                                                If f2.fNotToLoseAdvantage(v24, v9, -1, 2) And f2.fNotToLoseAdvantage(v34, v9, -1, 2) And f2.fNotToLoseAdvantage(v46, v9, -1, 2) And f2.fNotToLoseAdvantage(n63, -1, -1, 2) Then 'Если
                                                                                    ' vPos3_1 records this second 24-row's start. It is
                                                                                    ' the cell written by the first return rule.
                                                                                    vPos3_1 = vPos1_1
                                                                                    ' The four latches are reset for every candidate, so
                                                                                    ' each verdict depends only on this candidate's
                                                                                    ' cells.
                                                                                    n2 = 0
                                                                                    n3 = 0
                                                                                    n4 = 0
                                                                                    n5 = 0
                                                                                    ' Every vPozicProtivnik15 row is scanned; the loop
                                                                                    ' has no early exit. Once a latch is 1, its block is
                                                                                    ' skipped for the remaining rows.
                                                                                    For i6 = 0 To vNumPozicProtivnik15 - 1
                                                                                        ' Columns 1 and 2 of the reply row are its two
                                                                                        ' target cells and column 0 is its start. Each block
                                                                                        ' below tests both targets.
                                                                                        v26 = vPozicProtivnik15(i6, 1)
                                                                                        v36 = vPozicProtivnik15(i6, 2)
                                                                                        vPos1_1 = vPozicProtivnik15(i6, 0)
                                                                                        ' n2 is set by a reply row that starts at n11, n13
                                                                                        ' or n63, has a target among v24, v34 and v46, and
                                                                                        ' makes f2.fPosRoundPos(target, start) return True.
                                                                                        If n2 = 0 Then 'Если
                                                                                            If (vPos1_1 = n11) Or (vPos1_1 = n13) Or (vPos1_1 = n63) Then
                                                                                                If n2 = 0 Then
                                                                                                    If (v26 = v24) Or (v26 = v34) Or (v26 = v46) Then
                                                                                                        ' f2.fPosRoundPos is called only after the start and
                                                                                                        ' target filters match. Its result alone decides the
                                                                                                        ' latch.
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' The column 2 target is tried only when the column
                                                                                                ' 1 target did not set the latch. Both use the same
                                                                                                ' start.
                                                                                                If n2 = 0 Then
                                                                                                    If (v36 = v24) Or (v36 = v34) Or (v36 = v46) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n3 is set by a reply row that starts at v44, v45
                                                                                        ' or n62 and has a target of v42 or v43.
                                                                                        If n3 = 0 Then 'Если
                                                                                            If (vPos1_1 = v44) Or (vPos1_1 = v45) Or (vPos1_1 = n62) Then
                                                                                                If n3 = 0 Then
                                                                                                    If (v26 = v42) Or (v26 = v43) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n3 = 0 Then
                                                                                                    If (v36 = v42) Or (v36 = v43) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n4 uses the same starts as n2, but its targets are
                                                                                        ' v21, v31 and v41 of the first 24-row.
                                                                                        If n4 = 0 Then 'Если
                                                                                            If (vPos1_1 = n11) Or (vPos1_1 = n13) Or (vPos1_1 = n63) Then
                                                                                                If n4 = 0 Then
                                                                                                    If (v26 = v21) Or (v26 = v31) Or (v26 = v41) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n4 = 0 Then
                                                                                                    If (v36 = v21) Or (v36 = v31) Or (v36 = v41) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n5 is set by a reply row that starts at v21, v31
                                                                                        ' or v41 and has a target among v44, v45 and n62.
                                                                                        If n5 = 0 Then 'Если
                                                                                            If (vPos1_1 = v21) Or (vPos1_1 = v31) Or (vPos1_1 = v41) Then
                                                                                                If n5 = 0 Then
                                                                                                    If (v26 = v44) Or (v26 = v45) Or (v26 = n62) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n5 = 0 Then
                                                                                                    If (v36 = v44) Or (v36 = v45) Or (v36 = n62) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next
                                                                                    ' First return rule: with no n2 and no n4 reply,
                                                                                    ' vPos3_1 is written and the method ends. This skips
                                                                                    ' the fallback and any remaining candidates.
                                                                                    If n2 = 0 And n4 = 0 Then 'Если
                                                                                        ' vPozicIgrok receives the start of the second
                                                                                        ' 24-row, not the key v1.
                                                                                        vPozicIgrok = vPos3_1
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                    ' Second return rule, tried only when the first
                                                                                    ' fails: with no n3 and no n5 reply, vPos2_1 is
                                                                                    ' written. Example: n2 = 0, n4 = 1, n3 = 0 and n5 =
                                                                                    ' 0 fail the first rule and return vPos2_1.
                                                                                    If n3 = 0 And n5 = 0 Then 'Если
                                                                                        vPozicIgrok = vPos2_1
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                    ' Both rules failed, so vPos2_1 is remembered and
                                                                                    ' the search goes on. A later candidate that passes
                                                                                    ' a rule still returns at once.
                                                                                    ii5 = 1
                                                                                    n21 = vPos2_1
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        End If
                                                        '-------------------------------
                                                    End If
                                                End If
                                                '-------------------------------
                                            Next
                                        End If
                                    End If
                                End If
                                '-------------------------------
                            Next
                        End If
                    End If
                    '-------------------------------
                Next
            Next
        End If
        '2-я Команда комбинаций
        If n = 1 Then 'Если
            ' Branch for n = 1: the same search with the same column layout over the
            ' vPozicProtivnik tables. Replies come from vPozicIgrok15.
            For i4 = 0 To vNumPozicProtivnik12 - 1
                ' v1 is the key of this vPozicProtivnik12 row.
                v1 = vPozicProtivnik12(i4, 0)
                '---------------------
                For i3 = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(i3, 0)
                    '------------------
                    If (vPos1_1 = v1) Then 'Если
                        ' Columns match the n = 2 branch: 1, 4 and 5 are the tested cells, and 2
                        ' and 3 are v7 and v8.
                        v21 = vPozicProtivnik24(i3, 1)
                        v31 = vPozicProtivnik24(i3, 4)
                        v41 = vPozicProtivnik24(i3, 5)
                        v7 = vPozicProtivnik24(i3, 2)
                        v8 = vPozicProtivnik24(i3, 3)
                        ' Here each cell must make f2.fAdvantage_prize return False, where the n =
                        ' 2 branch needs f2.fNotToLoseAdvantage to return True. All three calls
                        ' run, since And does not short-circuit.
                        If Not f2.fAdvantage_prize(v21, v7, -1, 2) And Not f2.fAdvantage_prize(v31, v7, -1, 2) And Not f2.fAdvantage_prize(v41, v7, -1, 2) Then 'Если
                            ' As in the n = 2 branch, this key is what the second return rule and
                            ' the fallback write to vPozicIgrok.
                            vPos2_1 = vPos1_1
                            '-------------------------------
                            For i2 = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(i2, 0)
                                '-------------------------------
                                If vPos1_1 = v1 Then
                                    ' The 15-row layout matches the n = 2 branch: 1 and 2 are the
                                    ' step cells, 6 and 7 the extra cells, and 3 and 8 go to n12
                                    ' and n14.
                                    v22 = vPozicProtivnik15(i2, 1)
                                    v32 = vPozicProtivnik15(i2, 2)
                                    v42 = vPozicProtivnik15(i2, 6)
                                    v43 = vPozicProtivnik15(i2, 7)
                                    n12 = vPozicProtivnik15(i2, 3)
                                    n14 = vPozicProtivnik15(i2, 8)
                                    ' Same rule as before: n12 from column 3 must differ from both
                                    ' v7 and v8.
                                    If (n12 <> v7) And (n12 <> v8) Then
                                        v11 = vPozicProtivnik12(i4, 1)
                                        v12 = vPozicProtivnik12(i4, 2)
                                        v14 = vPozicProtivnik12(i4, 3)
                                        n11 = vPozicProtivnik12(i4, 4)
                                        n13 = vPozicProtivnik12(i4, 5)
                                        ' f2.fAdvantage_prize_4Z, negated, takes the place of the
                                        ' f2.fAdvantage_loss test of the n = 2 branch. n11 and n13
                                        ' must make f2.fAdvantage_prize return False.
                                        If Not f2.fAdvantage_prize_4Z(v22) And Not f2.fAdvantage_prize_4Z(v32) And Not f2.fAdvantage_prize_4Z(v42) And Not f2.fAdvantage_prize_4Z(v43) And Not f2.fAdvantage_prize(n11, -1, -1, 2) And Not f2.fAdvantage_prize(n13, -1, -1, 2) Then
                                            '-------------------------------
                                            For i1 = 0 To vNumPozicProtivnik15 - 1
                                                ' Rows starting at v22 or v32 give the second step,
                                                ' exactly as in the n = 2 branch.
                                                vPos1_1 = vPozicProtivnik15(i1, 0)
                                                '-------------------------------
                                                If vPos1_1 = v22 Or vPos1_1 = v32 Then
                                                    ' Second 15-row columns: 1 and 2 are the landing
                                                    ' cells, 6 and 7 the extra cells, 3 goes into n15
                                                    ' and 8 into n17.
                                                    v23 = vPozicProtivnik15(i1, 1)
                                                    v33 = vPozicProtivnik15(i1, 2)
                                                    v44 = vPozicProtivnik15(i1, 6)
                                                    v45 = vPozicProtivnik15(i1, 7)
                                                    n15 = vPozicProtivnik15(i1, 3)
                                                    n17 = vPozicProtivnik15(i1, 8)
                                                    If Not f2.fAdvantage_prize_4Z(v23) And Not f2.fAdvantage_prize_4Z(v33) And Not f2.fAdvantage_prize_4Z(v44) And Not f2.fAdvantage_prize_4Z(v45) Then
                                                        ' The "+" rule reads Protivnik instead of Igrok and
                                                        ' is otherwise unchanged. For example, Protivnik "+"
                                                        ' with n14 = 1 passes whatever n17 is.
                                                        If (n12 <> n15) And ((Protivnik = "0") Or (Protivnik = "+" And (n14 = 1 Or n17 = 1))) Then
                                                            If v22 = vPos1_1 Then
                                                                v13 = v22
                                                                v15 = v32
                                                            End If
                                                            If v32 = vPos1_1 Then
                                                                v13 = v32
                                                                v15 = v22
                                                            End If
                                                            ' n1 is reset for each second 15-row, so an earlier
                                                            ' match cannot carry over.
                                                            n1 = 0
                                                            If n1 = 0 Then
                                                                ' n15 must match v7 or v8 of the first 24-row for
                                                                ' the search to continue.
                                                                If (n15 = v7) Or (n15 = v8) Then n1 = 1 '= 1 'OK
                                                            End If
                                                            '-------------------------------
                                                            If n1 = 1 Then 'Если
                                                                ' v23 is preferred over v33 when both lie in {v11,
                                                                ' v12, v14}. n61 gets the one in the set and n62 the
                                                                ' other.
                                                                n8 = 0
                                                                If n8 = 0 Then 'Если
                                                                    If (v23 = v11) Or (v23 = v12) Or (v23 = v14) Then 'Если
                                                                        n8 = 1 '= 1 'OK
                                                                        n61 = v23
                                                                        n62 = v33
                                                                    End If
                                                                End If
                                                                If n8 = 0 Then 'Если
                                                                    If (v33 = v11) Or (v33 = v12) Or (v33 = v14) Then 'Если
                                                                        n8 = 1 '= 1 'OK
                                                                        n61 = v33
                                                                        n62 = v23
                                                                    End If
                                                                End If
                                                                '-------------------
                                                                If n8 = 1 Then 'Если
                                                                    ' The second 24-row comes from vPozicProtivnik24 and
                                                                    ' may not start at n61.
                                                                    For i5 = 0 To vNumPozicProtivnik24 - 1
                                                                        vPos1_1 = vPozicProtivnik24(i5, 0)
                                                                        If vPos1_1 <> n61 Then 'Если
                                                                            ' Only rows whose start is v11, v12 or v14 qualify.
                                                                            If (vPos1_1 = v11) Or (vPos1_1 = v12) Or (vPos1_1 = v14) Then 'Если
                                                                                v24 = vPozicProtivnik24(i5, 1)
                                                                                v34 = vPozicProtivnik24(i5, 4)
                                                                                v46 = vPozicProtivnik24(i5, 5)
                                                                                v9 = vPozicProtivnik24(i5, 2)
                                                                                v10 = vPozicProtivnik24(i5, 3)
                                                                                ' n63 is picked as in the n = 2 branch: the first of
                                                                                ' v11, v12 and v14 that is neither this row's start
                                                                                ' nor n61. It keeps its old value if none qualifies.
                                                                                n9 = 0
                                                                                If n9 = 0 Then 'Если
                                                                                    If Not ((v11 = vPos1_1) Or (v11 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v11
                                                                                    End If
                                                                                End If
                                                                                If n9 = 0 Then 'Если
                                                                                    If Not ((v12 = vPos1_1) Or (v12 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v12
                                                                                    End If
                                                                                End If
                                                                                If n9 = 0 Then 'Если
                                                                                    If Not ((v14 = vPos1_1) Or (v14 = n61)) Then
                                                                                        n9 = 1
                                                                                        n63 = v14
                                                                                    End If
                                                                                End If
                                                                                ' All four must make f2.fAdvantage_prize return
                                                                                ' False. v9 is the partner for the three cells, and
                                                                                ' n63 is tested with -1 partners.
                                                                                If Not f2.fAdvantage_prize(v24, v9, -1, 2) And Not f2.fAdvantage_prize(v34, v9, -1, 2) And Not f2.fAdvantage_prize(v46, v9, -1, 2) And Not f2.fAdvantage_prize(n63, -1, -1, 2) Then 'Если
                                                                                    ' vPos3_1 is the start of this vPozicProtivnik24 row
                                                                                    ' and is what the first return rule writes.
                                                                                    vPos3_1 = vPos1_1
                                                                                    ' Latches are reset for each candidate, as in the n
                                                                                    ' = 2 branch.
                                                                                    n2 = 0
                                                                                    n3 = 0
                                                                                    n4 = 0
                                                                                    n5 = 0
                                                                                    ' For this side the replies are read from
                                                                                    ' vPozicIgrok15. The four latch tests below match
                                                                                    ' those of the n = 2 branch.
                                                                                    For i6 = 0 To vNumPozicIgrok15 - 1
                                                                                        v26 = vPozicIgrok15(i6, 1)
                                                                                        v36 = vPozicIgrok15(i6, 2)
                                                                                        vPos1_1 = vPozicIgrok15(i6, 0)
                                                                                        ' n2 and n4 share the starting cells n11, n13 and
                                                                                        ' n63 and differ only in their target set.
                                                                                        If n2 = 0 Then 'Если
                                                                                            If (vPos1_1 = n11) Or (vPos1_1 = n13) Or (vPos1_1 = n63) Then
                                                                                                If n2 = 0 Then
                                                                                                    If (v26 = v24) Or (v26 = v34) Or (v26 = v46) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n2 = 0 Then
                                                                                                    If (v36 = v24) Or (v36 = v34) Or (v36 = v46) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n3 here: reply rows from vPozicIgrok15 that start
                                                                                        ' at v44, v45 or n62 and have a target of v42 or
                                                                                        ' v43.
                                                                                        If n3 = 0 Then 'Если
                                                                                            If (vPos1_1 = v44) Or (vPos1_1 = v45) Or (vPos1_1 = n62) Then
                                                                                                If n3 = 0 Then
                                                                                                    If (v26 = v42) Or (v26 = v43) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n3 = 0 Then
                                                                                                    If (v36 = v42) Or (v36 = v43) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n3 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n4: starts at n11, n13 or n63, with a target among
                                                                                        ' v21, v31 and v41.
                                                                                        If n4 = 0 Then 'Если
                                                                                            If (vPos1_1 = n11) Or (vPos1_1 = n13) Or (vPos1_1 = n63) Then
                                                                                                If n4 = 0 Then
                                                                                                    If (v26 = v21) Or (v26 = v31) Or (v26 = v41) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n4 = 0 Then
                                                                                                    If (v36 = v21) Or (v36 = v31) Or (v36 = v41) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n4 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' n5: starts at v21, v31 or v41, with a target among
                                                                                        ' v44, v45 and n62.
                                                                                        If n5 = 0 Then 'Если
                                                                                            If (vPos1_1 = v21) Or (vPos1_1 = v31) Or (vPos1_1 = v41) Then
                                                                                                If n5 = 0 Then
                                                                                                    If (v26 = v44) Or (v26 = v45) Or (v26 = n62) Then
                                                                                                        If f2.fPosRoundPos(v26, vPos1_1) Then n5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If n5 = 0 Then
                                                                                                    If (v36 = v44) Or (v36 = v45) Or (v36 = n62) Then
                                                                                                        If f2.fPosRoundPos(v36, vPos1_1) Then n5 = 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next
                                                                                    ' The result goes to vPozicIgrok and vFlag3, the
                                                                                    ' same outputs as in the n = 2 branch.
                                                                                    If n2 = 0 And n4 = 0 Then 'Если
                                                                                        vPozicIgrok = vPos3_1
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                    ' With n3 and n5 both 0, the key vPos2_1 of the
                                                                                    ' vPozicProtivnik12 row is returned.
                                                                                    If n3 = 0 And n5 = 0 Then 'Если
                                                                                        vPozicIgrok = vPos2_1
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                    ' The fallback candidate is recorded in the same ii5
                                                                                    ' and n21 as the n = 2 branch, though only one
                                                                                    ' branch runs per call.
                                                                                    ii5 = 1
                                                                                    n21 = vPos2_1
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        End If
                                                        '-------------------------------
                                                    End If
                                                End If
                                                '-------------------------------
                                            Next
                                        End If
                                    End If
                                End If
                                '-------------------------------
                            Next
                        End If
                    End If
                    '-------------------------------
                Next
            Next
        End If
        '---- 11 ---
        If ii5 = 1 Then
            ' Reached with ii5 = 1 only when no candidate met a return rule. n21 then holds
            ' vPos2_1 of the last candidate that passed every filter. Example: fallbacks with keys
            ' 17 and then 23 give vPozicIgrok = 23.
            vPozicIgrok = n21
            ' When ii5 is still 0, neither vPozicIgrok nor vFlag3 is touched here, so the caller
            ' sees their earlier values.
            vFlag3 = 1
        End If
    End Sub 'fCombo13

End Class

' Candidate positions come from numbered position tables in myGlobalData, one set for the Igrok
' side and a parallel set for the Protivnik side. Igrok candidates are screened with
' f2.fAdvantage_loss and Protivnik candidates with f2.fAdvantage_prize_4Z.
' fIdentical_2F_ButDifferentTypes_4Z searches two rows of a 53 table for a match; on success it
' writes the chosen position to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. The other
' four routines pass pairs of surviving positions to fMass53, with a pattern constant (C_2F6 to
' C_2F9), a side code of 2 for Igrok tables or 1 for Protivnik tables, and the table's key
' position. Each loop runs up to its table's vNum count, so tables and counts must be filled
' first, and a count larger than the array's first dimension throws.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    '----------------------------------------------
    '----------------------------------------------
    Private Sub fIdentical_2F_ButDifferentTypes_4Z(ByVal n As Integer)
        '----------------------------------------------
        Dim v11, v12, i1, ii1, v13 As Integer
        ' n selects the side: 2 scans the Igrok tables, 1 scans the Protivnik tables, and any
        ' other value returns with nothing changed. A search that finds nothing leaves vPozicIgrok
        ' and vFlag3 as they were, so an earlier hit is not cleared here.
        Dim v21, v22, i2, ii2, v23 As Integer
        Dim i, id, i20 As Integer
        '----------------------------------------------
        If n = 2 Then
            '----------------------------------------------
            For i = 0 To myGlobalData.vNumPozicIgrok53 - 1
                ' Row layout used here: column 0 is the position that may be taken, and column 1
                ' must match between the two rows. Column 2 must differ between the rows and must
                ' not be 1, and column 3 is a second position that must also differ.
                v11 = myGlobalData.vPozicIgrok53(i, 0) : v13 = myGlobalData.vPozicIgrok53(i, 1)
                i1 = myGlobalData.vPozicIgrok53(i, 2) : ii1 = myGlobalData.vPozicIgrok53(i, 3)
                '----------------------------------------------
                For id = 0 To myGlobalData.vNumPozicIgrok53 - 1
                    ' Every ordered pair of rows is tried. A row never pairs with itself because
                    ' its column 3 would equal its own.
                    v21 = myGlobalData.vPozicIgrok53(id, 0) : v23 = myGlobalData.vPozicIgrok53(id, 1)
                    i2 = myGlobalData.vPozicIgrok53(id, 2) : ii2 = myGlobalData.vPozicIgrok53(id, 3)
                    ' Example: rows (10,4,2,30) and (10,4,3,31) qualify because they share 10 and
                    ' 4 and differ in columns 2 and 3. Rows (10,4,1,30) and (10,4,3,31) fail
                    ' because the first has column 2 equal to 1.
                    If v11 = v21 And v13 = v23 And ii1 <> ii2 And i1 <> i2 And i1 <> 1 And i2 <> 1 Then
                        '----------------------------------------------
                        For i20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                            ' The shared myGlobalData.vPos1_1 is overwritten for each 20 row
                            ' compared, so it is left holding the last key read, whether or not a
                            ' position is chosen.
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(i20, 0)
                            'It cannot take 2 before it takes tis 1 obviously.
                            If myGlobalData.vPos1_1 = v11 Then
                                ' Column 1 of the 20 row is the follow-up position. It must differ
                                ' from both column-3 positions, and f2.fPosRoundPos must return
                                ' False for all three pairs among v12, ii1 and ii2.
                                v12 = myGlobalData.vPozicIgrok20(i20, 1)
                                ' VB And does not short-circuit, so all fPosRoundPos calls and the
                                ' fAdvantage_loss call run for each candidate even after an
                                ' earlier test fails. Changing this to AndAlso would skip calls,
                                ' which matters only if those functions have side effects.
                                If v12 <> ii1 And v12 <> ii2 And Not f2.fPosRoundPos(ii1, v12) And Not f2.fPosRoundPos(ii1, ii2) And Not f2.fPosRoundPos(ii2, v12) And Not f2.fAdvantage_loss(v12) Then
                                    ' The position taken is v11, the column-0 value shared by both
                                    ' rows, not the follow-up v12.
                                    myGlobalData.vPozicIgrok = v11
                                    vFlag3 = 1
                                    'Had to take opponents position twice.
                                    'Thus unique line found and its position taken.
                                    '----------------------------------------------
                                    Exit Sub
                                End If
                            End If
                        Next i20
                    End If
                Next id
            Next i
        End If
        ' This is the same search over the Protivnik tables, except that the final screen is
        ' fAdvantage_prize_4Z. The result is still written to vPozicIgrok.
        If n = 1 Then
            '----------------------------------------------
            For i = 0 To myGlobalData.vNumPozicProtivnik53 - 1
                v11 = myGlobalData.vPozicProtivnik53(i, 0) : v13 = myGlobalData.vPozicProtivnik53(i, 1)
                i1 = myGlobalData.vPozicProtivnik53(i, 2) : ii1 = myGlobalData.vPozicProtivnik53(i, 3)
                '----------------------------------------------
                For id = 0 To myGlobalData.vNumPozicProtivnik53 - 1
                    v21 = myGlobalData.vPozicProtivnik53(id, 0) : v23 = myGlobalData.vPozicProtivnik53(id, 1)
                    i2 = myGlobalData.vPozicProtivnik53(id, 2) : ii2 = myGlobalData.vPozicProtivnik53(id, 3)
                    If v11 = v21 And v13 = v23 And ii1 <> ii2 And i1 <> i2 And i1 <> 1 And i2 <> 1 Then
                        '----------------------------------------------
                        For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(i20, 0)
                            'It cannot take 2 before it takes tis 1 obviously.
                            If myGlobalData.vPos1_1 = v11 Then
                                v12 = myGlobalData.vPozicProtivnik20(i20, 1)
                                If v12 <> ii1 And v12 <> ii2 And Not f2.fPosRoundPos(ii1, v12) And Not f2.fPosRoundPos(ii2, v12) And Not f2.fPosRoundPos(ii1, ii2) And Not f2.fAdvantage_prize_4Z(v12) Then
                                    myGlobalData.vPozicIgrok = v11
                                    vFlag3 = 1
                                    'Had to take opponents position twice.
                                    'Thus unique line found and its position taken.
                                    '----------------------------------------------
                                    Exit Sub
                                End If
                            End If
                        Next i20
                    End If
                Next id
            Next i
        End If
        '----------------------------------------------
    End Sub
    '-----------------------------------------------
    Private Sub f2F6ZDagger_3Dagger_or_3ZDagger()
        'F_6-_3Dagger_Ext
        '-----------------------------------------------
        Dim pp10, pp1, pp2, pp3 As Integer
        ' For each key position in the 48 table, rows of the 24 and 27 tables whose column 0
        ' equals that key are turned into pairs for fMass53 under C_2F9. A key listed twice in the
        ' 48 table sends its matching rows to fMass53 twice, and a side whose flag is not "+" is
        ' skipped entirely.
        Dim ppi10, ppi1, ppi2, ppi3 As Integer
        Dim i10, i1, i2, i3, i, ii As Integer
        Dim r, s, t, u, v, w As Integer
        '-----------------------------------------------
        If myGlobalData.Igrok = "+" Then
            '--------------------------------------
            For i10 = 0 To myGlobalData.vNumPozicIgrok48 - 1
                pp10 = myGlobalData.vPozicIgrok48(i10, 0)
                If 1 = 1 Then
                    For i1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        pp1 = myGlobalData.vPozicIgrok24(i1, 0)
                        If pp1 = pp10 Then
                            ppi10 = pp1
                            ' Columns 1, 4 and 5 of a 24 row form a triple, and all three must
                            ' pass the screen before any pair is recorded. Example: a row with
                            ' column 0 = 7 and columns 1, 4, 5 = 12, 15, 20 records (12,15),
                            ' (12,20) and (15,20) against 7, while columns 2 and 3 are read but
                            ' unused.
                            pp2 = myGlobalData.vPozicIgrok24(i1, 1)
                            pp3 = myGlobalData.vPozicIgrok24(i1, 4)
                            ppi2 = myGlobalData.vPozicIgrok24(i1, 5)
                            ppi3 = myGlobalData.vPozicIgrok24(i1, 2)
                            ppi1 = myGlobalData.vPozicIgrok24(i1, 3)
                            r = myGlobalData.vPozicIgrok24(i1, 0)
                            If Not f2.fAdvantage_loss(pp2) And Not f2.fAdvantage_loss(pp3) And Not f2.fAdvantage_loss(ppi2) Then
                                fMass53(pp2, pp3, C_2F9, 2, ppi10)
                                fMass53(pp2, ppi2, C_2F9, 2, ppi10)
                                fMass53(pp3, ppi2, C_2F9, 2, ppi10)
                            End If
                        End If
                    Next i1
                    For i1 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        pp1 = myGlobalData.vPozicIgrok27(i1, 0)
                        ' Only columns 1 and 2 of a 27 row are paired, so each matching row makes
                        ' one fMass53 call at most. Column 0 is the key itself, and columns 3 and
                        ' 4 do not affect the call.
                        If pp1 = pp10 Then
                            ppi10 = pp1
                            pp2 = myGlobalData.vPozicIgrok27(i1, 0)
                            pp3 = myGlobalData.vPozicIgrok27(i1, 1)
                            ppi2 = myGlobalData.vPozicIgrok27(i1, 2)
                            ppi1 = myGlobalData.vPozicIgrok27(i1, 3)
                            r = myGlobalData.vPozicIgrok27(i1, 4)
                            If Not f2.fAdvantage_loss(pp3) And Not f2.fAdvantage_loss(ppi2) Then
                                fMass53(pp3, ppi2, C_2F9, 2, ppi10)
                            End If
                        End If
                    Next i1
                End If
            Next i10
        End If
        ' The Protivnik branch mirrors the Igrok branch, using fAdvantage_prize_4Z as the screen
        ' and side code 1.
        If myGlobalData.Protivnik = "+" Then
            '--------------------------------------
            For i10 = 0 To myGlobalData.vNumPozicProtivnik48 - 1
                pp10 = myGlobalData.vPozicProtivnik48(i10, 0)
                If 1 = 1 Then
                    For i1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        pp1 = myGlobalData.vPozicProtivnik24(i1, 0)
                        If pp1 = pp10 Then
                            ppi10 = pp1
                            pp2 = myGlobalData.vPozicProtivnik24(i1, 1)
                            pp3 = myGlobalData.vPozicProtivnik24(i1, 4)
                            ppi2 = myGlobalData.vPozicProtivnik24(i1, 5)
                            ppi3 = myGlobalData.vPozicProtivnik24(i1, 2)
                            ppi1 = myGlobalData.vPozicProtivnik24(i1, 3)
                            r = myGlobalData.vPozicProtivnik24(i1, 0)
                            If Not f2.fAdvantage_prize_4Z(pp2) And Not f2.fAdvantage_prize_4Z(pp3) And Not f2.fAdvantage_prize_4Z(ppi2) Then
                                fMass53(pp2, pp3, C_2F9, 1, ppi10)
                                fMass53(pp2, ppi2, C_2F9, 1, ppi10)
                                fMass53(pp3, ppi2, C_2F9, 1, ppi10)
                            End If
                        End If
                    Next i1
                    For i1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        pp1 = myGlobalData.vPozicProtivnik27(i1, 0)
                        If pp1 = pp10 Then
                            ppi10 = pp1
                            pp2 = myGlobalData.vPozicProtivnik27(i1, 0)
                            pp3 = myGlobalData.vPozicProtivnik27(i1, 1)
                            ppi2 = myGlobalData.vPozicProtivnik27(i1, 2)
                            ppi1 = myGlobalData.vPozicProtivnik27(i1, 3)
                            r = myGlobalData.vPozicProtivnik27(i1, 4)
                            If Not f2.fAdvantage_prize_4Z(pp3) And Not f2.fAdvantage_prize_4Z(ppi2) Then
                                fMass53(pp3, ppi2, C_2F9, 1, ppi10)
                            End If
                        End If
                    Next i1
                End If
            Next i10
        End If
        '-----------------------------------------------
    End Sub
    '-----------------------------------------------
    Private Sub f2F2_2()
        '-----------------------------------------------
        Dim pp14, pp1, pp2, pp3, pp4 As Integer
        ' Rows of the 15 table that share column 0 but differ in column 3 are paired, and their
        ' column 1 and 2 positions are crossed under C_2F8 with the shared key. Columns 6 and 7
        ' only take part in the screen. With the side flag "0" any such pair qualifies. With "+",
        ' at least one of the two rows must have column 8 equal to 1, and any other flag value
        ' records nothing for that side.
        Dim ppi14, ppi1, ppi2, ppi3, ppi4 As Integer
        Dim pD, ppD As Integer
        Dim i14 As Integer
        Dim i3, i4 As Integer
        Dim k, kk As Integer
        '-----------------------------------------------
        For i14 = 0 To myGlobalData.vNumPozicIgrok15 - 1
            pp14 = myGlobalData.vPozicIgrok15(i14, 0)
            pp1 = myGlobalData.vPozicIgrok15(i14, 1)
            pp2 = myGlobalData.vPozicIgrok15(i14, 2)
            pp3 = myGlobalData.vPozicIgrok15(i14, 6)
            pp4 = myGlobalData.vPozicIgrok15(i14, 7)
            k = myGlobalData.vPozicIgrok15(i14, 3)
            pD = myGlobalData.vPozicIgrok15(i14, 8)
            ' Both rows must pass the screen: the outer row here, once before the inner scan, and
            ' the inner row in the condition below.
            If Not f2.fAdvantage_loss(pp1) And Not f2.fAdvantage_loss(pp2) And Not f2.fAdvantage_loss(pp3) And Not f2.fAdvantage_loss(pp4) Then
                '-----------------------------------------------
                For i3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    ppi14 = myGlobalData.vPozicIgrok15(i3, 0)
                    ' Each qualifying pair of rows is met twice, once from each side, so fMass53
                    ' receives both orders. Example: if row A has columns 1,2 = 5,6 and row B has
                    ' 7,8, visiting A then B records (7,5), (8,5), (7,6) and (8,6), and visiting B
                    ' then A records (5,7), (6,7), (5,8) and (6,8).
                    If ppi14 = pp14 Then
                        ppi1 = myGlobalData.vPozicIgrok15(i3, 1)
                        ppi2 = myGlobalData.vPozicIgrok15(i3, 2)
                        ppi3 = myGlobalData.vPozicIgrok15(i3, 6)
                        ppi4 = myGlobalData.vPozicIgrok15(i3, 7)
                        kk = myGlobalData.vPozicIgrok15(i3, 3)
                        ppD = myGlobalData.vPozicIgrok15(i3, 8)
                        If Not (k = kk) And Not f2.fAdvantage_loss(ppi1) And Not f2.fAdvantage_loss(ppi2) And Not f2.fAdvantage_loss(ppi3) And Not f2.fAdvantage_loss(ppi4) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (pD = 1 Or ppD = 1))) Then
                            fMass53(ppi1, pp1, C_2F8, 2, pp14)
                            fMass53(ppi2, pp1, C_2F8, 2, pp14)
                            fMass53(ppi1, pp2, C_2F8, 2, pp14)
                            fMass53(ppi2, pp2, C_2F8, 2, pp14)
                        End If
                    End If
                Next i3
            End If
        Next i14
        '-----------------------------------------------
        For i14 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
            ' The Protivnik pass uses fAdvantage_prize_4Z, the Protivnik flag and side code 1.
            ' Unlike f2F6ZDagger_3Dagger_or_3ZDagger, its loops run whatever the flag is, and the
            ' flag is tested for each pair.
            pp14 = myGlobalData.vPozicProtivnik15(i14, 0)
            pp1 = myGlobalData.vPozicProtivnik15(i14, 1)
            pp2 = myGlobalData.vPozicProtivnik15(i14, 2)
            pp3 = myGlobalData.vPozicProtivnik15(i14, 6)
            pp4 = myGlobalData.vPozicProtivnik15(i14, 7)
            k = myGlobalData.vPozicProtivnik15(i14, 3)
            pD = myGlobalData.vPozicProtivnik15(i14, 8)
            If Not f2.fAdvantage_prize_4Z(pp1) And Not f2.fAdvantage_prize_4Z(pp2) And Not f2.fAdvantage_prize_4Z(pp3) And Not f2.fAdvantage_prize_4Z(pp4) Then
                '-----------------------------------------------
                For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    ppi14 = myGlobalData.vPozicProtivnik15(i3, 0)
                    If ppi14 = pp14 Then
                        ppi1 = myGlobalData.vPozicProtivnik15(i3, 1)
                        ppi2 = myGlobalData.vPozicProtivnik15(i3, 2)
                        ppi3 = myGlobalData.vPozicProtivnik15(i3, 6)
                        ppi4 = myGlobalData.vPozicProtivnik15(i3, 7)
                        kk = myGlobalData.vPozicProtivnik15(i3, 3)
                        ppD = myGlobalData.vPozicProtivnik15(i3, 8)
                        If Not (k = kk) And Not f2.fAdvantage_prize_4Z(ppi1) And Not f2.fAdvantage_prize_4Z(ppi2) And Not f2.fAdvantage_prize_4Z(ppi3) And Not f2.fAdvantage_prize_4Z(ppi4) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (pD = 1 Or ppD = 1))) Then
                            fMass53(ppi1, pp1, C_2F8, 1, pp14)
                            fMass53(ppi2, pp1, C_2F8, 1, pp14)
                            fMass53(ppi1, pp2, C_2F8, 1, pp14)
                            fMass53(ppi2, pp2, C_2F8, 1, pp14)
                        End If
                    End If
                Next i3
            End If
        Next i14
    End Sub
    '-----------------------------------------------
    Private Sub f2F3_1()
        '-----------------------------------------------
        Dim pp14, pp1, pp2, pp3, pp4 As Integer
        ' Each 24 row is linked to the 12 rows whose column 0 equals the 24 row's column 0 (pD).
        ' For each link, the three pairs among the 12 row's columns 1 to 3 are recorded under
        ' C_2F7, with pD as the position.
        Dim ppi14, ppi1, ppi2, ppi3, ppi4 As Integer
        Dim pD, ppD As Integer
        Dim i14 As Integer
        Dim i3, i4 As Integer
        Dim k, kk As Integer
        '-----------------------------------------------
        For i14 = 0 To myGlobalData.vNumPozicIgrok24 - 1
            pp1 = myGlobalData.vPozicIgrok24(i14, 1)
            pp2 = myGlobalData.vPozicIgrok24(i14, 4)
            pp3 = myGlobalData.vPozicIgrok24(i14, 5)
            pp4 = myGlobalData.vPozicIgrok24(i14, 2)
            ppi14 = myGlobalData.vPozicIgrok24(i14, 3)
            pD = myGlobalData.vPozicIgrok24(i14, 0)
            ppD = myGlobalData.vPozicIgrok24(i14, 6)
            ' Columns 1, 4 and 5 of the 24 row must pass the screen. Its column 6 (ppD) can later
            ' satisfy the "+" flag in place of column 8 of the 12 row.
            If Not f2.fAdvantage_loss(pp1) And Not f2.fAdvantage_loss(pp2) And Not f2.fAdvantage_loss(pp3) Then
                '-----------------------------------------------
                For i3 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                    ' ppi14 first holds the 12 row's key for the match test and is then
                    ' overwritten with column 5. Each iteration reads column 0 again before
                    ' comparing, so the reuse does not carry over between rows.
                    ppi14 = myGlobalData.vPozicIgrok12(i3, 0)
                    If ppi14 = pD Then
                        ppi1 = myGlobalData.vPozicIgrok12(i3, 1)
                        ppi2 = myGlobalData.vPozicIgrok12(i3, 2)
                        ppi3 = myGlobalData.vPozicIgrok12(i3, 3)
                        ppi4 = myGlobalData.vPozicIgrok12(i3, 4)
                        ppi14 = myGlobalData.vPozicIgrok12(i3, 5)
                        k = myGlobalData.vPozicIgrok12(i3, 8)
                        ' The 24 row's column 1 must differ from the 12 row's columns 4 and 5, and
                        ' the 12 row's columns 1 to 5 must all pass the screen. Example: under
                        ' Igrok "+", a 24 row with pD = 9, column 1 = 14 and column 6 = 0 pairs
                        ' with a 12 row keyed 9 only if that row's column 8 is 1 and neither its
                        ' column 4 nor its column 5 is 14.
                        If Not (pp1 = ppi4) And Not (pp1 = ppi14) And Not f2.fAdvantage_loss(ppi1) And Not f2.fAdvantage_loss(ppi2) And Not f2.fAdvantage_loss(ppi3) And Not f2.fAdvantage_loss(ppi4) And Not f2.fAdvantage_loss(ppi14) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (ppD = 1 Or k = 1))) Then
                            fMass53(ppi1, ppi2, C_2F7, 2, pD)
                            fMass53(ppi1, ppi3, C_2F7, 2, pD)
                            fMass53(ppi2, ppi3, C_2F7, 2, pD)
                        End If
                    End If
                Next i3
            End If
        Next i14
        '-----------------------------------------------
        For i14 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            ' The Protivnik pass is identical apart from fAdvantage_prize_4Z, the Protivnik flag
            ' and side code 1.
            pp1 = myGlobalData.vPozicProtivnik24(i14, 1)
            pp2 = myGlobalData.vPozicProtivnik24(i14, 4)
            pp3 = myGlobalData.vPozicProtivnik24(i14, 5)
            pp4 = myGlobalData.vPozicProtivnik24(i14, 2)
            ppi14 = myGlobalData.vPozicProtivnik24(i14, 3)
            pD = myGlobalData.vPozicProtivnik24(i14, 0)
            ppD = myGlobalData.vPozicProtivnik24(i14, 6)
            If Not f2.fAdvantage_prize_4Z(pp1) And Not f2.fAdvantage_prize_4Z(pp2) And Not f2.fAdvantage_prize_4Z(pp3) Then
                '-----------------------------------------------
                For i3 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                    ppi14 = myGlobalData.vPozicProtivnik12(i3, 0)
                    If ppi14 = pD Then
                        ppi1 = myGlobalData.vPozicProtivnik12(i3, 1)
                        ppi2 = myGlobalData.vPozicProtivnik12(i3, 2)
                        ppi3 = myGlobalData.vPozicProtivnik12(i3, 3)
                        ppi4 = myGlobalData.vPozicProtivnik12(i3, 4)
                        ppi14 = myGlobalData.vPozicProtivnik12(i3, 5)
                        k = myGlobalData.vPozicProtivnik12(i3, 8)
                        If Not (pp1 = ppi4) And Not (pp1 = ppi14) And Not f2.fAdvantage_prize_4Z(ppi1) And Not f2.fAdvantage_prize_4Z(ppi2) And Not f2.fAdvantage_prize_4Z(ppi3) And Not f2.fAdvantage_prize_4Z(ppi4) And Not f2.fAdvantage_prize_4Z(ppi14) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (ppD = 1 Or k = 1))) Then
                            fMass53(ppi1, ppi2, C_2F7, 1, pD)
                            fMass53(ppi1, ppi3, C_2F7, 1, pD)
                            fMass53(ppi2, ppi3, C_2F7, 1, pD)
                        End If
                    End If
                Next i3
            End If
        Next i14
    End Sub
    '-----------------------------------------------
    Private Sub f2FMass40_1_AtDagger()
        'F_Mass40-1
        '-----------------------------------------------
        Dim pp15, pp1, pp2, pp3, pp4, pp5, pp6 As Integer
        ' For each key in the 40 table, every 12 row with that key gives the three pairs among its
        ' columns 1 to 3 under C_2F6, provided columns 1 to 5 pass the screen. A duplicated key in
        ' the 40 table repeats those calls.
        Dim i15, i1 As Integer
        '-----------------------------------------------
        If myGlobalData.Igrok = "+" Then
            '-----------------------------------------------
            For i15 = 0 To myGlobalData.vNumPozicIgrok40 - 1
                pp15 = myGlobalData.vPozicIgrok40(i15, 0)
                For i1 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                    pp1 = myGlobalData.vPozicIgrok12(i1, 0)
                    If pp1 = pp15 Then
                        ' The key is saved into the shared myGlobalData.vPos2_1 before pp1 is
                        ' reused for column 4, because passing pp1 afterwards would send column 4
                        ' instead of the key. vPos2_1 still holds the last matched key after the
                        ' routine ends.
                        myGlobalData.vPos2_1 = pp1
                        pp2 = myGlobalData.vPozicIgrok12(i1, 0)
                        pp3 = myGlobalData.vPozicIgrok12(i1, 1)
                        pp4 = myGlobalData.vPozicIgrok12(i1, 2)
                        pp5 = myGlobalData.vPozicIgrok12(i1, 3)
                        pp1 = myGlobalData.vPozicIgrok12(i1, 4)
                        pp6 = myGlobalData.vPozicIgrok12(i1, 5)
                        If Not f2.fAdvantage_loss(pp3) And Not f2.fAdvantage_loss(pp4) And Not f2.fAdvantage_loss(pp5) And Not f2.fAdvantage_loss(pp1) And Not f2.fAdvantage_loss(pp6) Then
                            fMass53(pp3, pp4, C_2F6, 2, myGlobalData.vPos2_1)
                            fMass53(pp3, pp5, C_2F6, 2, myGlobalData.vPos2_1)
                            fMass53(pp4, pp5, C_2F6, 2, myGlobalData.vPos2_1)
                        End If
                    End If
                Next i1
            Next i15
        End If
        '-----------------------------------------------
        If myGlobalData.Protivnik = "+" Then
            '-----------------------------------------------
            For i15 = 0 To myGlobalData.vNumPozicProtivnik40 - 1
                ' The Protivnik branch uses fAdvantage_prize_4Z and side code 1, and it also
                ' overwrites vPos2_1.
                pp15 = myGlobalData.vPozicProtivnik40(i15, 0)
                For i1 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                    pp1 = myGlobalData.vPozicProtivnik12(i1, 0)
                    If pp1 = pp15 Then
                        myGlobalData.vPos2_1 = pp1
                        pp2 = myGlobalData.vPozicProtivnik12(i1, 0)
                        pp3 = myGlobalData.vPozicProtivnik12(i1, 1)
                        pp4 = myGlobalData.vPozicProtivnik12(i1, 2)
                        pp5 = myGlobalData.vPozicProtivnik12(i1, 3)
                        pp1 = myGlobalData.vPozicProtivnik12(i1, 4)
                        pp6 = myGlobalData.vPozicProtivnik12(i1, 5)
                        If Not f2.fAdvantage_prize_4Z(pp3) And Not f2.fAdvantage_prize_4Z(pp4) And Not f2.fAdvantage_prize_4Z(pp5) And Not f2.fAdvantage_prize_4Z(pp1) And Not f2.fAdvantage_prize_4Z(pp6) Then
                            fMass53(pp3, pp4, C_2F6, 1, myGlobalData.vPos2_1)
                            fMass53(pp3, pp5, C_2F6, 1, myGlobalData.vPos2_1)
                            fMass53(pp4, pp5, C_2F6, 1, myGlobalData.vPos2_1)
                        End If
                    End If
                Next i1
            Next i15
        End If
        '-----------------------------------------------
    End Sub
    '-----------------------------------------------
End Class

' Searches linked rows of position tables for a chain that passes every filter and, on the first
' full match, stores a position in vPozicIgrok, sets vFlag3 to 1 and leaves the method at once.
' Both methods use nested loops. Each level scans a whole table, keeps rows whose column 0 equals
' a value taken from the row matched one level up, and screens them with f2 checks before going
' deeper. Opponent tables (vPozicProtivnik20, 24, 15, 27, 30) are screened with
' f2.fAdvantage_prize_4Z and f2.fAdvantage_prize, and player tables (vPozicIgrok20, 15, 24) with
' f2.fAdvantage_loss and f2.fNotToLoseAdvantage. The tables, their vNum counts, Igrok, vPozicIgrok
' and vFlag3 are shared state rather than parameters, so tables and counts must be filled before
' either method runs; both methods only ever set vFlag3 to 1 and never clear it.
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs a seven-level search over the opponent tables for a candidate position and returns at
    ''' the first chain that passes every filter. When no chain qualifies, vPozicIgrok and vFlag3
    ''' are left exactly as they were. Work grows with the product of the table sizes, since every
    ''' level rescans its whole table for each row that survived the level above.
    ''' </summary>
    Private Sub fProtection_14Z_14_13_12_Plus_13_24Z_Plus_12_13Z_Plus_13Z_23()
        Dim vPosle13_1Z, vPosle13_2Z, vPosle13_1 As Integer
        ' Every loop starts at vPoz, which stays 0, so each scan covers rows 0 to count minus 1; a
        ' count of 0 or less skips that loop body entirely.
        Dim vPoz As Integer = 0
        Dim vFlag, vFlag1, vFlag2 As Integer
        Dim vPos0, vPos13_1Z, vPos24, vPosBalans, vPos13, vPos12 As Integer
        Dim vPosle14Z, vPos14, vPos23Z, vPos23, vPos24Z, vPos1 As Integer
        Dim vPos15, vPos15_1, vPos15_2, vProsh15, vProsh20, vProsh24 As Integer
        Dim vPos20, vPos20_1, vPos20_3, vPos20_4, vPos20_5 As Integer
        Dim vPos27, vPos27_1, vPos27_2, vPos27_3, vPos27_4 As Integer
        Dim vPos24_0, vPos24_1, vPos24_2, vPos24_3, vPos24_4, vPos24_5 As Integer
        Dim i14, i13, i12, i11, i10, i9, i8 As Integer
        ' Outer level: each row of the opponent 20 table is a candidate, and its column 0 is both
        ' the key joined in the lower tables and the value returned on success.
        For i14 = vPoz To vNumPozicProtivnik20 - 1
            ' Column 1 is compared later with the first 24 row's columns 4 and 5, and columns 3, 4
            ' and 5 supply the values that the 24 row's columns 2 and 3 must pair from.
            vPos13_1Z = vPozicProtivnik20(i14, 0)
            vPos24 = vPozicProtivnik20(i14, 1)
            vPosBalans = vPozicProtivnik20(i14, 3)
            vPos13 = vPozicProtivnik20(i14, 4)
            vPos12 = vPozicProtivnik20(i14, 5)
            ' A candidate whose column 1 passes fAdvantage_prize_4Z is dropped before any inner
            ' table is scanned.
            If Not f2.fAdvantage_prize_4Z(vPos24) Then
                For i13 = vPoz To vNumPozicProtivnik30 - 1
                    ' The candidate must occur in column 0, 1 or 2 of some 30 row. Every such 30
                    ' row repeats the whole inner search, while one row holding the candidate in
                    ' several columns still counts once.
                    If vPos13_1Z = vPozicProtivnik30(i13, 0) Or vPos13_1Z = vPozicProtivnik30(i13, 1) Or vPos13_1Z = vPozicProtivnik30(i13, 2) Then
                        For i12 = vPoz To vNumPozicProtivnik24 - 1
                            If vPos13_1Z = vPozicProtivnik24(i12, 0) Then
                                ' Column 1 keys the later 20-table join, columns 4 and 5 feed the
                                ' final vPosle13_1 choice, and columns 2 and 3 form the pair
                                ' tested next and reused in several exclusions below.
                                vPosle14Z = vPozicProtivnik24(i12, 1)
                                vPos14 = vPozicProtivnik24(i12, 4)
                                vPos23Z = vPozicProtivnik24(i12, 5)
                                vPos23 = vPozicProtivnik24(i12, 2)
                                vPos24Z = vPozicProtivnik24(i12, 3)
                                vPos1 = vPozicProtivnik24(i12, 0)
                                ' The six terms accept columns 2 and 3 when they are two of the
                                ' candidate's columns 3, 4 and 5, in either order; with
                                ' vPosBalans=7, vPos13=9 and vPos12=4, the pair (9,4) or (4,7)
                                ' passes and (9,9) fails because only one of the three columns
                                ' holds 9.
                                If vPos23 = vPosBalans And vPos24Z = vPos13 Or _
                                   vPos23 = vPos13 And vPos24Z = vPosBalans Or _
                                   vPos23 = vPosBalans And vPos24Z = vPos12 Or _
                                   vPos23 = vPos12 And vPos24Z = vPosBalans Or _
                                   vPos23 = vPos13 And vPos24Z = vPos12 Or _
                                   vPos23 = vPos12 And vPos24Z = vPos13 Then

                                    For i11 = vPoz To vNumPozicProtivnik15 - 1
                                        ' Join the candidate in the 15 table; its columns 1 and 2
                                        ' are the two linked values that key the 27 scan.
                                        If vPos13_1Z = vPozicProtivnik15(i11, 0) Then
                                            vPos15 = vPozicProtivnik15(i11, 0)
                                            vPos15_1 = vPozicProtivnik15(i11, 1)
                                            vPos15_2 = vPozicProtivnik15(i11, 2)
                                            vProsh15 = vPozicProtivnik15(i11, 6)
                                            vProsh20 = vPozicProtivnik15(i11, 7)
                                            vProsh24 = vPozicProtivnik15(i11, 3)

                                            ' Column 3 of the 15 row may equal neither member of
                                            ' the pair, and its columns 6 and 7 must both fail
                                            ' fAdvantage_prize_4Z.
                                            If vProsh24 <> vPos23 And vProsh24 <> vPos24Z And _
                                               Not f2.fAdvantage_prize_4Z(vProsh15) And _
                                               Not f2.fAdvantage_prize_4Z(vProsh20) Then

                                                ' A second pass over the 20 table, keyed on the
                                                ' first 24 row's column 1 instead of on the
                                                ' candidate. It only gates the deeper search, since
                                                ' no value read here is used after the test below.
                                                For i10 = vPoz To vNumPozicProtivnik20 - 1
                                                    If vPosle14Z = vPozicProtivnik20(i10, 0) Then
                                                        vPos20 = vPozicProtivnik20(i10, 0)
                                                        vPos20_1 = vPozicProtivnik20(i10, 1)
                                                        vPos20_3 = vPozicProtivnik20(i10, 3)
                                                        vPos20_4 = vPozicProtivnik20(i10, 4)
                                                        vPos20_5 = vPozicProtivnik20(i10, 5)

                                                        ' The keyed row must pass fPosRoundPos on its
                                                        ' columns 0 and 1, and its column 1 must fail
                                                        ' fAdvantage_prize_4Z.
                                                        If f2.fPosRoundPos(vPos20, vPos20_1) And _
                                                           Not f2.fAdvantage_prize_4Z(vPos20_1) Then

                                                            ' A 27 row continues when its column 0 equals either
                                                            ' linked value of the 15 row; vPos0 keeps that
                                                            ' column so the choice below can tell which value
                                                            ' matched.
                                                            For i9 = vPoz To vNumPozicProtivnik27 - 1
                                                                vPos0 = vPozicProtivnik27(i9, 0)
                                                                If vPos0 = vPos15_1 Or vPos0 = vPos15_2 Then
                                                                    vPos27 = vPozicProtivnik27(i9, 0)
                                                                    vPos27_1 = vPozicProtivnik27(i9, 1)
                                                                    vPos27_2 = vPozicProtivnik27(i9, 2)
                                                                    vPos27_3 = vPozicProtivnik27(i9, 3)
                                                                    vPos27_4 = vPozicProtivnik27(i9, 4)

                                                                    ' A 27 row whose columns 3 and 4 repeat the pair, in
                                                                    ' either order, falls into the empty branch and is
                                                                    ' skipped. Otherwise neither column may equal the 15
                                                                    ' row's column 3.
                                                                    If vPos27_3 = vPos23 And vPos27_4 = vPos24Z Or _
                                                                       vPos27_3 = vPos24Z And vPos27_4 = vPos23 Then

                                                                    ElseIf vPos27_3 <> vProsh24 And vPos27_4 <> vProsh24 Then
                                                                        ' vPosle13_1Z becomes the linked value of the 15 row
                                                                        ' that did not match: column 2 when column 1
                                                                        ' matched, column 1 when column 2 matched, and
                                                                        ' column 2 when both are equal because the first
                                                                        ' test wins; e.g. vPos15_1=5, vPos15_2=8 and vPos0=8
                                                                        ' give 5.
                                                                        vFlag = 0

                                                                        If vFlag = 0 Then
                                                                            If vPos0 = vPos15_1 Then
                                                                                vPosle13_1Z = vPos15_2
                                                                                vFlag = 1
                                                                            End If
                                                                        End If
                                                                        If vFlag = 0 Then
                                                                            If vPos0 = vPos15_2 Then
                                                                                vPosle13_1Z = vPos15_1
                                                                                vFlag = 1
                                                                            End If
                                                                        End If

                                                                        ' The 27 row was kept only when vPos0 matched one of
                                                                        ' the two values, so vFlag is 1 here; the other
                                                                        ' linked value must then fail fAdvantage_prize_4Z.
                                                                        If vFlag = 1 Then
                                                                            If Not f2.fAdvantage_prize_4Z(vPosle13_1Z) Then

                                                                                ' Innermost scan: 24 rows keyed on either of the 27
                                                                                ' row's columns 1 and 2, with vPos0 reused to record
                                                                                ' which one matched.
                                                                                For i8 = vPoz To vNumPozicProtivnik24 - 1
                                                                                    vPos0 = vPozicProtivnik24(i8, 0)
                                                                                    If vPos0 = vPos27_1 Or vPos0 = vPos27_2 Then
                                                                                        vPos24_1 = vPozicProtivnik24(i8, 1)
                                                                                        vPos24_4 = vPozicProtivnik24(i8, 4)
                                                                                        vPos24_5 = vPozicProtivnik24(i8, 5)
                                                                                        vPos24_2 = vPozicProtivnik24(i8, 2)
                                                                                        vPos24_3 = vPozicProtivnik24(i8, 3)
                                                                                        vPos24_0 = vPozicProtivnik24(i8, 0)

                                                                                        ' A 24 row is dropped when its columns 2 and 3
                                                                                        ' repeat, in either order, the first pair or the 27
                                                                                        ' row's columns 3 and 4. Otherwise its columns 1, 4
                                                                                        ' and 5 must all fail fAdvantage_prize_4Z.
                                                                                        If vPos24_2 = vPos23 And vPos24_3 = vPos24Z Or _
                                                                                           vPos24_2 = vPos24Z And vPos24_3 = vPos23 Or _
                                                                                           vPos24_2 = vPos27_3 And vPos24_3 = vPos27_4 Or _
                                                                                           vPos24_2 = vPos27_4 And vPos24_3 = vPos27_3 Or _
                                                                                           vPos24_2 = vPos27_3 And vPos24_3 = vPos27_4 Or _
                                                                                           vPos24_2 = vPos27_4 And vPos24_3 = vPos27_3 Then

                                                                                        ElseIf Not f2.fAdvantage_prize_4Z(vPos24_1) And _
                                                                                            Not f2.fAdvantage_prize_4Z(vPos24_4) And _
                                                                                            Not f2.fAdvantage_prize_4Z(vPos24_5) Then
                                                                                            ' Same choice one level down: vPosle13_2Z is
                                                                                            ' whichever of the 27 row's columns 1 and 2 did not
                                                                                            ' key this 24 row, and column 2 is taken when both
                                                                                            ' are equal.
                                                                                            vFlag1 = 0

                                                                                            If vFlag1 = 0 Then
                                                                                                If vPos0 = vPos27_1 Then
                                                                                                    vPosle13_2Z = vPos27_2
                                                                                                    vFlag1 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag1 = 0 Then
                                                                                                If vPos0 = vPos27_2 Then
                                                                                                    vPosle13_2Z = vPos27_1
                                                                                                    vFlag1 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If vFlag1 = 1 Then
                                                                                                If Not f2.fAdvantage_prize_4Z(vPosle13_2Z) Then
                                                                                                    ' vPosle13_1 comes from the first 24 row, not this
                                                                                                    ' one: it is the one of columns 4 and 5 opposite the
                                                                                                    ' column equal to the candidate's column 1, with
                                                                                                    ' column 4 tested first. E.g. vPos14=6, vPos23Z=11
                                                                                                    ' and vPos24=6 give 11. If neither equals vPos24,
                                                                                                    ' vFlag2 stays 0 and this 24 row yields nothing.
                                                                                                    vFlag2 = 0
                                                                                                    If vFlag2 = 0 Then
                                                                                                        If vPos14 = vPos24 Then
                                                                                                            vPosle13_1 = vPos23Z
                                                                                                            vFlag2 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag2 = 0 Then
                                                                                                        If vPos23Z = vPos24 Then
                                                                                                            vPosle13_1 = vPos14
                                                                                                            vFlag2 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If vFlag2 = 1 Then
                                                                                                        If Not f2.fAdvantage_prize_4Z(vPosle13_1) Then
                                                                                                            ' Final gate: fCourseIsResolved_2 must accept the
                                                                                                            ' candidate with 2 as its second argument. Then the
                                                                                                            ' candidate from the outer 20 row, not any inner
                                                                                                            ' row, becomes vPozicIgrok, and Exit Sub ends every
                                                                                                            ' loop, so the first hit in scan order wins.
                                                                                                            If f2.fCourseIsResolved_2(vPos13_1Z, 2) Then
                                                                                                                vPozicIgrok = vPos13_1Z
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next i8

                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next i9

                                                        End If
                                                    End If
                                                Next i10

                                            End If
                                        End If
                                    Next i11

                                End If

                            End If
                        Next i12
                    End If
                Next i13
            End If
        Next i14
    End Sub


    ''' <summary>
    ''' Looks for a three-step chain through one side's 20, 15 and 24 tables, chosen by n: 2 scans
    ''' the player tables, 1 the opponent tables, and any other value returns without doing
    ''' anything. On success the result is column 0 of the matching 24 row, not the starting
    ''' position, and it is written to vPozicIgrok with vFlag3 set to 1.
    ''' </summary>
    Private Sub fCombo179(ByVal n As Integer)
        Dim vPosle13_1Z As Integer
        Dim vPoz As Integer = 0
        Dim vFlag, vFlag1 As Integer
        Dim vPos0, vPos13_1Z, vPos24, vPosBalans, vPos13, vPos12 As Integer
        Dim vPos13_1, vPosleBalans, vPos1, vS, vProsh15, vProsh20 As Integer
        Dim vPos13_2, vPosleBalans2, vPos2, vS2, vProsh15_2, vProsh20_2 As Integer
        Dim vPos13_2Z As Integer
        Dim vPos24_0, vPos24_1, vPos24_2, vPos24Z, vPos15, vPosle13_2 As Integer
        Dim i13, i12, i11, i10 As Integer
        If n = 2 Then
            For i13 = vPoz To vNumPozicIgrok20 - 1
                vPos13_1Z = vPozicIgrok20(i13, 0)
                vPos24 = vPozicIgrok20(i13, 1)
                vPosBalans = vPozicIgrok20(i13, 3)
                vPos13 = vPozicIgrok20(i13, 4)
                vPos12 = vPozicIgrok20(i13, 5)

                ' A player 20 row must pass fPosRoundPos on its columns 0 and 1, and its column 1
                ' must fail fAdvantage_loss.
                If f2.fPosRoundPos(vPos13_1Z, vPos24) And
                   Not f2.fAdvantage_loss(vPos24) Then

                    For i12 = vPoz To vNumPozicIgrok15 - 1

                        ' The first 15 row shares column 0 with the 20 row. Its columns 1 and 2
                        ' are the neighbours to follow, and its column 3 is kept to compare with
                        ' the second 15 row.
                        If vPos13_1Z = vPozicIgrok15(i12, 0) Then
                            vPos13_1 = vPozicIgrok15(i12, 0)
                            vPosleBalans = vPozicIgrok15(i12, 1)
                            vPos1 = vPozicIgrok15(i12, 2)
                            vS = vPozicIgrok15(i12, 6)
                            vProsh15 = vPozicIgrok15(i12, 7)
                            vProsh20 = vPozicIgrok15(i12, 3)

                            ' Columns 6 and 7 of the first 15 row must both fail fAdvantage_loss.
                            If Not f2.fAdvantage_loss(vS) And Not f2.fAdvantage_loss(vProsh15) Then

                                ' A second pass over the same 15 table takes rows whose column 0
                                ' is one of the first row's neighbours. A row can reach itself
                                ' here if its column 1 or 2 equals its own column 0.
                                For i11 = vPoz To vNumPozicIgrok15 - 1
                                    vPos0 = vPozicIgrok15(i11, 0)
                                    If vPos0 = vPosleBalans Or vPos0 = vPos1 Then
                                        vPos13_2 = vPozicIgrok15(i11, 0)
                                        vPosleBalans2 = vPozicIgrok15(i11, 1)
                                        vPos2 = vPozicIgrok15(i11, 2)
                                        vS2 = vPozicIgrok15(i11, 6)
                                        vProsh15_2 = vPozicIgrok15(i11, 7)
                                        vProsh20_2 = vPozicIgrok15(i11, 3)

                                        ' The second row's column 3 must differ from the first
                                        ' row's, and its columns 6 and 7 must fail
                                        ' fAdvantage_loss.
                                        If vProsh20_2 <> vProsh20 And Not f2.fAdvantage_loss(vS2) And Not f2.fAdvantage_loss(vProsh15_2) Then
                                            vFlag = 0
                                            If vFlag = 0 Then
                                                If vPos0 = vPosleBalans Then
                                                    vPos13_2Z = vPos1
                                                    vFlag = 1
                                                End If
                                            End If
                                            If vFlag = 0 Then
                                                If vPos0 = vPos1 Then
                                                    vPos13_2Z = vPosleBalans
                                                    vFlag = 1
                                                End If
                                            End If
                                            If vFlag = 1 Then
                                                If True Then

                                                    ' Third level: player 24 rows keyed on either of the
                                                    ' second 15 row's columns 1 and 2, with vPos0
                                                    ' recording which one matched.
                                                    For i10 = vPoz To vNumPozicIgrok24 - 1
                                                        vPos0 = vPozicIgrok24(i10, 0)
                                                        If vPos0 = vPosleBalans2 Or vPos0 = vPos2 Then
                                                            vPos24_1 = vPozicIgrok24(i10, 1)
                                                            vPos24Z = vPozicIgrok24(i10, 4)
                                                            vPos15 = vPozicIgrok24(i10, 5)
                                                            vPos24_2 = vPozicIgrok24(i10, 2)
                                                            vPosle13_2 = vPozicIgrok24(i10, 3)
                                                            vPos24_0 = vPozicIgrok24(i10, 0)

                                                            ' Columns 2 and 3 must both differ from the second
                                                            ' 15 row's column 3. fNotToLoseAdvantage must then
                                                            ' hold for each of columns 1, 4 and 5 paired with
                                                            ' column 2, always with -1 and 1 as the last two
                                                            ' arguments.
                                                            If vPos24_2 <> vProsh20_2 And vPosle13_2 <> vProsh20_2 _
                                                            And f2.fNotToLoseAdvantage(vPos24_1, vPos24_2, -1, 1) _
                                                            And f2.fNotToLoseAdvantage(vPos24Z, vPos24_2, -1, 1) _
                                                            And f2.fNotToLoseAdvantage(vPos15, vPos24_2, -1, 1) Then
                                                                ' vPosle13_1Z is the neighbour of the second 15 row
                                                                ' that did not key this 24 row, with column 2
                                                                ' winning when both are equal; vPosleBalans2=3,
                                                                ' vPos2=10 and vPos0=3 give 10.
                                                                vFlag1 = 0
                                                                If vFlag1 = 0 Then
                                                                    If vPos0 = vPosleBalans2 Then
                                                                        vPosle13_1Z = vPos2
                                                                        vFlag1 = 1
                                                                    End If
                                                                End If
                                                                If vFlag1 = 0 Then
                                                                    If vPos0 = vPos2 Then
                                                                        vPosle13_1Z = vPosleBalans2
                                                                        vFlag1 = 1
                                                                    End If
                                                                End If
                                                                If vFlag1 = 1 Then
                                                                    ' That other neighbour must fail fAdvantage_loss.
                                                                    ' Then fCourseIsResolved_2 must accept the 24 row's
                                                                    ' column 0 for side n, and Igrok must be "+" or "0";
                                                                    ' And does not short-circuit, so fCourseIsResolved_2
                                                                    ' runs even when Igrok fails the test.
                                                                    If Not f2.fAdvantage_loss(vPosle13_1Z) Then
                                                                        If f2.fCourseIsResolved_2(vPos24_0, n) _
                                                                          And (Igrok = "+" Or Igrok = "0") Then
                                                                            ' The 24 row's column 0 becomes vPozicIgrok, and
                                                                            ' Exit Sub stops all loops, so the first hit in scan
                                                                            ' order is the one kept.
                                                                            vPozicIgrok = vPos24_0
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If


                                                            End If
                                                        End If
                                                    Next i10

                                                End If
                                            End If

                                        End If


                                    End If
                                Next i11

                            End If


                        End If
                    Next i12

                End If

            Next i13

        End If

        ' Opponent mirror of the player branch, with the same joins and column roles. Rows are
        ' screened with fAdvantage_prize_4Z where the player branch uses fAdvantage_loss. Since n
        ' has one value, at most one of the two branches runs.
        If n = 1 Then
            For i13 = vPoz To vNumPozicProtivnik20 - 1
                vPos13_1Z = vPozicProtivnik20(i13, 0)
                vPos24 = vPozicProtivnik20(i13, 1)
                vPosBalans = vPozicProtivnik20(i13, 3)
                vPos13 = vPozicProtivnik20(i13, 4)
                vPos12 = vPozicProtivnik20(i13, 5)

                ' As in the player branch, the 20 row must pass fPosRoundPos on columns 0 and 1,
                ' and here its column 1 must fail fAdvantage_prize_4Z.
                If f2.fPosRoundPos(vPos13_1Z, vPos24) And
                   Not f2.fAdvantage_prize_4Z(vPos24) Then
                    For i12 = vPoz To vNumPozicProtivnik15 - 1

                        If vPos13_1Z = vPozicProtivnik15(i12, 0) Then
                            vPos13_1 = vPozicProtivnik15(i12, 0)
                            vPosleBalans = vPozicProtivnik15(i12, 1)
                            vPos1 = vPozicProtivnik15(i12, 2)
                            vS = vPozicProtivnik15(i12, 6)
                            vProsh15 = vPozicProtivnik15(i12, 7)
                            vProsh20 = vPozicProtivnik15(i12, 3)

                            If Not f2.fAdvantage_prize_4Z(vS) And Not f2.fAdvantage_prize_4Z(vProsh15) Then
                                For i11 = vPoz To vNumPozicProtivnik15 - 1
                                    vPos0 = vPozicProtivnik15(i11, 0)
                                    If vPos0 = vPosleBalans Or vPos0 = vPos1 Then
                                        vPos13_2 = vPozicProtivnik15(i11, 0)
                                        vPosleBalans2 = vPozicProtivnik15(i11, 1)
                                        vPos2 = vPozicProtivnik15(i11, 2)
                                        vS2 = vPozicProtivnik15(i11, 6)
                                        vProsh15_2 = vPozicProtivnik15(i11, 7)
                                        vProsh20_2 = vPozicProtivnik15(i11, 3)

                                        ' The second 15 row's column 3 must differ from the first
                                        ' row's, and its columns 6 and 7 must fail
                                        ' fAdvantage_prize_4Z.
                                        If vProsh20_2 <> vProsh20 And Not f2.fAdvantage_prize_4Z(vS2) And Not f2.fAdvantage_prize_4Z(vProsh15_2) Then
                                            vFlag = 0
                                            If vFlag = 0 Then
                                                If vPos0 = vPosleBalans Then
                                                    vPos13_2Z = vPos1
                                                    vFlag = 1
                                                End If
                                            End If
                                            If vFlag = 0 Then
                                                If vPos0 = vPos1 Then
                                                    vPos13_2Z = vPosleBalans
                                                    vFlag = 1
                                                End If
                                            End If

                                            If vFlag = 1 Then
                                                If True Then

                                                    For i10 = vPoz To vNumPozicProtivnik24 - 1
                                                        vPos0 = vPozicProtivnik24(i10, 0)
                                                        If vPos0 = vPosleBalans2 Or vPos0 = vPos2 Then
                                                            vPos24_1 = vPozicProtivnik24(i10, 1)
                                                            vPos24Z = vPozicProtivnik24(i10, 4)
                                                            vPos15 = vPozicProtivnik24(i10, 5)
                                                            vPos24_2 = vPozicProtivnik24(i10, 2)
                                                            vPosle13_2 = vPozicProtivnik24(i10, 3)
                                                            vPos24_0 = vPozicProtivnik24(i10, 0)

                                                            ' Each of columns 1, 4 and 5 must make
                                                            ' fAdvantage_prize false when paired with column 2,
                                                            ' in place of the fNotToLoseAdvantage test used for
                                                            ' the player tables.
                                                            If vPos24_2 <> vProsh20_2 And vPosle13_2 <> vProsh20_2 _
                                                            And Not f2.fAdvantage_prize(vPos24_1, vPos24_2, -1, 1) _
                                                            And Not f2.fAdvantage_prize(vPos24Z, vPos24_2, -1, 1) _
                                                            And Not f2.fAdvantage_prize(vPos15, vPos24_2, -1, 1) Then
                                                                vFlag1 = 0
                                                                If vFlag1 = 0 Then
                                                                    If vPos0 = vPosleBalans2 Then
                                                                        vPosle13_1Z = vPos2
                                                                        vFlag1 = 1
                                                                    End If
                                                                End If
                                                                If vFlag1 = 0 Then
                                                                    If vPos0 = vPos2 Then
                                                                        vPosle13_1Z = vPosleBalans2
                                                                        vFlag1 = 1
                                                                    End If
                                                                End If
                                                                If vFlag1 = 1 Then
                                                                    If Not f2.fAdvantage_prize_4Z(vPosle13_1Z) Then
                                                                        ' Unlike the player branch, fCourseIsResolved_2 must
                                                                        ' accept the position both for n, which is 1 here,
                                                                        ' and for 2. All three operands are evaluated
                                                                        ' because And does not short-circuit.
                                                                        If f2.fCourseIsResolved_2(vPos24_0, n) _
                                                                          And f2.fCourseIsResolved_2(vPos24_0, 2) _
                                                                          And (Igrok = "+" Or Igrok = "0") Then
                                                                            ' On success the opponent 24 row's column 0 goes
                                                                            ' into vPozicIgrok, the same field the player branch
                                                                            ' writes, so callers cannot tell from it which side
                                                                            ' was searched.
                                                                            vPozicIgrok = vPos24_0
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If


                                                            End If
                                                        End If
                                                    Next i10
                                                End If

                                            End If
                                        End If


                                    End If
                                Next i11

                            End If


                        End If
                    Next i12

                End If

            Next i13
        End If
    End Sub

End Class

' Searches fixed-layout rows held in myGlobalData for five-step chains of linked rows and, for
' each chain that passes every check, offers up to two cells to fMass3_Mass26. The method runs the
' same search twice. The first pass uses the vPozicIgrok tables (20, 31, 15, 15 again, 27),
' fAdvantage_loss as the exclusion test and the argument 2. The second pass uses the
' vPozicProtivnik tables, fAdvantage_prize_4Z and the argument 1. At each level an inner row
' qualifies when its column 0 equals a value taken from the outer rows. The method writes nothing
' itself; its only output is its calls to fMass3_Mass26, made from state shared through
' myGlobalData (row counts, the Igrok and Protivnik strings, and the helper f2).
Partial Public Class myPriv1

    ''' <summary>
    ''' Takes no arguments and returns nothing. Each level is a full scan of its table nested inside
    ''' the previous level's match, so the work grows with the product of matching rows. When a row
    ''' count is 0 the For runs from 0 to -1, the body never executes, and that pass makes no calls.
    ''' </summary>
    Private Sub fF14Z_12Z_Plus_12Z_12_Plus_12Z_22_Plus_22_13Z_Plus_12_13Z()
        '14Z: 12Z + 12Z-12: 12Z + 22: 0 + 22: 1 <- 13Z + 12: 13Z
        Dim p0, p3, p4, p5, p6, p7, p8 As Integer
        ' Column values of the current row at each of the five levels. They live at method scope
        ' and are shared by both passes, so a level's values stay in place until that level's loop
        ' reaches its next matching row.
        Dim k1a, k1b, k1c, k1d, k1e As Integer
        Dim k2a, k2b, k2c, k2d, k2e As Integer
        Dim k3a, k3b, k3c, k3d, k3e, k3f As Integer
        Dim k4a, k4b, k4c, k4d, k4e, k4f As Integer
        Dim k5a, k5b, k5c, k5d, k5e As Integer

        Dim va As Integer = 0
        ' Level 1: vNumPozicIgrok20 is the number of rows in use, so only indices 0 to that count
        ' minus 1 are read.
        For vb As Integer = va To myGlobalData.vNumPozicIgrok20 - 1
            ' k1a is the key looked up in the 31 table, and k1b is the value both tests below
            ' examine.
            k1a = myGlobalData.vPozicIgrok20(vb, 0) : k1b = myGlobalData.vPozicIgrok20(vb, 1) : k1c = myGlobalData.vPozicIgrok20(vb, 3) : k1d = myGlobalData.vPozicIgrok20(vb, 4) : k1e = myGlobalData.vPozicIgrok20(vb, 5)
            '1
            If myGlobalData.f2.fPosRoundPos(k1a, k1b) And myGlobalData.f2.fAdvantage_loss(k1b) = False Then
                ' Reached only when fPosRoundPos(k1a, k1b) is True and fAdvantage_loss(k1b) is
                ' False. VB's And does not short-circuit, so both functions are called for every
                ' 20-row.
                Dim vc As Integer = 0
                For vd As Integer = vc To myGlobalData.vNumPozicIgrok31 - 1
                    p0 = myGlobalData.vPozicIgrok31(vd, 0)
                    ' Every 31-row whose column 0 equals k1a is processed, not just the first, so
                    ' one 20-row can open several chains.
                    If p0 = k1a Then

                        ' k2b, k2c and k2d are the three candidate keys for the next levels. k2e
                        ' is a value that the column 3 of both 15-rows, and columns 3 and 4 of the
                        ' 27-row, must not equal.
                        k2a = myGlobalData.vPozicIgrok31(vd, 0) : k2b = myGlobalData.vPozicIgrok31(vd, 1) : k2c = myGlobalData.vPozicIgrok31(vd, 2) : k2d = myGlobalData.vPozicIgrok31(vd, 3) : k2e = myGlobalData.vPozicIgrok31(vd, 4)
                        '2
                        If True Then
                            Dim vf As Integer = 0
                            ' Level 3 scans the whole 15 table. p0 is reassigned here, which is
                            ' harmless because level 2's key was only needed for the match above.
                            For vg As Integer = vf To myGlobalData.vNumPozicIgrok15 - 1
                                p0 = myGlobalData.vPozicIgrok15(vg, 0)
                                ' A row matches if its key equals any of the three values. A row
                                ' equal to several of them is still visited only once.
                                If p0 = k2b Or p0 = k2c Or p0 = k2d Then

                                    ' Columns 6 and 7 form a pair that must give False from
                                    ' fAdvantage_loss and must not be repeated by the level-4 row.
                                    ' Column 3 (k3f) must differ from k2e and must later equal the
                                    ' level-4 row's column 3.
                                    k3a = myGlobalData.vPozicIgrok15(vg, 0) : k3b = myGlobalData.vPozicIgrok15(vg, 1) : k3c = myGlobalData.vPozicIgrok15(vg, 2) : k3d = myGlobalData.vPozicIgrok15(vg, 6) : k3e = myGlobalData.vPozicIgrok15(vg, 7) : k3f = myGlobalData.vPozicIgrok15(vg, 3)
                                    '3
                                    If k3f <> k2e And myGlobalData.f2.fAdvantage_loss(k3d) = False And myGlobalData.f2.fAdvantage_loss(k3e) = False Then
                                        ' p3b picks the two of k2b, k2c, k2d that this row did not
                                        ' match. For example, with k2b=5, k2c=8, k2d=11 and p0=8,
                                        ' the result is p3=5 and p4=11. The checks run in the
                                        ' order b, c, d, so if two of those values are equal, the
                                        ' earliest match wins.
                                        Dim p3b As Integer = 0
                                        If p3b = 0 Then
                                            If p0 = k2b Then
                                                p3 = k2c
                                                p4 = k2d
                                                p3b = 1
                                            End If
                                        End If
                                        If p3b = 0 Then
                                            If p0 = k2c Then
                                                p3 = k2b
                                                p4 = k2d
                                                p3b = 1
                                            End If
                                        End If
                                        If p3b = 0 Then
                                            If p0 = k2d Then
                                                p3 = k2b
                                                p4 = k2c
                                                p3b = 1
                                            End If
                                        End If
                                        ' This row passed the key filter above, so one branch
                                        ' always sets p3b. That means p3 and p4 are assigned for
                                        ' this row before being read, never left over from an
                                        ' earlier row.
                                        If p3b = 1 Then
                                            '4
                                            If True Then
                                                Dim vh As Integer = 0
                                                ' Level 4 rescans the same 15 table from its first
                                                ' row. The level-3 row can be found again if its key
                                                ' also equals p3 or p4, but the pair check below
                                                ' skips it.
                                                For vi As Integer = vh To myGlobalData.vNumPozicIgrok15 - 1
                                                    p0 = myGlobalData.vPozicIgrok15(vi, 0)
                                                    ' p0 now holds the level-4 key. The p5 selection
                                                    ' reads it before level 5 overwrites it.
                                                    If p0 = p3 Or p0 = p4 Then

                                                        ' A row whose column 6/7 pair equals level 3's pair,
                                                        ' in either order, falls into the empty first branch
                                                        ' and is skipped. Otherwise it needs the same column
                                                        ' 3 as level 3, a column 3 unequal to k2e, and a
                                                        ' pair for which fAdvantage_loss returns False.
                                                        k4a = myGlobalData.vPozicIgrok15(vi, 0) : k4b = myGlobalData.vPozicIgrok15(vi, 1) : k4c = myGlobalData.vPozicIgrok15(vi, 2) : k4d = myGlobalData.vPozicIgrok15(vi, 6) : k4e = myGlobalData.vPozicIgrok15(vi, 7) : k4f = myGlobalData.vPozicIgrok15(vi, 3)
                                                        '5
                                                        If (k4d = k3d And k4e = k3e) Or (k4d = k3e And k4e = k3d) Then
                                                        ElseIf k4f = k3f And k4f <> k2e And myGlobalData.f2.fAdvantage_loss(k4d) = False And myGlobalData.f2.fAdvantage_loss(k4e) = False Then
                                                            ' p5 is whichever of p3 and p4 this row did not
                                                            ' match. For example, p3=5, p4=11 and p0=11 gives
                                                            ' p5=5. When p3 equals p4, the first branch sets p5
                                                            ' to that same value.
                                                            Dim p4b As Integer = 0
                                                            If p4b = 0 Then
                                                                If p0 = p3 Then
                                                                    p5 = p4
                                                                    p4b = 1
                                                                End If
                                                            End If
                                                            If p4b = 0 Then
                                                                If p0 = p4 Then
                                                                    p5 = p3
                                                                    p4b = 1
                                                                End If
                                                            End If
                                                            ' The remaining third key of the 31-row must also
                                                            ' give False from fAdvantage_loss before the 27
                                                            ' table is searched.
                                                            If p4b = 1 Then
                                                                '6
                                                                If myGlobalData.f2.fAdvantage_loss(p5) = False Then
                                                                    Dim vj As Integer = 0
                                                                    ' Level 5: each 27-row whose key equals column 1 or
                                                                    ' column 2 of the level-4 row is tried. p0 is
                                                                    ' overwritten again, after level 4 has already used
                                                                    ' it.
                                                                    For vk As Integer = vj To myGlobalData.vNumPozicIgrok27 - 1
                                                                        p0 = myGlobalData.vPozicIgrok27(vk, 0)
                                                                        If p0 = k4b Or p0 = k4c Then
                                                                            ' Columns 1 and 2 of this row are compared with
                                                                            ' level 3's columns 1 and 2 further down. Columns 3
                                                                            ' and 4 must avoid all three column-3 values k2e,
                                                                            ' k3f and k4f.
                                                                            k5a = myGlobalData.vPozicIgrok27(vk, 0) : k5b = myGlobalData.vPozicIgrok27(vk, 1) : k5c = myGlobalData.vPozicIgrok27(vk, 2) : k5d = myGlobalData.vPozicIgrok27(vk, 3) : k5e = myGlobalData.vPozicIgrok27(vk, 4)
                                                                            '7
                                                                            If (k5d <> k2e And k5e <> k2e And k5d <> k3f And k5e <> k3f And k5d <> k4f And k5e <> k4f) = True Then
                                                                                ' p6 takes the other of k4b and k4c. This row's key
                                                                                ' already equals one of them, so one branch sets
                                                                                ' p3c.
                                                                                Dim p3c As Integer = 0
                                                                                If p3c = 0 Then
                                                                                    If p0 = k4b Then
                                                                                        p6 = k4c
                                                                                        p3c = 1
                                                                                    End If
                                                                                End If
                                                                                If p3c = 0 Then
                                                                                    If p0 = k4c Then
                                                                                        p6 = k4b
                                                                                        p3c = 1
                                                                                    End If
                                                                                End If
                                                                                If p3c = 1 Then
                                                                                    '8
                                                                                    If True Then
                                                                                        ' p3d looks for a value shared between the 27-row's
                                                                                        ' columns 1 and 2 and level 3's columns 1 and 2. It
                                                                                        ' tries k5b/k3b, k5b/k3c, k5c/k3b and k5c/k3c, in
                                                                                        ' that order, and p8 becomes the 27-row value that
                                                                                        ' is not shared. For example, k5b=4, k5c=9, k3b=7,
                                                                                        ' k3c=4 fails the first test and matches the second,
                                                                                        ' giving p7=7 and p8=9. If nothing is shared, p3d
                                                                                        ' stays 0 and the chain is dropped.
                                                                                        Dim p3d As Integer = 0
                                                                                        If p3d = 0 Then
                                                                                            If k5b = k3b Then
                                                                                                p7 = k3c
                                                                                                p8 = k5c
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5b = k3c Then
                                                                                                p7 = k3b
                                                                                                p8 = k5c
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5c = k3b Then
                                                                                                p7 = k3c
                                                                                                p8 = k5b
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5c = k3c Then
                                                                                                p7 = k3b
                                                                                                p8 = k5b
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' A complete chain still needs its unshared value p8
                                                                                        ' to give False from fAdvantage_loss.
                                                                                        If p3d = 1 Then
                                                                                            '9
                                                                                            If myGlobalData.f2.fAdvantage_loss(p8) = False Then
                                                                                                ' k3a and k4a are judged independently. Each needs
                                                                                                ' fCourseIsResolved_2(…, 2) to be True, and either
                                                                                                ' Igrok equal to "0", or Igrok equal to "+" with
                                                                                                ' fCheck_DangerousCagesAtDagger returning False. And
                                                                                                ' and Or evaluate both sides, so
                                                                                                ' fCheck_DangerousCagesAtDagger is called even when
                                                                                                ' Igrok is "0".
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(k3a, 2) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(k3a) = False) Or myGlobalData.Igrok = "0") Then
                                                                                                    ' The call for k4a below uses the same constant
                                                                                                    ' arguments. A cell reached by several chains, or
                                                                                                    ' one where k3a equals k4a, is passed once per
                                                                                                    ' occurrence.
                                                                                                    fMass3_Mass26(k3a, -1, 10, 2, -1, -1, -1, -1)
                                                                                                End If
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(k4a, 2) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(k4a) = False) Or myGlobalData.Igrok = "0") Then
                                                                                                    fMass3_Mass26(k4a, -1, 10, 2, -1, -1, -1, -1)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next vk
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next vi
                                            End If
                                        End If
                                    End If
                                End If
                            Next vg
                        End If


                    End If
                Next vd
            End If

        Next vb


        '**********************************************CK_50
        Dim vl0 As Integer = 0
        ' Second pass: the same five-level search over the vPozicProtivnik tables. It uses
        ' fAdvantage_prize_4Z in place of fAdvantage_loss, Protivnik in place of Igrok, and 1 in
        ' place of 2 for fCourseIsResolved_2 and fMass3_Mass26. The working variables from the
        ' first pass are reused, but each is assigned before it is read, so no value carries over.
        For vb As Integer = vl0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' As in the first pass, k1a is the key into the 31 table and k1b is the value tested
            ' below.
            k1a = myGlobalData.vPozicProtivnik20(vb, 0) : k1b = myGlobalData.vPozicProtivnik20(vb, 1) : k1c = myGlobalData.vPozicProtivnik20(vb, 3) : k1d = myGlobalData.vPozicProtivnik20(vb, 4) : k1e = myGlobalData.vPozicProtivnik20(vb, 5)
            '1
            If myGlobalData.f2.fPosRoundPos(k1a, k1b) And myGlobalData.f2.fAdvantage_prize_4Z(k1b) = False Then
                ' Both fPosRoundPos and fAdvantage_prize_4Z are called for each row, because And
                ' evaluates both operands.
                Dim vl As Integer = 0
                For vm As Integer = vl To myGlobalData.vNumPozicProtivnik31 - 1
                    p0 = myGlobalData.vPozicProtivnik31(vm, 0)
                    ' Every matching 31-row is processed, so one 20-row can open several chains
                    ' here as well.
                    If p0 = k1a Then

                        k2a = myGlobalData.vPozicProtivnik31(vm, 0) : k2b = myGlobalData.vPozicProtivnik31(vm, 1) : k2c = myGlobalData.vPozicProtivnik31(vm, 2) : k2d = myGlobalData.vPozicProtivnik31(vm, 3) : k2e = myGlobalData.vPozicProtivnik31(vm, 4)
                        '2
                        If True Then
                            Dim vn As Integer = 0
                            ' Level 3 over vPozicProtivnik15, keyed by any of k2b, k2c or k2d.
                            For vo As Integer = vn To myGlobalData.vNumPozicProtivnik15 - 1
                                p0 = myGlobalData.vPozicProtivnik15(vo, 0)
                                If p0 = k2b Or p0 = k2c Or p0 = k2d Then

                                    ' The column 6/7 pair must give False from
                                    ' fAdvantage_prize_4Z, and column 3 must differ from k2e.
                                    k3a = myGlobalData.vPozicProtivnik15(vo, 0) : k3b = myGlobalData.vPozicProtivnik15(vo, 1) : k3c = myGlobalData.vPozicProtivnik15(vo, 2) : k3d = myGlobalData.vPozicProtivnik15(vo, 6) : k3e = myGlobalData.vPozicProtivnik15(vo, 7) : k3f = myGlobalData.vPozicProtivnik15(vo, 3)
                                    '3
                                    If k3f <> k2e And myGlobalData.f2.fAdvantage_prize_4Z(k3d) = False And myGlobalData.f2.fAdvantage_prize_4Z(k3e) = False Then
                                        ' The selection is the same as in the first pass: the two
                                        ' of k2b, k2c, k2d not matched by p0 go to p3 and p4, with
                                        ' the earliest match taking precedence.
                                        Dim p3b As Integer = 0
                                        If p3b = 0 Then
                                            If p0 = k2b Then
                                                p3 = k2c
                                                p4 = k2d
                                                p3b = 1
                                            End If
                                        End If
                                        If p3b = 0 Then
                                            If p0 = k2c Then
                                                p3 = k2b
                                                p4 = k2d
                                                p3b = 1
                                            End If
                                        End If
                                        If p3b = 0 Then
                                            If p0 = k2d Then
                                                p3 = k2b
                                                p4 = k2c
                                                p3b = 1
                                            End If
                                        End If
                                        If p3b = 1 Then
                                            '4
                                            If True Then
                                                Dim vp As Integer = 0
                                                ' Level 4 rescans vPozicProtivnik15 from its first
                                                ' row for keys p3 or p4. A row with level 3's
                                                ' column-6/7 pair in either order is skipped;
                                                ' otherwise column 3 must equal k3f.
                                                For vq As Integer = vp To myGlobalData.vNumPozicProtivnik15 - 1
                                                    p0 = myGlobalData.vPozicProtivnik15(vq, 0)
                                                    If p0 = p3 Or p0 = p4 Then

                                                        k4a = myGlobalData.vPozicProtivnik15(vq, 0) : k4b = myGlobalData.vPozicProtivnik15(vq, 1) : k4c = myGlobalData.vPozicProtivnik15(vq, 2) : k4d = myGlobalData.vPozicProtivnik15(vq, 6) : k4e = myGlobalData.vPozicProtivnik15(vq, 7) : k4f = myGlobalData.vPozicProtivnik15(vq, 3)
                                                        '5
                                                        If (k4d = k3d And k4e = k3e) Or (k4d = k3e And k4e = k3d) Then
                                                        ElseIf k4f = k3f And k4f <> k2e And myGlobalData.f2.fAdvantage_prize_4Z(k4d) = False And myGlobalData.f2.fAdvantage_prize_4Z(k4e) = False Then
                                                            ' p5 is the unmatched one of p3 and p4, and it must
                                                            ' also give False from fAdvantage_prize_4Z.
                                                            Dim p4b As Integer = 0
                                                            If p4b = 0 Then
                                                                If p0 = p3 Then
                                                                    p5 = p4
                                                                    p4b = 1
                                                                End If
                                                            End If
                                                            If p4b = 0 Then
                                                                If p0 = p4 Then
                                                                    p5 = p3
                                                                    p4b = 1
                                                                End If
                                                            End If
                                                            If p4b = 1 Then
                                                                '6
                                                                If myGlobalData.f2.fAdvantage_prize_4Z(p5) = False Then
                                                                    Dim vr As Integer = 0
                                                                    ' Level 5 over vPozicProtivnik27, keyed by k4b or
                                                                    ' k4c, with columns 3 and 4 kept away from k2e, k3f
                                                                    ' and k4f.
                                                                    For vs As Integer = vr To myGlobalData.vNumPozicProtivnik27 - 1
                                                                        p0 = myGlobalData.vPozicProtivnik27(vs, 0)
                                                                        If p0 = k4b Or p0 = k4c Then
                                                                            k5a = myGlobalData.vPozicProtivnik27(vs, 0) : k5b = myGlobalData.vPozicProtivnik27(vs, 1) : k5c = myGlobalData.vPozicProtivnik27(vs, 2) : k5d = myGlobalData.vPozicProtivnik27(vs, 3) : k5e = myGlobalData.vPozicProtivnik27(vs, 4)
                                                                            '7
                                                                            If (k5d <> k2e And k5e <> k2e And k5d <> k3f And k5e <> k3f And k5d <> k4f And k5e <> k4f) = True Then
                                                                                Dim p3c As Integer = 0
                                                                                If p3c = 0 Then
                                                                                    If p0 = k4b Then
                                                                                        p6 = k4c
                                                                                        p3c = 1
                                                                                    End If
                                                                                End If
                                                                                If p3c = 0 Then
                                                                                    If p0 = k4c Then
                                                                                        p6 = k4b
                                                                                        p3c = 1
                                                                                    End If
                                                                                End If
                                                                                If p3c = 1 Then
                                                                                    '8
                                                                                    If True Then
                                                                                        ' Shared-value search as in the first pass: p8 is
                                                                                        ' the 27-row value not shared with level 3's columns
                                                                                        ' 1 and 2, found through the same four tests in the
                                                                                        ' same order.
                                                                                        Dim p3d As Integer = 0
                                                                                        If p3d = 0 Then
                                                                                            If k5b = k3b Then
                                                                                                p7 = k3c
                                                                                                p8 = k5c
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5b = k3c Then
                                                                                                p7 = k3b
                                                                                                p8 = k5c
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5c = k3b Then
                                                                                                p7 = k3c
                                                                                                p8 = k5b
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        If p3d = 0 Then
                                                                                            If k5c = k3c Then
                                                                                                p7 = k3b
                                                                                                p8 = k5b
                                                                                                p3d = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' The unshared value p8 must give False from
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        If p3d = 1 Then
                                                                                            '9
                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(p8) = False Then
                                                                                                ' k3a and k4a are each passed with 1 as the fourth
                                                                                                ' argument when fCourseIsResolved_2(…, 1) is True
                                                                                                ' and Protivnik is "0", or is "+" with
                                                                                                ' fCheck_DangerousCagesAtDagger returning False.
                                                                                                ' Both sides of Or are always evaluated.
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(k3a, 1) And ((myGlobalData.Protivnik = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(k3a) = False) Or myGlobalData.Protivnik = "0") Then
                                                                                                    fMass3_Mass26(k3a, -1, 10, 1, -1, -1, -1, -1)
                                                                                                End If
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(k4a, 1) And ((myGlobalData.Protivnik = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(k4a) = False) Or myGlobalData.Protivnik = "0") Then
                                                                                                    fMass3_Mass26(k4a, -1, 10, 1, -1, -1, -1, -1)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next vs
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next vq
                                            End If
                                        End If
                                    End If
                                End If
                            Next vo
                        End If


                    End If
                Next vm
            End If

        Next vb
    End Sub

End Class

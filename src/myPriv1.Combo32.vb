' Looks for a value s that passes a four-level chain of table lookups and checks. On the first hit
' it writes s to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. With n = 2 it walks the
' vPozicIgrok13, 20, 24 and 15 tables and requires f2.fNotToLoseAdvantage to be true for each
' tested value. With n = 1 it walks the vPozicProtivnik tables and instead requires
' f2.fAdvantage_prize to be false. In both cases a table 13 row supplies four values, table 20
' picks one of them, table 24 picks one of the remaining three as s, and table 15 is read twice,
' first by s and then by the two values that the s row points to.
Partial Public Class myPriv1

    ''' <summary>
    ''' Any n other than 1 or 2 does nothing, and a run that finds no hit leaves vPozicIgrok and
    ''' vFlag3 untouched. Each scan covers rows 0 to the matching vNum count minus 1, so a count of
    ''' zero skips that level entirely.
    ''' </summary>
    Private Sub fCombo32(ByVal n As Integer)
        Dim s As Integer
        Dim d As Integer
        Dim t2 As Integer                                           'born
        Dim bij As Integer                                          'kartata cift
        Dim bij2 As Integer
        ' Column 0 of the current table 13 row. d21, j22 and j23 hold columns 3, 4 and 5 of the
        ' same row, and these four are the keys a table 20 row may match.
        Dim p As Integer                                            'posledna kazana
        Dim t1 As Integer         'kakva e
        Dim t11 As Integer        'kakva e
        Dim bjk11 As Integer      'dali vajq?
        Dim bjk12 As Integer      'dali vajq?
        Dim bjk13 As Integer
        Dim bjk1 As Integer       'dali vajq?
        Dim bjk2 As Integer       'dali vajq?
        Dim bjk3 As Integer
        Dim bjk As Integer
        Dim bjk01 As Integer
        ' vpl ends up as the column of the inner table 15 row that did not link back, and dpl as
        ' the partner of the inner row's key. Both must pass the check before a hit counts.
        Dim vpl As Integer        'vremenna promenliva
        Dim dpl As Integer        'vremenna promenliva
        Dim vpl1 As Integer
        ' ss, ss2, vpl1 and t11 are one-shot flags. Each chain of single-line Ifs below sets its
        ' flag on the first true test, so only the earliest match in that chain takes effect.
        Dim ss As Integer
        Dim ss2 As Integer
        Dim i11 As Integer
        Dim i22 As Integer
        Dim i23 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim j2 As Integer
        Dim j3 As Integer
        Dim d21 As Integer
        Dim j21, j22, j23, j24, j31, j32, j41, j42 As Integer
        Dim k01, k11, k12, k13, k14, k15, k16, k17, k21 As Integer
        Dim k3 As Integer
        ' Branch for n = 2. Every value tested in this branch must make fNotToLoseAdvantage return
        ' true.
        If n = 2 Then
            ' Outer level: every table 13 row is tried until one leads to a hit.
            For k3 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                p = myGlobalData.vPozicIgrok13(k3, 0)
                d21 = myGlobalData.vPozicIgrok13(k3, 3)
                j22 = myGlobalData.vPozicIgrok13(k3, 4)
                j23 = myGlobalData.vPozicIgrok13(k3, 5)
                bjk1 = myGlobalData.vPozicIgrok13(k3, 8)
                bjk2 = myGlobalData.vPozicIgrok13(k3, 9)
                ' Columns 8 and 9 of the table 13 row gate the whole row. VB And does not
                ' short-circuit, so both calls run even when the first already fails.
                If myGlobalData.f2.fNotToLoseAdvantage(bjk1, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(bjk2, -1, -1, 0) Then
                    For j = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        d = myGlobalData.vPozicIgrok20(j, 0)
                        ' Only table 20 rows whose key equals one of the row's four values go on.
                        ' A row whose key appears twice among the four still matches only once
                        ' here.
                        Select Case d
                            Case p, d21, j22, j23
                                i = myGlobalData.vPozicIgrok20(j, 0)
                                t2 = myGlobalData.vPozicIgrok20(j, 1)
                                ' Column 1 of the table 20 row must also pass before the remaining
                                ' three values are worked out.
                                If myGlobalData.f2.fNotToLoseAdvantage(t2, -1, -1, 0) Then
                                    ' Select Case already guaranteed that d is one of the four, so
                                    ' ss always becomes 1. The chain only decides which three
                                    ' values remain, testing p, d21, j22 and j23 in that order.
                                    ' Example: p=5, d21=7, j22=9, j23=11 and d=9 gives i11=5,
                                    ' i22=7, i23=11. If two of the four are equal, the earlier one
                                    ' in that order is the one removed.
                                    ss = 0
                                    If ss = 0 Then If d = p Then i11 = d21 : i22 = j22 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = d21 Then i11 = p : i22 = j22 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = j22 Then i11 = p : i22 = d21 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = j23 Then i11 = p : i22 = d21 : i23 = j22 : ss = 1


                                    If ss = 1 Then
                                        ' Second level: table 24 rows keyed by any of the three
                                        ' remaining values.
                                        For j2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                            d = myGlobalData.vPozicIgrok24(j2, 0)
                                            Select Case d
                                                Case i11, i22, i23
                                                    ' s is the key of the chosen table 24 row. It is the
                                                    ' value written out on a hit and the key used to
                                                    ' search table 15.
                                                    s = d                                        'dvete kartoi
                                                    j21 = myGlobalData.vPozicIgrok24(j2, 1)
                                                    j31 = myGlobalData.vPozicIgrok24(j2, 4)
                                                    j32 = myGlobalData.vPozicIgrok24(j2, 5)
                                                    bij = myGlobalData.vPozicIgrok24(j2, 2)
                                                    bjk11 = myGlobalData.vPozicIgrok24(j2, 3)
                                                    bjk01 = myGlobalData.vPozicIgrok24(j2, 0)
                                                    ' Columns 1, 4 and 5 must all pass. Each is checked
                                                    ' with column 2 (bij) as the second argument,
                                                    ' whereas every other check passes -1.
                                                    If myGlobalData.f2.fNotToLoseAdvantage(j21, bij, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(j31, bij, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(j32, bij, -1, 0) Then
                                                        ss2 = 0
                                                        ' Same pattern as the first chain: ss2 always ends
                                                        ' at 1, and k11 and k12 become the two values that
                                                        ' were not picked. With i11=5, i22=7, i23=11 and
                                                        ' d=7, k11=5 and k12=11.
                                                        If ss2 = 0 Then If d = i11 Then k11 = i22 : k12 = i23 : ss2 = 1
                                                        If ss2 = 0 Then If d = i22 Then k11 = i11 : k12 = i23 : ss2 = 1
                                                        If ss2 = 0 Then If d = i23 Then k11 = i11 : k12 = i22 : ss2 = 1

                                                        If ss2 = 1 Then
                                                            ' Third level: every table 15 row whose key equals s
                                                            ' is tried in turn, not just the first.
                                                            For j3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                d = myGlobalData.vPozicIgrok15(j3, 0)
                                                                If d = s Then
                                                                    k01 = myGlobalData.vPozicIgrok15(j3, 0)
                                                                    j24 = myGlobalData.vPozicIgrok15(j3, 1)
                                                                    bjk = myGlobalData.vPozicIgrok15(j3, 2)
                                                                    j41 = myGlobalData.vPozicIgrok15(j3, 6)
                                                                    j42 = myGlobalData.vPozicIgrok15(j3, 7)
                                                                    bjk12 = myGlobalData.vPozicIgrok15(j3, 3)
                                                                    ' bij2 is used later in the Igrok = "+" test. Before
                                                                    ' the inner scan starts, column 3 of this row
                                                                    ' (bjk12) must differ from both bij and bjk11 of the
                                                                    ' table 24 row, and columns 6 and 7 of this row must
                                                                    ' pass.
                                                                    bij2 = myGlobalData.vPozicIgrok15(j3, 8)
                                                                    '2001-05-04
                                                                    If ((bjk12 <> bij) And (bjk12 <> bjk11)) And myGlobalData.f2.fNotToLoseAdvantage(j41, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(j42, -1, -1, 0) Then
                                                                        'proverka dali dvete kombinazii ne razbivat poziciq
                                                                        'proto vij bileta suzdavat dvete pozicii
                                                                        'dvete dolni kombinzi
                                                                        For k21 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                            ' Fourth level: table 15 is scanned again from the
                                                                            ' start for rows keyed by j24 or bjk, the two values
                                                                            ' the s row points to. d is overwritten here. This
                                                                            ' works only because every outer level finishes
                                                                            ' reading d before descending and reloads it at its
                                                                            ' next row.
                                                                            d = myGlobalData.vPozicIgrok15(k21, 0)
                                                                            Select Case d
                                                                                Case j24, bjk
                                                                                    ' The inner row's columns 1 and 2 (k14, k15) are
                                                                                    ' what link it back to k11 and k12. Columns 3, 6, 7
                                                                                    ' and 8 feed the filter that follows.
                                                                                    k13 = myGlobalData.vPozicIgrok15(k21, 0)
                                                                                    k14 = myGlobalData.vPozicIgrok15(k21, 1)
                                                                                    k15 = myGlobalData.vPozicIgrok15(k21, 2)
                                                                                    k16 = myGlobalData.vPozicIgrok15(k21, 6)
                                                                                    k17 = myGlobalData.vPozicIgrok15(k21, 7)
                                                                                    bjk13 = myGlobalData.vPozicIgrok15(k21, 3)
                                                                                    ' The inner row passes only if three conditions
                                                                                    ' hold. Its column 3 must differ from bjk12, and its
                                                                                    ' columns 6 and 7 must pass. Finally,
                                                                                    ' myGlobalData.Igrok must be "0", or be "+" while
                                                                                    ' column 8 of either the s row (bij2) or this row
                                                                                    ' (bjk3) equals 1. Any other Igrok value rejects
                                                                                    ' every row.
                                                                                    bjk3 = myGlobalData.vPozicIgrok15(k21, 8)
                                                                                    'ne biba obszta poziciq v clas diamant
                                                                                    '2001-05-04
                                                                                    If (bjk12 <> bjk13) And myGlobalData.f2.fNotToLoseAdvantage(k16, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(k17, -1, -1, 0) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (bij2 = 1 Or bjk3 = 1))) Then
                                                                                        ' Case already matched j24 or bjk, so vpl1 always
                                                                                        ' becomes 1 and dpl is the other of the two. If j24
                                                                                        ' equals bjk, dpl is that same value.
                                                                                        vpl1 = 0
                                                                                        If vpl1 = 0 Then If d = j24 Then dpl = bjk : vpl1 = 1
                                                                                        If vpl1 = 0 Then If d = bjk Then dpl = j24 : vpl1 = 1
                                                                                        If vpl1 = 1 Then
                                                                                            ' The partner value must pass as well, so both
                                                                                            ' values the s row points to are covered: one
                                                                                            ' through its own table 15 row, the other directly.
                                                                                            If myGlobalData.f2.fNotToLoseAdvantage(dpl, -1, -1, 0) Then
                                                                                                ' One of k14 or k15 must equal k11 or k12. t1 takes
                                                                                                ' the unmatched one of k11 and k12, and vpl takes
                                                                                                ' the other of k14 and k15. The tests run in the
                                                                                                ' order k14=k11, k14=k12, k15=k11, k15=k12. Example:
                                                                                                ' k11=5, k12=11, k14=20, k15=11 gives t1=5 and
                                                                                                ' vpl=20. With no match, t11 stays 0 and this inner
                                                                                                ' row is skipped.
                                                                                                t11 = 0
                                                                                                If t11 = 0 Then If k14 = k11 Then t1 = k12 : vpl = k15 : t11 = 1
                                                                                                If t11 = 0 Then If k14 = k12 Then t1 = k11 : vpl = k15 : t11 = 1
                                                                                                If t11 = 0 Then If k15 = k11 Then t1 = k12 : vpl = k14 : t11 = 1
                                                                                                If t11 = 0 Then If k15 = k12 Then t1 = k11 : vpl = k14 : t11 = 1


                                                                                                If t11 = 1 Then
                                                                                                    ' Final gate: the leftover level-two value and the
                                                                                                    ' unlinked column of the inner row must both pass.
                                                                                                    If myGlobalData.f2.fNotToLoseAdvantage(t1, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vpl, -1, -1, 0) Then
                                                                                                        '2001-04-24
                                                                                                        myGlobalData.vPozicIgrok = s
                                                                                                        ' Exit Sub leaves every loop at once, so the first
                                                                                                        ' hit in scan order wins and later candidates are
                                                                                                        ' never examined.
                                                                                                        vFlag3 = 1
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            Next
                                                        End If

                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next

        End If
        ' Branch for n = 1. It repeats the same walk over the vPozicProtivnik tables, but each
        ' check requires fAdvantage_prize to be false, and myGlobalData.Protivnik takes the place
        ' of Igrok.
        If n = 1 Then
            ' Outer level: every opponent table 13 row is tried until one leads to a hit.
            For k3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                p = myGlobalData.vPozicProtivnik13(k3, 0)
                d21 = myGlobalData.vPozicProtivnik13(k3, 3)
                j22 = myGlobalData.vPozicProtivnik13(k3, 4)
                j23 = myGlobalData.vPozicProtivnik13(k3, 5)
                bjk1 = myGlobalData.vPozicProtivnik13(k3, 8)
                bjk2 = myGlobalData.vPozicProtivnik13(k3, 9)
                ' As in the n = 2 branch, columns 8 and 9 gate the row, and both calls run because
                ' And does not short-circuit.
                If Not (myGlobalData.f2.fAdvantage_prize(bjk1, -1, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(bjk2, -1, -1, 0)) Then
                    For j = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        d = myGlobalData.vPozicProtivnik20(j, 0)
                        Select Case d
                            Case p, d21, j22, j23
                                i = myGlobalData.vPozicProtivnik20(j, 0)
                                t2 = myGlobalData.vPozicProtivnik20(j, 1)
                                ' Column 1 of the table 20 row must also return false from
                                ' fAdvantage_prize.
                                If Not (myGlobalData.f2.fAdvantage_prize(t2, -1, -1, 0)) Then
                                    ' Because Select Case matched, ss always reaches 1. The chain
                                    ' removes d from the four, earliest first, leaving i11, i22
                                    ' and i23.
                                    ss = 0
                                    If ss = 0 Then If d = p Then i11 = d21 : i22 = j22 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = d21 Then i11 = p : i22 = j22 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = j22 Then i11 = p : i22 = d21 : i23 = j23 : ss = 1
                                    If ss = 0 Then If d = j23 Then i11 = p : i22 = d21 : i23 = j22 : ss = 1


                                    If ss = 1 Then
                                        ' Second level: opponent table 24 rows keyed by one of the
                                        ' three remaining values.
                                        For j2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            d = myGlobalData.vPozicProtivnik24(j2, 0)
                                            Select Case d
                                                Case i11, i22, i23
                                                    ' s is the key written to vPozicIgrok on a hit and
                                                    ' the key searched in table 15.
                                                    s = d                                        'dvete kartoi
                                                    j21 = myGlobalData.vPozicProtivnik24(j2, 1)
                                                    j31 = myGlobalData.vPozicProtivnik24(j2, 4)
                                                    j32 = myGlobalData.vPozicProtivnik24(j2, 5)
                                                    bij = myGlobalData.vPozicProtivnik24(j2, 2)
                                                    bjk11 = myGlobalData.vPozicProtivnik24(j2, 3)
                                                    bjk01 = myGlobalData.vPozicProtivnik24(j2, 0)
                                                    ' Columns 1, 4 and 5 are checked with bij as the
                                                    ' second argument, as in the other branch.
                                                    If Not (myGlobalData.f2.fAdvantage_prize(j21, bij, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(j31, bij, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(j32, bij, -1, 0)) Then
                                                        ss2 = 0
                                                        ' ss2 always reaches 1 here. k11 and k12 are the two
                                                        ' level-one values other than s.
                                                        If ss2 = 0 Then If d = i11 Then k11 = i22 : k12 = i23 : ss2 = 1
                                                        If ss2 = 0 Then If d = i22 Then k11 = i11 : k12 = i23 : ss2 = 1
                                                        If ss2 = 0 Then If d = i23 Then k11 = i11 : k12 = i22 : ss2 = 1

                                                        If ss2 = 1 Then
                                                            ' Third level: every opponent table 15 row keyed by
                                                            ' s is tried, not only the first.
                                                            For j3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                d = myGlobalData.vPozicProtivnik15(j3, 0)
                                                                If d = s Then
                                                                    k01 = myGlobalData.vPozicProtivnik15(j3, 0)
                                                                    j24 = myGlobalData.vPozicProtivnik15(j3, 1)
                                                                    bjk = myGlobalData.vPozicProtivnik15(j3, 2)
                                                                    j41 = myGlobalData.vPozicProtivnik15(j3, 6)
                                                                    j42 = myGlobalData.vPozicProtivnik15(j3, 7)
                                                                    bjk12 = myGlobalData.vPozicProtivnik15(j3, 3)
                                                                    ' Before the inner scan, bjk12 must differ from bij
                                                                    ' and bjk11, and columns 6 and 7 must return false
                                                                    ' from fAdvantage_prize.
                                                                    bij2 = myGlobalData.vPozicProtivnik15(j3, 8)
                                                                    'proverka dali dvete kombinazii ne razbivat poziciq
                                                                    'proto vij bileta suzdavat dvete pozicii
                                                                    'dvete dolni kombinzi
                                                                    If ((bjk12 <> bij) And (bjk12 <> bjk11)) And Not (myGlobalData.f2.fAdvantage_prize(j41, -1, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(j42, -1, -1, 0)) Then
                                                                        ' proverka dali pozicii polozitelni
                                                                        For k21 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                            ' Fourth level: a fresh scan of opponent table 15
                                                                            ' for rows keyed by j24 or bjk, reusing d as in the
                                                                            ' other branch.
                                                                            d = myGlobalData.vPozicProtivnik15(k21, 0)
                                                                            Select Case d
                                                                                Case j24, bjk
                                                                                    k13 = myGlobalData.vPozicProtivnik15(k21, 0)
                                                                                    k14 = myGlobalData.vPozicProtivnik15(k21, 1)
                                                                                    k15 = myGlobalData.vPozicProtivnik15(k21, 2)
                                                                                    k16 = myGlobalData.vPozicProtivnik15(k21, 6)
                                                                                    k17 = myGlobalData.vPozicProtivnik15(k21, 7)
                                                                                    bjk13 = myGlobalData.vPozicProtivnik15(k21, 3)
                                                                                    bjk3 = myGlobalData.vPozicProtivnik15(k21, 8)
                                                                                    ' Beyond the column checks, myGlobalData.Protivnik
                                                                                    ' must be "0", or be "+" while bij2 or bjk3 equals
                                                                                    ' 1. Any other value rejects every row.
                                                                                    If (bjk12 <> bjk13) And Not (myGlobalData.f2.fAdvantage_prize(k16, -1, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(k17, -1, -1, 0)) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (bij2 = 1 Or bjk3 = 1))) Then
                                                                                        ' vpl1 always becomes 1. dpl is whichever of j24 and
                                                                                        ' bjk this row was not keyed by.
                                                                                        vpl1 = 0
                                                                                        If vpl1 = 0 Then If d = j24 Then dpl = bjk : vpl1 = 1
                                                                                        If vpl1 = 0 Then If d = bjk Then dpl = j24 : vpl1 = 1

                                                                                        If vpl1 = 1 Then
                                                                                            If Not (myGlobalData.f2.fAdvantage_prize(dpl, -1, -1, 0)) Then
                                                                                                t11 = 0
                                                                                                ' The inner row must share column 1 or 2 with k11 or
                                                                                                ' k12. Otherwise t11 stays 0 and the row is skipped.
                                                                                                If t11 = 0 Then If k14 = k11 Then t1 = k12 : vpl = k15 : t11 = 1
                                                                                                If t11 = 0 Then If k14 = k12 Then t1 = k11 : vpl = k15 : t11 = 1
                                                                                                If t11 = 0 Then If k15 = k11 Then t1 = k12 : vpl = k14 : t11 = 1
                                                                                                If t11 = 0 Then If k15 = k12 Then t1 = k11 : vpl = k14 : t11 = 1


                                                                                                If t11 = 1 Then
                                                                                                    ' Both leftovers must return false from
                                                                                                    ' fAdvantage_prize before the hit is taken.
                                                                                                    If Not (myGlobalData.f2.fAdvantage_prize(t1, -1, -1, 0)) And Not (myGlobalData.f2.fAdvantage_prize(vpl, -1, -1, 0)) Then
                                                                                                        '2001-04-24
                                                                                                        myGlobalData.vPozicIgrok = s
                                                                                                        ' As in the n = 2 branch, the result goes to
                                                                                                        ' myGlobalData.vPozicIgrok and vFlag3, and Exit Sub
                                                                                                        ' ends all scans at the first hit.
                                                                                                        vFlag3 = 1
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    End If

                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            Next
                                                        End If

                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next

        End If
    End Sub
End Class

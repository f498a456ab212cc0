Option Strict Off
Option Explicit On
Partial Public Class myPriv1

#Region "Описание функций до введения массива исключений 1"

    ''' <summary>
    ''' Searches for one defensive pattern anchored on position zz. zz must be a row of table 20,
    ''' appear in column 0 of table 30 and of table 15, and link through two rows of table 27 to a
    ''' further row of table 15. The first chain in table order that passes every test, and whose
    ''' move fCourseIsResolved_2 allows, wins. If no chain passes, or a table count is 0, neither
    ''' vPozicIgrok nor vFlag3 changes.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_13Z_23Z_Plus_23Z_22_Plus_13Z_22()
        Dim kz, zz, zk, zzk As Integer
        Dim iii, iik, vsk, skk As Integer
        Dim kkk, kii, iki, iji, iji2, ii3 As Integer
        Dim zzkk, kkkk, zszz, skkk, ii, kik, kiii As Integer
        Dim kkz, zszk, skkz, ik, ikk As Integer
        Dim kkz2, zszk2, skkz2, ik2, ikk2 As Integer
        Dim zzkzz, zszzk, skkzz, ii2, kii2, kiii2 As Integer
        Dim kkszk, kkszk2, kkszkz, kkszkk As Integer
        ' Every row of table 20 is tried in order. Earlier rows take priority because
        ' the method exits on the first match.
        For iii = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            zz = myGlobalData.vPozicProtivnik20(iii, 0)
            zzk = myGlobalData.vPozicProtivnik20(iii, 1)
            kz = myGlobalData.vPozicProtivnik20(iii, 3)
            zk = myGlobalData.vPozicProtivnik20(iii, 4)
            skk = myGlobalData.vPozicProtivnik20(iii, 5)

            ' The row is skipped unless fPosRoundPos accepts (zz, zzk) and zzk carries no 4Z
            ' advantage.
            If myGlobalData.f2.fPosRoundPos(zz, zzk) = True And myGlobalData.f2.fAdvantage_prize_4Z(zzk) = False Then

                ' Table 30 only has to contain zz in column 0. A repeated row runs the same inner
                ' search again, with the same outcome.
                For kkk = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    zzkk = myGlobalData.vPozicProtivnik30(kkk, 0)
                    Select Case zzkk
                        Case zz
                            For kii = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                zzkk = myGlobalData.vPozicProtivnik15(kii, 0)
                                Select Case zzkk
                                    Case zz
                                        kkkk = myGlobalData.vPozicProtivnik15(kii, 0)
                                        zszz = myGlobalData.vPozicProtivnik15(kii, 1)
                                        skkk = myGlobalData.vPozicProtivnik15(kii, 2)
                                        ii = myGlobalData.vPozicProtivnik15(kii, 6)
                                        kik = myGlobalData.vPozicProtivnik15(kii, 7)
                                        kiii = myGlobalData.vPozicProtivnik15(kii, 3)
                                        ' Both values in columns 6 and 7 of the table 15 row must
                                        ' be free of the 4Z advantage. Column 3 (kiii) is kept so
                                        ' later links can be required to differ from it.
                                        If myGlobalData.f2.fAdvantage_prize_4Z(ii) = False And myGlobalData.f2.fAdvantage_prize_4Z(kik) = False Then
                                            For iki = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                zzkk = myGlobalData.vPozicProtivnik27(iki, 0)
                                                Select Case zzkk
                                                    ' "Case Is = zszz, skkk" matches either value, so a
                                                    ' table 27 row is taken if its column 0 equals
                                                    ' either end of the table 15 pair.
                                                    Case Is = zszz, skkk
                                                        kkz = myGlobalData.vPozicProtivnik27(iki, 0)
                                                        zszk = myGlobalData.vPozicProtivnik27(iki, 1)
                                                        skkz = myGlobalData.vPozicProtivnik27(iki, 2)
                                                        ik = myGlobalData.vPozicProtivnik27(iki, 3)
                                                        ikk = myGlobalData.vPozicProtivnik27(iki, 4)
                                                        ' Neither column 3 nor column 4 of the table 27 row
                                                        ' may equal kiii.
                                                        If (ik <> kiii) And (ikk <> kiii) Then
                                                            ' zszz is tested first, so when zszz equals skkk the
                                                            ' first branch decides. The row was selected by
                                                            ' matching one of the two values, so iik always
                                                            ' reaches 1 here.
                                                            iik = 0
                                                            If iik = 0 Then
                                                                If zzkk = zszz Then
                                                                    kkszk = skkk
                                                                    iik = 1
                                                                End If
                                                            End If
                                                            If iik = 0 Then
                                                                If zzkk = skkk Then
                                                                    kkszk = zszz
                                                                    iik = 1
                                                                End If
                                                            End If
                                                            If iik = 1 Then
                                                                If True Then
                                                                    ' Second scan of table 27 for another row with the
                                                                    ' same column 0 value kkz.
                                                                    For iji = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                        zzkk = myGlobalData.vPozicProtivnik27(iji, 0)
                                                                        Select Case zzkk
                                                                            Case kkz
                                                                                kkz2 = myGlobalData.vPozicProtivnik27(iji, 0)
                                                                                zszk2 = myGlobalData.vPozicProtivnik27(iji, 1)
                                                                                skkz2 = myGlobalData.vPozicProtivnik27(iji, 2)
                                                                                ik2 = myGlobalData.vPozicProtivnik27(iji, 3)
                                                                                ikk2 = myGlobalData.vPozicProtivnik27(iji, 4)
                                                                                ' A row with the same pair in columns 3 and 4 as the
                                                                                ' first row, in either order, falls into the empty
                                                                                ' Then branch and is passed over. This also skips
                                                                                ' the row found at iki itself. Example: ik=4, ikk=9
                                                                                ' rejects rows holding (4,9) or (9,4).
                                                                                If (ik2 = ik And ikk2 = ikk) Or (ik2 = ikk And ikk2 = ik) Then
                                                                                Else
                                                                                    If (ik2 <> kiii) And (ikk2 <> kiii) Then
                                                                                        ' Looks for table 15 rows whose column 0 equals
                                                                                        ' either end of the second table 27 row.
                                                                                        For iji2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                            zzkk = myGlobalData.vPozicProtivnik15(iji2, 0)
                                                                                            Select Case zzkk
                                                                                                Case zszk2, skkz2
                                                                                                    zzkzz = myGlobalData.vPozicProtivnik15(iji2, 0)
                                                                                                    zszzk = myGlobalData.vPozicProtivnik15(iji2, 1)
                                                                                                    skkzz = myGlobalData.vPozicProtivnik15(iji2, 2)
                                                                                                    ii2 = myGlobalData.vPozicProtivnik15(iji2, 6)
                                                                                                    kii2 = myGlobalData.vPozicProtivnik15(iji2, 7)
                                                                                                    kiii2 = myGlobalData.vPozicProtivnik15(iji2, 3)
                                                                                                    ' Column 3 of this row must differ from all five
                                                                                                    ' values already used: kiii, ik, ikk, ik2 and ikk2.
                                                                                                    If (kiii2 <> kiii) And (kiii2 <> ik) And (kiii2 <> ikk) And (kiii2 <> ik2) And (kiii2 <> ikk2) Then
                                                                                                        ' kkszk2 becomes the end of the pair (zszk2, skkz2)
                                                                                                        ' that did not match, and zszk2 is tested first. As
                                                                                                        ' with iik, vsk always becomes 1, because the row
                                                                                                        ' was selected by one of the two values.
                                                                                                        vsk = 0
                                                                                                        If vsk = 0 Then
                                                                                                            If zzkk = zszk2 Then
                                                                                                                kkszk2 = skkz2
                                                                                                                vsk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vsk = 0 Then
                                                                                                            If zzkk = skkz2 Then
                                                                                                                kkszk2 = zszk2
                                                                                                                vsk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vsk = 1 Then
                                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(kkszk2) = False Then
                                                                                                                ' Finds a value shared by the first table 27 pair
                                                                                                                ' (zszk, skkz) and this table 15 pair (zszzk,
                                                                                                                ' skkzz). It keeps the remaining end of each: kkszkz
                                                                                                                ' from the table 27 pair and kkszkk from the table
                                                                                                                ' 15 pair. The four checks run in order and the
                                                                                                                ' first hit wins. Example: zszk=5, skkz=8, zszzk=8,
                                                                                                                ' skkzz=3 fails the first check and meets the
                                                                                                                ' second, giving kkszkz=5 and kkszkk=3. If the pairs
                                                                                                                ' share no value, ii3 stays 0 and the row is
                                                                                                                ' dropped.
                                                                                                                ii3 = 0
                                                                                                                If ii3 = 0 Then
                                                                                                                    If zszzk = zszk Then
                                                                                                                        kkszkz = skkz
                                                                                                                        kkszkk = skkzz
                                                                                                                        ii3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If ii3 = 0 Then
                                                                                                                    If zszzk = skkz Then
                                                                                                                        kkszkz = zszk
                                                                                                                        kkszkk = skkzz
                                                                                                                        ii3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If ii3 = 0 Then
                                                                                                                    If skkzz = zszk Then
                                                                                                                        kkszkz = skkz
                                                                                                                        kkszkk = zszzk
                                                                                                                        ii3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If ii3 = 0 Then
                                                                                                                    If skkzz = skkz Then
                                                                                                                        kkszkz = zszk
                                                                                                                        kkszkk = zszzk
                                                                                                                        ii3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If ii3 = 1 Then
                                                                                                                    ' Both leftover ends must be free of the 4Z
                                                                                                                    ' advantage.
                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(kkszkz) = False And myGlobalData.f2.fAdvantage_prize_4Z(kkszkk) = False Then
                                                                                                                        ' This is the final gate: fCourseIsResolved_2 must
                                                                                                                        ' allow the move at zz with argument 2. A chain that
                                                                                                                        ' passes every other test but fails here is skipped,
                                                                                                                        ' and the search goes on.
                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(zz, 2) Then
                                                                                                                            myGlobalData.vPozicIgrok = zz
                                                                                                                            vFlag3 = 1
                                                                                                                            ' Leaving at once keeps the first match, so later
                                                                                                                            ' rows cannot overwrite vPozicIgrok.
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next iji2
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next iji
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next iki
                                        End If
                                End Select
                            Next kii
                    End Select
                Next kkk
            End If
        Next iii
    End Sub

    ''' <summary>
    ''' Searches for the pattern named in the comment below, anchored on position zk. zk must appear
    ''' in any of columns 0 to 2 of table 30. Two different table 15 rows must start at zk, and for
    ''' each of them a table 20 row must sit at one end of its pair. The first match in table order
    ''' sets vPozicIgrok to zk and vFlag3 to 1. If there is no match, or a table count is 0, nothing
    ''' changes.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_22_Plus_12_24Z_Plus_22_34Z()
        '14Z.14.12_22+12.24Z+22.34Z
        Dim zk As Integer
        Dim iii, iik, vsk As Integer
        Dim kzz, zkz, zkk, kkk As Integer
        Dim kkki, zzkk, kzzkk, zkzkk As Integer
        Dim kii, kkkk, zszz, skkk, ii, kik, kiii As Integer
        Dim kjj, zzszz, kkszz, kskk, skk, kkj, zkj As Integer
        Dim kii2, zz2, kzz2, zkz2, zkk2, kkk2 As Integer
        Dim kii4, zz3, kzz3, zkz3, zkk3, kkk3 As Integer
        Dim kkszzz, kkszzksz As Integer
        ' Every row of table 20 is tried in order, and the earliest passing row wins.
        For iii = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            zk = myGlobalData.vPozicProtivnik20(iii, 0)
            kzz = myGlobalData.vPozicProtivnik20(iii, 1)
            zkz = myGlobalData.vPozicProtivnik20(iii, 3)
            zkk = myGlobalData.vPozicProtivnik20(iii, 4)
            kkk = myGlobalData.vPozicProtivnik20(iii, 5)

            ' Unlike the first pattern, the anchor row is not checked with fPosRoundPos. Only its
            ' column 1 must be free of the 4Z advantage.
            If myGlobalData.f2.fAdvantage_prize_4Z(kzz) = False Then
                For kkki = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    zzkk = myGlobalData.vPozicProtivnik30(kkki, 0)
                    kzzkk = myGlobalData.vPozicProtivnik30(kkki, 1)
                    zkzkk = myGlobalData.vPozicProtivnik30(kkki, 2)
                    ' zk may sit in column 0, 1 or 2 of the table 30 row. A repeated match runs
                    ' the same inner search again, with the same outcome.
                    Select Case zk
                        Case zzkk, kzzkk, zkzkk
                            For kii = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                zzkk = myGlobalData.vPozicProtivnik15(kii, 0)
                                Select Case zzkk
                                    Case zk
                                        kkkk = myGlobalData.vPozicProtivnik15(kii, 0)
                                        zszz = myGlobalData.vPozicProtivnik15(kii, 1)
                                        skkk = myGlobalData.vPozicProtivnik15(kii, 2)
                                        ii = myGlobalData.vPozicProtivnik15(kii, 6)
                                        kik = myGlobalData.vPozicProtivnik15(kii, 7)
                                        kiii = myGlobalData.vPozicProtivnik15(kii, 3)
                                        ' The first table 15 row must have no 4Z advantage in
                                        ' columns 6 and 7. Its column 3 (kiii) then marks it for
                                        ' the next scan.
                                        If myGlobalData.f2.fAdvantage_prize_4Z(ii) = False And myGlobalData.f2.fAdvantage_prize_4Z(kik) = False Then
                                            ' Looks for a second table 15 row with the same column
                                            ' 0. Requiring zkj to differ from kiii rules out the
                                            ' row at kii itself, so the two links come from
                                            ' separate rows.
                                            For kjj = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                zzkk = myGlobalData.vPozicProtivnik15(kjj, 0)
                                                Select Case zzkk
                                                    Case zk
                                                        zzszz = myGlobalData.vPozicProtivnik15(kjj, 0)
                                                        kkszz = myGlobalData.vPozicProtivnik15(kjj, 1)
                                                        kskk = myGlobalData.vPozicProtivnik15(kjj, 2)
                                                        skk = myGlobalData.vPozicProtivnik15(kjj, 6)
                                                        kkj = myGlobalData.vPozicProtivnik15(kjj, 7)
                                                        zkj = myGlobalData.vPozicProtivnik15(kjj, 3)
                                                        If zkj <> kiii And myGlobalData.f2.fAdvantage_prize_4Z(skk) = False And myGlobalData.f2.fAdvantage_prize_4Z(kkj) = False Then
                                                            ' Looks for a table 20 row whose column 0 is either
                                                            ' end of the first table 15 pair. It must pass
                                                            ' fPosRoundPos and carry no 4Z advantage in column
                                                            ' 1.
                                                            For kii2 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                zzkk = myGlobalData.vPozicProtivnik20(kii2, 0)
                                                                Select Case zzkk
                                                                    Case Is = zszz, skkk
                                                                        zz2 = myGlobalData.vPozicProtivnik20(kii2, 0)
                                                                        kzz2 = myGlobalData.vPozicProtivnik20(kii2, 1)
                                                                        zkz2 = myGlobalData.vPozicProtivnik20(kii2, 3)
                                                                        zkk2 = myGlobalData.vPozicProtivnik20(kii2, 4)
                                                                        kkk2 = myGlobalData.vPozicProtivnik20(kii2, 5)
                                                                        If myGlobalData.f2.fPosRoundPos(zz2, kzz2) = True And myGlobalData.f2.fAdvantage_prize_4Z(kzz2) = False Then
                                                                            ' zszz is tested first, so when both ends are equal
                                                                            ' the first branch decides. The row was selected by
                                                                            ' one of these values, so iik always becomes 1.
                                                                            iik = 0
                                                                            If iik = 0 Then
                                                                                If zzkk = zszz Then
                                                                                    kkszzz = skkk
                                                                                    iik = 1
                                                                                End If
                                                                            End If
                                                                            If iik = 0 Then
                                                                                If zzkk = skkk Then
                                                                                    kkszzz = zszz
                                                                                    iik = 1
                                                                                End If
                                                                            End If
                                                                            If iik = 1 Then
                                                                                ' The other end of the first pair (kkszzz) must also
                                                                                ' be free of the 4Z advantage before the second pair
                                                                                ' is checked.
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(kkszzz) = False Then
                                                                                    ' Repeats the same test for the second table 15
                                                                                    ' row's pair (kkszz, kskk), with kkszzksz as the
                                                                                    ' other end. Example: kkszz=6, kskk=11 and a table
                                                                                    ' 20 row starting at 11 gives kkszzksz=6.
                                                                                    For kii4 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                        zzkk = myGlobalData.vPozicProtivnik20(kii4, 0)
                                                                                        Select Case zzkk
                                                                                            Case kkszz, kskk
                                                                                                zz3 = myGlobalData.vPozicProtivnik20(kii4, 0)
                                                                                                kzz3 = myGlobalData.vPozicProtivnik20(kii4, 1)
                                                                                                zkz3 = myGlobalData.vPozicProtivnik20(kii4, 3)
                                                                                                zkk3 = myGlobalData.vPozicProtivnik20(kii4, 4)
                                                                                                kkk3 = myGlobalData.vPozicProtivnik20(kii4, 5)
                                                                                                If myGlobalData.f2.fPosRoundPos(zz3, kzz3) = True And myGlobalData.f2.fAdvantage_prize_4Z(kzz3) = False Then
                                                                                                    vsk = 0
                                                                                                    If vsk = 0 Then
                                                                                                        If zzkk = kkszz Then
                                                                                                            kkszzksz = kskk
                                                                                                            vsk = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vsk = 0 Then
                                                                                                        If zzkk = kskk Then
                                                                                                            kkszzksz = kkszz
                                                                                                            vsk = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vsk = 1 Then
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(kkszzksz) = False Then
                                                                                                            ' This is the final gate on the anchor move. If
                                                                                                            ' fCourseIsResolved_2 refuses it, the search
                                                                                                            ' continues with the next candidate.
                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(zk, 2) Then
                                                                                                                myGlobalData.vPozicIgrok = zk
                                                                                                                vFlag3 = 1
                                                                                                                ' Leaving at once keeps the first match, so later
                                                                                                                ' rows cannot overwrite vPozicIgrok.
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next kii4
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next kii2
                                                        End If
                                                End Select
                                            Next kjj
                                        End If
                                End Select
                            Next kii
                    End Select
                Next kkki
            End If
        Next iii
    End Sub

#End Region


End Class

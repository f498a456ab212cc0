' Searches shared position tables for a move and reports it. The tables are the vPozicIgrok* and
' vPozicProtivnik* arrays, each read only from row 0 to its vNum* count minus 1. Each routine
' nests loops over several tables and links rows by matching column values, for example column 0
' of one table against column 0, or against columns 1 and 2, of another. Candidates are filtered
' through boolean checks on f2 and through the string fields Igrok and Protivnik. On the first
' combination that passes, the routine writes a column value into vPozicIgrok, sets vFlag3 to 1
' and returns. If nothing passes, none of the routines touches vPozicIgrok or vFlag3, so a caller
' that needs to detect failure must reset them first.
Partial Public Class myPriv1
    '15.06.07
    '------------------------------------------------------------------
    Private Sub f3_Advantage_prize_15()
        'это процедура С ПРОИГРЫВАЕМЫМ исходом выполнение упр-я 15 (AdvTyp=1)
        Dim i, j, ii1, n1, m3, j1, i5 As Integer
        Dim k5, ii2, n2, m4, j2, n3, m5, j3 As Integer
        Dim k, j4, i1, n, k1 As Integer
        Dim jj, kk, m1, m2, ii, n4, m6, j5 As Integer
        Dim kkk, m7, m8, jjjj, kkkk, m9, m10 As Integer
        Dim ka4, ii4, m11, j6 As Integer
        ' With vNumPozicIgrok24 = 0 the loop body never runs and the sub returns with the shared
        ' results unchanged.
        For ka4 = 0 To vNumPozicIgrok24 - 1 'пробегаем по всем 24-атакам Игрока
            ' Columns 1, 4 and 5 are the three values tested with fNotToLoseAdvantage below.
            ' Columns 2 and 3 are the values that both 15-rows must differ from. Column 0 is the
            ' join key into the 15-table and the value finally reported.
            ii1 = vPozicIgrok24(ka4, 1) '"призовая" фигура
            i5 = vPozicIgrok24(ka4, 4) 'упреждаем эти поля
            i1 = vPozicIgrok24(ka4, 5)
            n1 = vPozicIgrok24(ka4, 2) '"своя" фигура

            m3 = vPozicIgrok24(ka4, 3) '"своя" фигура
            j1 = vPozicIgrok24(ka4, 0)
            ' In VB And binds tighter than Or, so this reads Igrok = "0" Or (Igrok = "+" And Not
            ' the dagger check), and any other Igrok value rejects the row. Plain And does not
            ' short-circuit, so every f2 call in this test runs even after an earlier one fails.
            If f2.fCourseIsResolved(j1, 2) And (Igrok = "0" Or Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(j1)) _
             And f2.fNotToLoseAdvantage(ii1, n1, -1, 1) _
             And f2.fNotToLoseAdvantage(i5, n1, -1, 1) _
                And f2.fNotToLoseAdvantage(i1, n1, -1, 1) Then
                ' First pass over the 15-table: pick a row keyed by the same column-0 value as the
                ' current 24-row.
                For k5 = 0 To vNumPozicIgrok15 - 1 'пробегаем по всем 15-атакам Игрока
                    j = vPozicIgrok15(k5, 0)
                    ' j is reused only as the key being compared, so ii2 on the next line always
                    ' equals j1.
                    If j = j1 Then
                        ii2 = vPozicIgrok15(k5, 0)
                        m4 = vPozicIgrok15(k5, 1) '"призовая" фигура
                        j2 = vPozicIgrok15(k5, 2)
                        ' Columns 6 and 7 must both pass the check, while for columns 1 and 2 one
                        ' passing is enough because they are joined by Or.
                        m5 = vPozicIgrok15(k5, 6) 'упреждаем эти поля
                        j3 = vPozicIgrok15(k5, 7)
                        n3 = vPozicIgrok15(k5, 3) '"своя" фигура
                        ' Column 3 of the 15-row must differ from both 24-row values in columns 2
                        ' and 3. Here the f2 checks get -1, -1, 0 instead of the 24-row's value
                        ' with -1, 1.
                        If n3 <> n1 And n3 <> m3 And (f2.fNotToLoseAdvantage(m4, -1, -1, 0) Or f2.fNotToLoseAdvantage(j2, -1, -1, 0)) _
                            And f2.fNotToLoseAdvantage(m5, -1, -1, 0) _
                            And f2.fNotToLoseAdvantage(j3, -1, -1, 0) Then

                            ' Second pass over the same table with the same key, looking for a
                            ' partner row. The row k5 itself can never qualify, because it would
                            ' give m2 = n3 and fail the m2 <> n3 test below.
                            For kk = 0 To vNumPozicIgrok15 - 1
                                j = vPozicIgrok15(kk, 0)
                                If j = j1 Then
                                    ii = vPozicIgrok15(kk, 0)
                                    n4 = vPozicIgrok15(kk, 1) '"призовая" фигура
                                    m6 = vPozicIgrok15(kk, 2)
                                    j4 = vPozicIgrok15(kk, 6) 'упреж.поля
                                    m1 = vPozicIgrok15(kk, 7)
                                    m2 = vPozicIgrok15(kk, 3) '"своя" фигура
                                    ' The first row's columns 6 and 7 must not coincide with the
                                    ' partner's columns 1 and 2. For example, if m5 = 12 and the
                                    ' partner's n4 = 12, that partner is rejected. The partner's
                                    ' column 3 must also differ from the first row's column 3 and
                                    ' from both 24-row values.
                                    If m5 <> n4 And m5 <> m6 And j3 <> n4 And j3 <> m6 _
                                        And m2 <> n3 And m2 <> n1 And m2 <> m3 _
                                        And (f2.fNotToLoseAdvantage(n4, -1, -1, 0) Or f2.fNotToLoseAdvantage(m6, -1, -1, 0)) _
                                        And f2.fNotToLoseAdvantage(j4, -1, -1, 0) _
                                        And f2.fNotToLoseAdvantage(m1, -1, -1, 0) Then

                                        ' The result is the shared key value from column 0, not a
                                        ' row index.
                                        vPozicIgrok = j1 'если не получилось...

                                        ' Returning at once makes the first match win, in the
                                        ' order ka4, then k5, then kk.
                                        vFlag3 = 1 '... но процедура вернула 1

                                        Exit Sub
                                    End If
                                End If
                            Next kk

                        End If
                    End If
                Next k5
            End If
        Next ka4

    End Sub
    '------------------------------------------------------------------
    Private Sub fProtection_4_Combo52()
        ' Runs two passes, gg = 0 and gg = 1, over the same chain of opponent tables: 27 to 15 to
        ' 24 to 20, then 30. The passes differ only in how a 30-row is matched and in the first f2
        ' check applied to it. The reported value is the 20-row key j8.
        Dim i, j, n, m, j6, m4 As Integer
        Dim l5, m5 As Integer
        Dim ka, j7, m1, n2 As Integer
        Dim kk, n5, m6, j8 As Integer
        Dim xx, n9, n10, n11, n12, n13, n14, j12, k4, n3, n4 As Integer
        Dim vFlag As Integer
        Dim nn, m7, j9, i3 As Integer
        Dim kkk, n6, m12, j13 As Integer
        Dim jjj, n7, n8, j10, n1, j11 As Integer
        Dim ii As Integer
        Dim jjjj, n15, n16, ii1 As Integer
        Dim gg, mmm, m2, m3 As Integer
        Dim jjj1, nn1 As Integer
        'защита при проигрыше
        'функция (исходом является проигрыш):
        For gg = 0 To 1
            ' Column 0 of the 27-row joins column 0 of the 15-table. Columns 1 and 2 are a pair of
            ' keys into the 24-table. Columns 3 and 4 are the values the 15- and 24-rows must
            ' avoid.
            For ii1 = 0 To vNumPozicProtivnik27 - 1 '27-протвника
                mmm = vPozicProtivnik27(ii1, 0)
                m2 = vPozicProtivnik27(ii1, 1)
                jjjj = vPozicProtivnik27(ii1, 2)
                n15 = vPozicProtivnik27(ii1, 3)
                n16 = vPozicProtivnik27(ii1, 4)
                If 1 = 1 Then
                    For ii = 0 To vNumPozicProtivnik15 - 1 '15-протвника
                        m3 = vPozicProtivnik15(ii, 0)
                        ' m3 is reused at three depths (here, in the 24-loop and in the 30-loop),
                        ' but each use reads the value just assigned at that depth.
                        If m3 = mmm Then
                            j13 = vPozicProtivnik15(ii, 0)
                            ' Columns 1 and 2 of the 15-row form the pair of keys looked up in the
                            ' 20-table, and columns 6 and 7 are checked against the 24-row further
                            ' in.
                            m12 = vPozicProtivnik15(ii, 1) '"своя" фигура
                            j12 = vPozicProtivnik15(ii, 2)
                            n14 = vPozicProtivnik15(ii, 6) 'упреж.поля
                            n13 = vPozicProtivnik15(ii, 7)
                            m5 = vPozicProtivnik15(ii, 3) '"своя" фигура

                            ' The 15-row's column 3 must differ from both 27-row values in columns
                            ' 3 and 4.
                            If m5 <> n15 And m5 <> n16 Then
                                For jjj = 0 To vNumPozicProtivnik24 - 1 '24-протвника
                                    m3 = vPozicProtivnik24(jjj, 0)
                                    jjj1 = m3
                                    ' A 24-row qualifies when its key equals either member of the
                                    ' 27-row pair.
                                    If jjj1 = m2 Or jjj1 = jjjj Then
                                        m7 = vPozicProtivnik24(jjj, 1) '"призовая" фигура
                                        n4 = vPozicProtivnik24(jjj, 4)
                                        n3 = vPozicProtivnik24(jjj, 5) 'упреж.поля
                                        j9 = vPozicProtivnik24(jjj, 2)
                                        i3 = vPozicProtivnik24(jjj, 3) '"своя" фигура
                                        ' The test below requires several things at once. The
                                        ' 24-row's columns 2 and 3 must avoid both 27-row values
                                        ' in columns 3 and 4. Its columns 4 and 5 must differ from
                                        ' the 15-row's columns 6 and 7. fAdvantage_prize_4Z must
                                        ' be false for columns 4 and 5.
                                        n = vPozicProtivnik24(jjj, 0)
                                        'свои
                                        If j9 <> n15 And j9 <> n16 And i3 <> n15 And i3 <> n16 _
                                            And n14 <> n4 And n14 <> n3 _
                                            And n13 <> n4 And n13 <> n3 _
                                            And Not f2.fAdvantage_prize_4Z(n4) And Not f2.fAdvantage_prize_4Z(n3) Then
                                            ' vFlag is reset for every 24-row, and the two checks
                                            ' below store the other member of the 27 pair in j10.
                                            vFlag = 0

                                            'проверка на наличие призовой фигуры у 15-фигуры
                                            If vFlag = 0 Then

                                                ' For example, with m2 = 5, jjjj = 9 and a 24-row
                                                ' key of 9, this check fails and the next one sets
                                                ' j10 = 5. If m2 equals jjjj, this first branch wins
                                                ' and j10 gets that same value.
                                                If m3 = m2 Then
                                                    j10 = jjjj
                                                    vFlag = 1
                                                End If
                                            End If
                                            'проверка на наличие призовой фигуры у 24-фигуры
                                            If vFlag = 0 Then

                                                If m3 = jjjj Then
                                                    j10 = m2
                                                    vFlag = 1
                                                End If
                                            End If
                                            ' Because the 24-row key was already required to match
                                            ' m2 or jjjj, one of the two checks above always sets
                                            ' vFlag to 1 here.
                                            If vFlag = 1 Then ' найдена призовая у 15-фигуры

                                                'и проверка на наличие призовой фигуры у 20-фигуры
                                                If Not f2.fAdvantage_prize_4Z(j10) Then

                                                    ' The 20-table is searched for rows keyed by either
                                                    ' member of the 15-row pair in columns 1 and 2.
                                                    For nn = 0 To vNumPozicProtivnik20 - 1 '20-протвника
                                                        j13 = vPozicProtivnik20(nn, 0)
                                                        nn1 = j13
                                                        If nn1 = j12 Or nn1 = m12 Then
                                                            j11 = j13
                                                            m6 = vPozicProtivnik20(nn, 1) '"призовая" фигура
                                                            ' j8 is the 20-row key, the same value as j13 and
                                                            ' j11, and it is the value reported on success.
                                                            j8 = vPozicProtivnik20(nn, 0)
                                                            n11 = vPozicProtivnik20(nn, 3)
                                                            n10 = vPozicProtivnik20(nn, 4) 'упрежд.поля
                                                            n9 = vPozicProtivnik20(nn, 5)
                                                            'вражеские
                                                            If Not f2.fAdvantage_prize_4Z(m6) Then ' нет призовой

                                                                'проверка на наличие призовой фигуры у 25-фигуры
                                                                vFlag = 0

                                                                ' The same pairing trick as above: k4 becomes the
                                                                ' other member of the 15-row pair. For example, with
                                                                ' m12 = 3, j12 = 7 and a 20-row key of 3, k4 = 7.
                                                                If vFlag = 0 Then

                                                                    If j13 = m12 Then
                                                                        k4 = j12
                                                                        vFlag = 1
                                                                    End If
                                                                End If
                                                                'проверка на наличие призовой фигуры у 29-фигуры
                                                                If vFlag = 0 Then

                                                                    If j13 = j12 Then
                                                                        k4 = m12
                                                                        vFlag = 1
                                                                    End If
                                                                End If
                                                                ' This is always 1 here, since the 20-row key was
                                                                ' required to equal m12 or j12.
                                                                If vFlag = 1 Then ' найдена призовая у 25-фигуры

                                                                    'нет призовой у 30-фигуры
                                                                    If k4 <> m7 And k4 <> n4 And k4 <> n3 Then
                                                                        ' Pass 0 accepts a 30-row when j8 appears in any of
                                                                        ' its four columns.
                                                                        If gg = 0 Then
                                                                            For xx = 0 To vNumPozicProtivnik30 - 1 '30-протвника
                                                                                m3 = vPozicProtivnik30(xx, 0)
                                                                                m4 = vPozicProtivnik30(xx, 1)
                                                                                m1 = vPozicProtivnik30(xx, 2)
                                                                                n2 = vPozicProtivnik30(xx, 3)
                                                                                ' AndAlso evaluates fPosRoundPos first and skips the
                                                                                ' column comparisons when it returns True.
                                                                                If Not f2.fPosRoundPos(j8, m3) _
                                                                                    AndAlso (j8 = m3 Or j8 = m4 Or j8 = m1 Or j8 = n2) Then

                                                                                    ' Main acceptance: fCheck_3Igrok(j8) holds, and
                                                                                    ' fAdvantage_prize_4Z is false for all four values
                                                                                    ' k4, m7, n14 and n13. This branch ignores
                                                                                    ' Protivnik.
                                                                                    If f2.fCheck_3Igrok(j8) And Not f2.fAdvantage_prize_4Z(k4) _
                                                                                        And Not f2.fAdvantage_prize_4Z(m7) _
                                                                                        And Not f2.fAdvantage_prize_4Z(n14) _
                                                                                        And Not f2.fAdvantage_prize_4Z(n13) Then

                                                                                        ' The reported value is the 20-row key, not the
                                                                                        ' matching 30-row's value.
                                                                                        vPozicIgrok = j8
                                                                                        vFlag3 = 1
                                                                                        Exit Sub

                                                                                    ElseIf (f2.fCheck_3Igrok(j8) _
                                                                                          And ((f2.fCheck_4ZIgrok(m7, n14) And Not f2.fAdvantage_prize_4Z(k4) _
                                                                                          And Not f2.fAdvantage_prize_4Z(n13)) _
                                                                                          Or (f2.fCheck_4ZIgrok(m7, n13) _
                                                                                          And Not f2.fAdvantage_prize_4Z(k4) And Not f2.fAdvantage_prize_4Z(n14)) _
                                                                                          Or (f2.fCheck_4ZIgrok(m7, k4) _
                                                                                          And Not f2.fAdvantage_prize_4Z(n14) And Not f2.fAdvantage_prize_4Z(n13)))) Then

                                                                                        ' In the fallback branch, fCheck_4ZIgrok pairs m7
                                                                                        ' with one of n14, n13 or k4, and the remaining two
                                                                                        ' must fail fAdvantage_prize_4Z. The result is taken
                                                                                        ' only when Protivnik = "0"; otherwise the scan
                                                                                        ' continues.
                                                                                        If Protivnik = "0" Then
                                                                                            vPozicIgrok = j8
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next xx
                                                                        End If
                                                                        ' Pass 1 is reached only after pass 0 has finished
                                                                        ' every loop without a result, and it repeats the
                                                                        ' whole chain from the 27-table.
                                                                        If gg = 1 Then
                                                                            'при лидерстве 15-фигуры ф-я не имеет смысла
                                                                            For xx = 0 To vNumPozicProtivnik30 - 1 '30-протвника
                                                                                m3 = vPozicProtivnik30(xx, 0)
                                                                                ' Unlike pass 0, only column 0 of the 30-row is
                                                                                ' matched against j8.
                                                                                If m3 = j8 Then
                                                                                    ' This has the same structure as pass 0, but
                                                                                    ' fPosRoundPos(m6, j8) must be True here instead of
                                                                                    ' fCheck_3Igrok(j8).
                                                                                    If f2.fPosRoundPos(m6, j8) _
                                                                                        And Not f2.fAdvantage_prize_4Z(k4) _
                                                                                        And Not f2.fAdvantage_prize_4Z(m7) _
                                                                                        And Not f2.fAdvantage_prize_4Z(n14) _
                                                                                        And Not f2.fAdvantage_prize_4Z(n13) Then
                                                                                        vPozicIgrok = j8
                                                                                        vFlag3 = 1
                                                                                        Exit Sub

                                                                                    ElseIf (f2.fPosRoundPos(m6, j8) _
                                                                                          And ((f2.fCheck_4ZIgrok(m7, n14) And Not f2.fAdvantage_prize_4Z(k4) _
                                                                                          And Not f2.fAdvantage_prize_4Z(n13)) _
                                                                                          Or (f2.fCheck_4ZIgrok(m7, n13) _
                                                                                          And Not f2.fAdvantage_prize_4Z(k4) And Not f2.fAdvantage_prize_4Z(n14)) _
                                                                                          Or (f2.fCheck_4ZIgrok(m7, k4) _
                                                                                          And Not f2.fAdvantage_prize_4Z(n14) And Not f2.fAdvantage_prize_4Z(n13)))) Then

                                                                                        ' As in pass 0, the fallback counts only when
                                                                                        ' Protivnik = "0".
                                                                                        If Protivnik = "0" Then
                                                                                            vPozicIgrok = j8
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next xx
                                                                        End If
                                                                    End If
                                                                End If ' найдена призовая у 25-фигуры (и проверили на её лидерство)
                                                            End If
                                                        End If
                                                    Next nn
                                                End If ' найдена призовая у 15-фигуры и проверили на её наличие у 20-фигуры
                                            End If
                                        End If
                                    End If
                                Next jjj
                            End If
                        End If
                    Next ii
                End If
            Next ii1
            ' After pass 0 control falls through to pass 1. After pass 1 the sub returns, which is
            ' where Next gg would end the loop anyway.
            If gg = 0 Then
            ElseIf gg = 1 Then
                Exit Sub
            End If
        Next gg
    End Sub
    '------------------------------------------------------------------
    Private Sub fCombo52(ByVal n As Integer)
        'функция (исходом является проигрыш):
        Dim k, j, m, i, jjj As Integer
        ' n selects the side. With n = 2 the Igrok tables are used with fAdvantage_loss and
        ' fCheck_4Z. With n = 1 the Protivnik tables are used with fAdvantage_prize_4Z and
        ' fCheck_4ZIgrok. Any other n does nothing. Both branches report into vPozicIgrok.
        Dim k1, m1 As Integer
        Dim j1, i4, i5 As Integer
        Dim ii, j2, os As Integer
        Dim jj, os1, i6 As Integer
        Dim kk, k2, m2, j5 As Integer
        Dim m5, k5, m6, j7, os3 As Integer
        Dim ii1, ii2, j8 As Integer
        Dim mm, i8, os5 As Integer
        Dim m9, k4, i12, os6 As Integer
        Dim jj1, j12, m13, i15 As Integer
        Dim k6, os7, j13, i16, k3 As Integer
        Dim m16, k10, os8 As Integer
        Dim i17, j14 As Integer
        'при нашем лидерстве
        If n = 2 Then ' при лидерстве БЕЛЫХ
            ' Column 0 joins the 15-table, columns 1 and 2 are the pair of keys into the 24-table,
            ' and columns 3 and 4 are values the 15- and 24-rows must avoid.
            For kk = 0 To vNumPozicIgrok27 - 1 '27
                j = vPozicIgrok27(kk, 0)
                i = vPozicIgrok27(kk, 1)
                m = vPozicIgrok27(kk, 2)
                k1 = vPozicIgrok27(kk, 3)
                m1 = vPozicIgrok27(kk, 4)
                If 1 = 1 Then
                    For ii2 = 0 To vNumPozicIgrok15 - 1
                        ' j8 is reused as the current key at each level (15, then 24, then 20),
                        ' and each use reads its own freshly assigned value.
                        j8 = vPozicIgrok15(ii2, 0)
                        mm = j8
                        If mm = j Then
                            k2 = vPozicIgrok15(ii2, 0)
                            ' Columns 1 and 2 (i15, m5) are the pair of keys into the 20-table.
                            ' Columns 6 and 7 (j12, os7) are tested in the final acceptance, and
                            ' column 3 (k4) is compared on the next line.
                            i15 = vPozicIgrok15(ii2, 1)
                            m5 = vPozicIgrok15(ii2, 2)
                            j12 = vPozicIgrok15(ii2, 6)
                            os7 = vPozicIgrok15(ii2, 7)
                            k4 = vPozicIgrok15(ii2, 3)
                            ' The 15-row's column 3 must differ from both 27-row values in columns
                            ' 3 and 4.
                            If k1 <> k4 And m1 <> k4 Then
                                For jjj = 0 To vNumPozicIgrok24 - 1 '24
                                    j8 = vPozicIgrok24(jjj, 0)
                                    ii1 = j8
                                    If ii1 = i Or ii1 = m Then
                                        ' Column 1 (j2) is the value paired with the others in the
                                        ' fCheck_4Z fallback. Columns 4 and 5 must fail
                                        ' fAdvantage_loss, and columns 2 and 3 must avoid the
                                        ' 27-row values.
                                        j2 = vPozicIgrok24(jjj, 1)
                                        j7 = vPozicIgrok24(jjj, 4)
                                        i12 = vPozicIgrok24(jjj, 5)
                                        j14 = vPozicIgrok24(jjj, 2)
                                        i16 = vPozicIgrok24(jjj, 3)
                                        j13 = vPozicIgrok24(jjj, 0)
                                        If j14 <> k1 And j14 <> m1 _
                                            And i16 <> k1 And i16 <> m1 _
                                            And Not f2.fAdvantage_loss(j7) _
                                            And Not f2.fAdvantage_loss(i12) Then
                                            ' os picks the other member of the 27 pair into jj1.
                                            ' For example, with i = 4, m = 11 and a 24-row key of
                                            ' 11, the first check fails and jj1 = 4.
                                            os = 0
                                            If os = 0 Then
                                                If j8 = i Then
                                                    jj1 = m
                                                    os = 1
                                                End If
                                            End If
                                            If os = 0 Then
                                                If j8 = m Then
                                                    jj1 = i
                                                    os = 1
                                                End If
                                            End If
                                            ' This always holds, because the 24-row key was
                                            ' required to equal i or m.
                                            If os = 1 Then 'найдена призовая у 15-фигуры
                                                'проверка на наличие призовой фигуры у 20-фигуры
                                                If Not f2.fAdvantage_loss(jj1) Then
                                                    ' The 20-table is searched for rows keyed by either
                                                    ' member of the 15-row pair.
                                                    For ii = 0 To vNumPozicIgrok20 - 1 '20
                                                        j8 = vPozicIgrok20(ii, 0)
                                                        k10 = j8
                                                        If k10 = i15 Or k10 = m5 Then
                                                            k3 = j8
                                                            i4 = vPozicIgrok20(ii, 1) 'пр
                                                            If Not f2.fAdvantage_loss(i4) Then
                                                                ' os1 stores the other member of the 15 pair in m2.
                                                                ' For example, i15 = 2, m5 = 6 and a 20-row key of 2
                                                                ' give m2 = 6.
                                                                os1 = 0
                                                                If os1 = 0 Then
                                                                    If j8 = i15 Then
                                                                        m2 = m5
                                                                        os1 = 1
                                                                    End If
                                                                End If
                                                                If os1 = 0 Then
                                                                    If j8 = m5 Then
                                                                        m2 = i15
                                                                        os1 = 1
                                                                    End If
                                                                End If
                                                                If os1 = 1 Then
                                                                    ' This parses as Igrok = "0" Or (Igrok = "+" And m2
                                                                    ' <> j2). After that, fAdvantage_loss must be false
                                                                    ' for all of m2, j2, j12 and os7.
                                                                    If (Igrok = "0" Or Igrok = "+" And m2 <> j2) _
                                                                        And Not f2.fAdvantage_loss(m2) _
                                                                        And Not f2.fAdvantage_loss(j2) _
                                                                        And Not f2.fAdvantage_loss(j12) _
                                                                        And Not f2.fAdvantage_loss(os7) Then
                                                                        ' The reported value is the 20-row key k3.
                                                                        vPozicIgrok = k3
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    ElseIf (f2.fCheck_4Z(j2, j12) _
                                                                        And Not f2.fAdvantage_loss(m2) _
                                                                        And Not f2.fAdvantage_loss(os7)) _
                                                                        Or (f2.fCheck_4Z(j2, os7) _
                                                                        And Not f2.fAdvantage_loss(m2) _
                                                                        And Not f2.fAdvantage_loss(j12)) _
                                                                        Or (f2.fCheck_4Z(j2, m2) _
                                                                        And Not f2.fAdvantage_loss(j12) _
                                                                        And Not f2.fAdvantage_loss(os7)) Then
                                                                        ' The fallback is taken only when Igrok = "0". So
                                                                        ' with Igrok = "+" and m2 = j2, neither branch can
                                                                        ' report this row, and the scan moves on.
                                                                        If Igrok = "0" Then
                                                                            vPozicIgrok = k3
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next ii
                                                End If
                                            End If
                                        End If
                                    End If
                                Next jjj
                            End If
                        End If
                    Next ii2
                End If
            Next kk
        End If
        '-------------------------------------------
        If n = 1 Then ' при лидерстве ЧЕРНЫХ
            ' This mirrors the n = 2 branch on the opponent tables. Its filters use Protivnik,
            ' fAdvantage_prize_4Z and fCheck_4ZIgrok, but the result still goes into vPozicIgrok.
            For kk = 0 To vNumPozicProtivnik27 - 1 '27-протвника
                j = vPozicProtivnik27(kk, 0)
                i = vPozicProtivnik27(kk, 1)
                m = vPozicProtivnik27(kk, 2)
                k1 = vPozicProtivnik27(kk, 3)
                m1 = vPozicProtivnik27(kk, 4)
                If 1 = 1 Then
                    For ii2 = 0 To vNumPozicProtivnik15 - 1 '15-протвника
                        j8 = vPozicProtivnik15(ii2, 0)
                        mm = j8
                        If mm = j Then
                            k2 = vPozicProtivnik15(ii2, 0)
                            i15 = vPozicProtivnik15(ii2, 1)
                            m5 = vPozicProtivnik15(ii2, 2)
                            j12 = vPozicProtivnik15(ii2, 6) 'упр.поля
                            os7 = vPozicProtivnik15(ii2, 7)
                            k4 = vPozicProtivnik15(ii2, 3)
                            ' As in the n = 2 branch, the 15-row's column 3 must differ from the
                            ' 27-row's columns 3 and 4.
                            If k1 <> k4 And m1 <> k4 Then
                                For jjj = 0 To vNumPozicProtivnik24 - 1 '24-протвника
                                    j8 = vPozicProtivnik24(jjj, 0)
                                    ii1 = j8
                                    If ii1 = i Or ii1 = m Then
                                        j2 = vPozicProtivnik24(jjj, 1)
                                        j7 = vPozicProtivnik24(jjj, 4)
                                        i12 = vPozicProtivnik24(jjj, 5)
                                        j14 = vPozicProtivnik24(jjj, 2)
                                        i16 = vPozicProtivnik24(jjj, 3)
                                        j13 = vPozicProtivnik24(jjj, 0)
                                        If j14 <> k1 And j14 <> m1 _
                                            And i16 <> k1 And i16 <> m1 _
                                            And Not f2.fAdvantage_prize_4Z(j7) _
                                            And Not f2.fAdvantage_prize_4Z(i12) Then
                                            ' This uses the same other-member selection as above,
                                            ' storing into jj1.
                                            os = 0
                                            If os = 0 Then
                                                If j8 = i Then
                                                    jj1 = m
                                                    os = 1
                                                End If
                                            End If
                                            If os = 0 Then
                                                If j8 = m Then
                                                    jj1 = i
                                                    os = 1
                                                End If
                                            End If
                                            If os = 1 Then 'найдена призовая у 15-фигуры
                                                'проверка на наличие призовой фигуры у 20-фигуры
                                                If Not f2.fAdvantage_prize_4Z(jj1) Then
                                                    For ii = 0 To vNumPozicProtivnik20 - 1 '20-протвника
                                                        j8 = vPozicProtivnik20(ii, 0)
                                                        k10 = j8
                                                        If k10 = i15 Or k10 = m5 Then
                                                            k3 = j8
                                                            i4 = vPozicProtivnik20(ii, 1) 'пр
                                                            If Not f2.fAdvantage_prize_4Z(i4) Then
                                                                ' m2 again becomes the member of the 15-row pair
                                                                ' that did not match the 20-row key.
                                                                os1 = 0
                                                                If os1 = 0 Then
                                                                    If j8 = i15 Then
                                                                        m2 = m5
                                                                        os1 = 1
                                                                    End If
                                                                End If
                                                                If os1 = 0 Then
                                                                    If j8 = m5 Then
                                                                        m2 = i15
                                                                        os1 = 1
                                                                    End If
                                                                End If
                                                                If os1 = 1 Then
                                                                    ' This parses as Protivnik = "0" Or (Protivnik = "+"
                                                                    ' And m2 <> j2), followed by four
                                                                    ' fAdvantage_prize_4Z checks that must all be false.
                                                                    If (Protivnik = "0" Or Protivnik = "+" And m2 <> j2) _
                                                                        And Not f2.fAdvantage_prize_4Z(m2) _
                                                                        And Not f2.fAdvantage_prize_4Z(j2) _
                                                                        And Not f2.fAdvantage_prize_4Z(j12) _
                                                                        And Not f2.fAdvantage_prize_4Z(os7) Then
                                                                        ' Even on this side the chosen 20-row key is written
                                                                        ' into vPozicIgrok.
                                                                        vPozicIgrok = k3
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    ElseIf (f2.fCheck_4ZIgrok(j2, j12) _
                                                                        And Not f2.fAdvantage_prize_4Z(m2) _
                                                                        And Not f2.fAdvantage_prize_4Z(os7)) _
                                                                        Or (f2.fCheck_4ZIgrok(j2, os7) _
                                                                        And Not f2.fAdvantage_prize_4Z(m2) _
                                                                        And Not f2.fAdvantage_prize_4Z(j12)) _
                                                                        Or (f2.fCheck_4ZIgrok(j2, m2) _
                                                                        And Not f2.fAdvantage_prize_4Z(j12) _
                                                                        And Not f2.fAdvantage_prize_4Z(os7)) Then
                                                                        ' The fallback is taken only when Protivnik = "0";
                                                                        ' otherwise the loops keep searching.
                                                                        If Protivnik = "0" Then
                                                                            vPozicIgrok = k3
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next ii
                                                End If
                                            End If
                                        End If
                                    End If
                                Next jjj
                            End If
                        End If
                    Next ii2
                End If
            Next kk
        End If
    End Sub
    '------------------------------------------------------------------
End Class

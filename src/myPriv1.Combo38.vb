' Chooses a cell for the player by searching the shared tables held in myGlobalData. Each
' procedure reads the player tables (vPozicIgrok15/20/24/27) and the opponent tables
' (vPozicProtivnik15/20/24/26/30, plus vPos44) and matches rows on their column-0 key. Candidates
' are filtered through the f2 helper predicates, and the first match ends the search.
' f3_2_Overlapping is the exception: it scores every candidate and keeps the best. A chosen cell
' goes to myGlobalData.vPozicIgrok and vFlag3 is set to 1. When nothing is found, neither value is
' changed, so whatever they held before remains.
Partial Public Class myPriv1

#Region "Процедуры"

    ''' <summary>
    ''' Runs a three-level join across the 27, 24 and 15 tables and then the 24 table again, and
    ''' picks the first third-level key that survives every filter. n selects the side: 2 searches
    ''' the player tables using fNotToLoseAdvantage and fAdvantage_loss. 1 searches the opponent
    ''' tables using negated fAdvantage_prize and fAdvantage_prize_4Z. n is also passed unchanged to
    ''' fCourseIsResolved. Any other value of n leaves both outputs untouched.
    ''' </summary>
    Private Sub fCombo38(ByVal n As Integer)
        'n - 1 - видели шашку, 2 - идем бить шашку

        Dim a, b, vKlass3, vNo, vKlass1, vVid1, vNo1, vNo2, vNo3, vNoNew3, i, k As Integer


        Dim vX1, vY1, vX2, vY2, vX3, vY3, vXNew3, v5X, v5Y, j, m As Integer
        Dim vVid2, vVid3, vNo4, vNo5, vNo6, vNoNew4, vNo7, vNo8, vNo9, vNo10, vNo11, vNo12, g, h As Integer

        ' The n = 2 branch and the n = 1 branch below have the same structure; only the source
        ' tables and the predicates differ. A change to the matching logic in one branch must be
        ' made in the other as well.
        If n = 2 Then
            'присутствие 2Х Условий (своей)   2 Ромашка - Проигрыш
            For i = 0 To myGlobalData.vNumPozicIgrok27 - 1
                ' Each 27 row supplies a triple of keys in columns 0–2. Columns 3 and 4 hold two
                ' values that every later column-2 or column-3 value from the joined rows must
                ' differ from.
                vX1 = myGlobalData.vPozicIgrok27(i, 0)
                vY1 = myGlobalData.vPozicIgrok27(i, 1)
                vVid1 = myGlobalData.vPozicIgrok27(i, 2)
                vNo2 = myGlobalData.vPozicIgrok27(i, 3)
                vNo3 = myGlobalData.vPozicIgrok27(i, 4)

                For vNo = 0 To myGlobalData.vNumPozicIgrok24 - 1

                    ' A 24 row qualifies only when its column-0 key equals one of the three keys
                    ' of the current 27 row. The two Case clauses together mean "any of the
                    ' three".
                    k = myGlobalData.vPozicIgrok24(vNo, 0)
                    Select Case k
                        Case vX1, vY1
                            v5X = 1
                        Case vVid1
                            v5X = 1
                        Case Else
                            v5X = 0
                    End Select
                    If v5X = 1 Then
                        ' Columns 1, 4 and 5 of the matched 24 row are the three values passed to
                        ' fNotToLoseAdvantage. Column 2 (vNo1) is passed with each of them as the
                        ' second argument.
                        v5Y = myGlobalData.vPozicIgrok24(vNo, 1)
                        j = myGlobalData.vPozicIgrok24(vNo, 4)
                        m = myGlobalData.vPozicIgrok24(vNo, 5)

                        'Advantage  - Проигрыш 
                        vNo1 = myGlobalData.vPozicIgrok24(vNo, 2)
                        vVid3 = myGlobalData.vPozicIgrok24(vNo, 3)
                        vKlass1 = myGlobalData.vPozicIgrok24(vNo, 0)
                        'выигрыш 
                        If (vNo2 <> vNo1 And vNo3 <> vNo1) And myGlobalData.f2.fNotToLoseAdvantage(v5Y, vNo1, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(j, vNo1, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(m, vNo1, -1, 7) Then
                            ' Finds the two triple members other than the matched key. For
                            ' example, with the triple (10, 20, 30) and k = 20, vXNew3 = 10 and
                            ' vNoNew3 = 30. The a flag makes only the first matching branch apply,
                            ' in the order X, Y, Vid. This decides which pair is used if the
                            ' triple holds duplicate keys.
                            a = 0
                            If a = 0 Then
                                If k = vX1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vY1
                                    vNoNew3 = vVid1
                                    a = 1
                                End If
                            End If
                            If a = 0 Then
                                If k = vY1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vX1
                                    vNoNew3 = vVid1
                                    a = 1
                                End If
                            End If
                            If a = 0 Then
                                If k = vVid1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vX1
                                    vNoNew3 = vY1
                                    a = 1
                                End If
                            End If

                            ' k passed the Select filter, so one branch above has always set a to
                            ' 1 at this point.
                            If a = 1 Then
                                For h = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    ' k is reused here and again in the innermost loop. It is safe
                                    ' only because the outer loop reloads k from the 24 table at
                                    ' the start of each iteration.
                                    k = myGlobalData.vPozicIgrok15(h, 0)
                                    Select Case k
                                        Case vXNew3, vNoNew3
                                            v5X = 1
                                        Case Else
                                            v5X = 0
                                    End Select
                                    If v5X = 1 Then
                                        vX2 = myGlobalData.vPozicIgrok15(h, 0)
                                        vY2 = myGlobalData.vPozicIgrok15(h, 1)
                                        vVid2 = myGlobalData.vPozicIgrok15(h, 2)
                                        'Advantage - Проигрыш 
                                        vNo5 = myGlobalData.vPozicIgrok15(h, 6)
                                        vNo6 = myGlobalData.vPozicIgrok15(h, 7)
                                        vNo4 = myGlobalData.vPozicIgrok15(h, 3)

                                        ' The 15 row must match one of the two remaining keys. Its
                                        ' column 3 must also avoid the 27 row's exclusion values,
                                        ' and its columns 6 and 7 must both pass
                                        ' fNotToLoseAdvantage.
                                        If (vNo2 <> vNo4 And vNo3 <> vNo4) And myGlobalData.f2.fNotToLoseAdvantage(vNo5, -1, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vNo6, -1, -1, 7) Then
                                            'выигрыш 
                                            b = 0
                                            ' vNoNew4 becomes whichever of the two remaining keys
                                            ' this 15 row did not match. With the pair (10, 30)
                                            ' and k = 30, vNoNew4 = 10. It is the last unused
                                            ' member of the original triple.
                                            If b = 0 Then
                                                'присутствие 2Х  Условий Противника
                                                If k = vXNew3 Then
                                                    vNoNew4 = vNoNew3
                                                    b = 1
                                                End If
                                            End If
                                            If b = 0 Then
                                                'присутствие 2Х  Условий Противника
                                                If k = vNoNew3 Then
                                                    vNoNew4 = vXNew3
                                                    b = 1
                                                End If
                                            End If

                                            If b = 1 Then
                                                ' The last triple member must not satisfy
                                                ' fAdvantage_loss. Only then does the final search
                                                ' run.
                                                If myGlobalData.f2.fAdvantage_loss(vNoNew4) = False Then
                                                    ' The final level looks for 24 rows keyed by columns
                                                    ' 1 or 2 of the matched 15 row. This k is the
                                                    ' candidate cell that gets returned.
                                                    For g = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                        k = myGlobalData.vPozicIgrok24(g, 0)
                                                        Select Case k
                                                            Case vY2, vVid2
                                                                v5X = 1
                                                            Case Else
                                                                v5X = 0
                                                        End Select
                                                        If v5X = 1 Then
                                                            'Advantage - Проигрыш 
                                                            vNo7 = myGlobalData.vPozicIgrok24(g, 1)
                                                            vNo8 = myGlobalData.vPozicIgrok24(g, 4)
                                                            vNo9 = myGlobalData.vPozicIgrok24(g, 5)
                                                            vNo10 = myGlobalData.vPozicIgrok24(g, 2)
                                                            vNo11 = myGlobalData.vPozicIgrok24(g, 3)
                                                            vNo12 = myGlobalData.vPozicIgrok24(g, 0)

                                                            'выигрыш 
                                                            If (vNoNew4 <> vNo7 And vNoNew4 <> vNo8 And vNoNew4 <> vNo9) And _
                                                               (vNo2 <> vNo10 And vNo3 <> vNo10 And vNo1 <> vNo10 And vVid3 <> vNo10) And _
                                                               (vNo5 <> vNo7 And vNo6 <> vNo7) And _
                                                               (myGlobalData.f2.fCourseIsResolved(k, n)) And myGlobalData.f2.fNotToLoseAdvantage(vNo7, vNo10, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vNo8, vNo10, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vNo9, vNo10, -1, 7) Then
                                                                ' A row is accepted only if all of these hold. The
                                                                ' leftover triple key is absent from its columns 1,
                                                                ' 4 and 5. Its column 2 differs from every
                                                                ' column-2/3 value gathered earlier. Its column 1
                                                                ' differs from the 15 row's columns 6 and 7. The
                                                                ' move passes fCourseIsResolved, and all three
                                                                ' fNotToLoseAdvantage checks pass. Exit Sub leaves
                                                                ' every loop, so the first hit in table order wins.
                                                                myGlobalData.vPozicIgrok = k
                                                                vFlag3 = 1
                                                                Exit Sub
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
                    End If
                Next
            Next
        End If

        ' Mirrors the n = 2 search on the opponent tables. Each fNotToLoseAdvantage check becomes
        ' Not fAdvantage_prize with the same arguments, and fAdvantage_loss is replaced by
        ' fAdvantage_prize_4Z.
        If n = 1 Then
            'присутствие 5Х Условий (Соперника) - Выигрыш 27 Ромашка
            For i = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                vX1 = myGlobalData.vPozicProtivnik27(i, 0)
                vY1 = myGlobalData.vPozicProtivnik27(i, 1)
                vVid1 = myGlobalData.vPozicProtivnik27(i, 2)
                vNo2 = myGlobalData.vPozicProtivnik27(i, 3)
                vNo3 = myGlobalData.vPozicProtivnik27(i, 4)

                For vNo = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                    k = myGlobalData.vPozicProtivnik24(vNo, 0)
                    Select Case k
                        Case vX1, vY1
                            v5X = 1
                        Case vVid1
                            v5X = 1
                        Case Else
                            v5X = 0
                    End Select
                    If v5X = 1 Then
                        v5Y = myGlobalData.vPozicProtivnik24(vNo, 1)
                        j = myGlobalData.vPozicProtivnik24(vNo, 4)
                        m = myGlobalData.vPozicProtivnik24(vNo, 5)

                        'Advantage(4Z) - выигрыш 
                        vNo1 = myGlobalData.vPozicProtivnik24(vNo, 2)
                        vVid3 = myGlobalData.vPozicProtivnik24(vNo, 3)
                        vKlass1 = myGlobalData.vPozicProtivnik24(vNo, 0)
                        'выигрыш 
                        If (vNo2 <> vNo1 And vNo3 <> vNo1) And Not myGlobalData.f2.fAdvantage_prize(v5Y, vNo1, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(j, vNo1, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(m, vNo1, -1, 7) Then
                            a = 0
                            If a = 0 Then
                                If k = vX1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vY1
                                    ' The pair selection is the same as in the n = 2 branch: the
                                    ' two triple members other than the matched key, with the
                                    ' first matching branch winning.
                                    vNoNew3 = vVid1
                                    a = 1
                                End If
                            End If
                            If a = 0 Then
                                If k = vY1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vX1
                                    vNoNew3 = vVid1
                                    a = 1
                                End If
                            End If
                            If a = 0 Then
                                If k = vVid1 Then
                                    'проверка возможности брать (сторона, дорога)
                                    vXNew3 = vX1
                                    vNoNew3 = vY1
                                    a = 1
                                End If
                            End If

                            If a = 1 Then
                                ' The second level walks the opponent 15 table. It keeps rows
                                ' keyed by either remaining triple member whose columns 6 and 7
                                ' both fail fAdvantage_prize.
                                For h = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    k = myGlobalData.vPozicProtivnik15(h, 0)
                                    Select Case k
                                        Case vXNew3, vNoNew3
                                            v5X = 1
                                        Case Else
                                            v5X = 0
                                    End Select
                                    If v5X = 1 Then
                                        vX2 = myGlobalData.vPozicProtivnik15(h, 0)
                                        vY2 = myGlobalData.vPozicProtivnik15(h, 1)
                                        vVid2 = myGlobalData.vPozicProtivnik15(h, 2)
                                        'Advantage(4Z) - выигрыш 
                                        vNo5 = myGlobalData.vPozicProtivnik15(h, 6)
                                        vNo6 = myGlobalData.vPozicProtivnik15(h, 7)
                                        vNo4 = myGlobalData.vPozicProtivnik15(h, 3)

                                        If (vNo2 <> vNo4 And vNo3 <> vNo4) And Not myGlobalData.f2.fAdvantage_prize(vNo5, -1, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vNo6, -1, -1, 7) Then
                                            'выигрыш 
                                            b = 0
                                            If b = 0 Then
                                                'присутствие 2Х  Условий Противника
                                                If k = vXNew3 Then
                                                    ' As before, vNoNew4 is the triple member not
                                                    ' matched by this row. It is the value tested
                                                    ' against fAdvantage_prize_4Z.
                                                    vNoNew4 = vNoNew3
                                                    b = 1
                                                End If
                                            End If
                                            If b = 0 Then
                                                'присутствие 2Х  Условий Противника
                                                If k = vNoNew3 Then
                                                    vNoNew4 = vXNew3
                                                    b = 1
                                                End If
                                            End If
                                            If b = 1 Then
                                                ' The third level runs only when the leftover key
                                                ' fails fAdvantage_prize_4Z. It then scans the
                                                ' opponent 24 table for keys equal to columns 1 or 2
                                                ' of the matched 15 row.
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vNoNew4) Then
                                                    For g = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                        k = myGlobalData.vPozicProtivnik24(g, 0)
                                                        Select Case k
                                                            Case vY2, vVid2
                                                                v5X = 1
                                                            Case Else
                                                                v5X = 0
                                                        End Select
                                                        If v5X = 1 Then

                                                            'Advantage - Проигрыш Советский 
                                                            vNo7 = myGlobalData.vPozicProtivnik24(g, 1)
                                                            vNo8 = myGlobalData.vPozicProtivnik24(g, 4)
                                                            vNo9 = myGlobalData.vPozicProtivnik24(g, 5)
                                                            vNo10 = myGlobalData.vPozicProtivnik24(g, 2)
                                                            vNo11 = myGlobalData.vPozicProtivnik24(g, 3)
                                                            vNo12 = myGlobalData.vPozicProtivnik24(g, 0)

                                                            ' The comparisons are the same as in the n = 2
                                                            ' branch; the three advantage checks are negated
                                                            ' fAdvantage_prize calls. fCourseIsResolved still
                                                            ' receives n, here 1.
                                                            If (vNoNew4 <> vNo7 And vNoNew4 <> vNo8 And vNoNew4 <> vNo9) And _
                                                              (vNo2 <> vNo10 And vNo3 <> vNo10 And vNo1 <> vNo10 And vVid3 <> vNo10) And _
                                                              (vNo5 <> vNo7 And vNo6 <> vNo7) And _
                                                               (myGlobalData.f2.fCourseIsResolved(k, n)) And Not myGlobalData.f2.fAdvantage_prize(vNo7, vNo10, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vNo8, vNo10, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vNo9, vNo10, -1, 7) Then
                                                                ' The opponent-table key k is written to the
                                                                ' player's chosen cell, exactly as in the n = 2
                                                                ' branch.
                                                                myGlobalData.vPozicIgrok = k
                                                                vFlag3 = 1
                                                                Exit Sub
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
                    End If

                Next
            Next
        End If

    End Sub


    ''' <summary>
    ''' Acts only when vPos44 is zero or positive. If the cell passes fCourseIsResolved and fails
    ''' fCheck_7Z, the procedure first looks for an opponent 30 entry related to it through
    ''' fPosRoundPos. If none is found, it picks vPos44 itself.
    ''' </summary>
    Private Sub fProtection_44_4()
        Dim i, h, g, k As Integer

        'защита пешки
        If myGlobalData.vPos44 >= 0 Then
            h = 0
            ' h = 1 blocks both steps below. Or evaluates both calls even when the first already
            ' makes the condition true.
            If myGlobalData.f2.fCourseIsResolved(myGlobalData.vPos44, 1) = False Or _
                 myGlobalData.f2.fCheck_7Z(myGlobalData.vPos44) = True Then
                h = 1
            End If
            If h = 0 Then
                'защита от взятия используемой простой клетки
                For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Returns the first column-0 cell of the opponent 30 table, in table order,
                    ' for which fPosRoundPos(cell, vPos44) is True.
                    g = myGlobalData.vPozicProtivnik30(i, 0)
                    If myGlobalData.f2.fPosRoundPos(g, myGlobalData.vPos44) Then
                        myGlobalData.vPozicIgrok = g
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next
            End If
            ' Reached only when no 30 entry matched, because a match exits the procedure. The
            ' fallback is vPos44 itself.
            If h = 0 Then
                'поиск возможности заблокировать
                myGlobalData.vPozicIgrok = myGlobalData.vPos44
                vFlag3 = 1
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Looks for a key from a player 27 triple that appears in the player 15 table in two rows with
    ''' different column-3 values. Both values must also avoid the 27 row's exclusion values in
    ''' columns 3 and 4.
    ''' </summary>
    Private Sub f3Z_22_Advantage_prize()
        Dim h, i, j, k, v5X, v5Y As Integer
        Dim v5X1, v5Y1 As Integer
        Dim vVid1, vVid2, vVid3, vNo1, vNo2, vNo3, vNo4, vNo5, vNo6, vNo7, vNo8, vKlass1, vKlass2, vY1, vY2, vY3, vY4 As Integer

        'Advantage - выигрыш 
        For i = 0 To myGlobalData.vNumPozicIgrok27 - 1
            v5X1 = myGlobalData.vPozicIgrok27(i, 0)
            v5Y1 = myGlobalData.vPozicIgrok27(i, 1)
            vVid1 = myGlobalData.vPozicIgrok27(i, 2)
            vNo2 = myGlobalData.vPozicIgrok27(i, 3)
            vNo3 = myGlobalData.vPozicIgrok27(i, 4)

            For j = 0 To myGlobalData.vNumPozicIgrok15 - 1
                vKlass1 = myGlobalData.vPozicIgrok15(j, 0)
                Select Case vKlass1
                    Case v5X1, v5Y1
                        v5X = 1
                    Case vVid1
                        v5X = 1
                    Case Else
                        v5X = 0
                End Select
                If v5X = 1 Then
                    ' vY1 is the matched triple key and vNo1 is this row's column 3. The later
                    ' Select Case matches rows whose key equals vY1.
                    vY1 = myGlobalData.vPozicIgrok15(j, 0)
                    vY2 = myGlobalData.vPozicIgrok15(j, 1)
                    vVid2 = myGlobalData.vPozicIgrok15(j, 2)
                    vNo5 = myGlobalData.vPozicIgrok15(j, 6)
                    vNo6 = myGlobalData.vPozicIgrok15(j, 7)
                    vNo1 = myGlobalData.vPozicIgrok15(j, 3)

                    ' The first row's column 3 must avoid both exclusion values before a second
                    ' row is searched for.
                    If (vNo2 <> vNo1 And vNo3 <> vNo1) Then
                        ' The inner scan covers the whole table, including row j itself. Row j can
                        ' never pass, because its column 3 equals vNo1.
                        For h = 0 To myGlobalData.vNumPozicIgrok15 - 1
                            vKlass2 = myGlobalData.vPozicIgrok15(h, 0)
                            Select Case vKlass2
                                Case vY1
                                    vY3 = myGlobalData.vPozicIgrok15(h, 0)
                                    vY4 = myGlobalData.vPozicIgrok15(h, 1)
                                    vVid3 = myGlobalData.vPozicIgrok15(h, 2)
                                    vNo7 = myGlobalData.vPozicIgrok15(h, 6)
                                    vNo8 = myGlobalData.vPozicIgrok15(h, 7)
                                    vNo4 = myGlobalData.vPozicIgrok15(h, 3)

                                    ' A second row is needed whose column 3 differs from both
                                    ' exclusions and from the first row's. For example, with
                                    ' exclusions 4 and 5, rows (key 9, col3 7) and (key 9, col3 8)
                                    ' pick 9. A lone row (9, 7) does not.
                                    If (vNo2 <> vNo4 And vNo3 <> vNo4 And vNo1 <> vNo4) Then
                                        myGlobalData.vPozicIgrok = vY1
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pairs each opponent 20 row with opponent 15 rows that share its key. It picks the first key
    ''' whose 15 row is acceptable. That row's column 3 must avoid the 20 row's columns 3–5, and
    ''' none of its columns 1, 2, 6 and 7 may satisfy fAdvantage_prize.
    ''' </summary>
    Private Sub f4Z_2_Overlapping()
        Dim i, h, j, k, klass1, X, v5Y, v5X As Integer
        Dim vY1, vY2, vY3, vNo1, vNo2, vNo3, vNo4, vNo5, vNo6, vNo7, vKlass1 As Integer

        'расположение  с родной стороны 5Х  рядом
        For X = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            klass1 = myGlobalData.vPozicProtivnik20(X, 0)
            ' Columns 3, 4 and 5 of the 20 row are the values the matched 15 row's column 3 must
            ' avoid.
            vY2 = myGlobalData.vPozicProtivnik20(X, 1)
            vNo2 = myGlobalData.vPozicProtivnik20(X, 3)
            vNo3 = myGlobalData.vPozicProtivnik20(X, 4)
            vNo4 = myGlobalData.vPozicProtivnik20(X, 5)

            For i = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                vKlass1 = myGlobalData.vPozicProtivnik15(i, 0)
                Select Case vKlass1
                    Case klass1
                        v5Y = 1
                    Case Else
                        v5Y = 0
                End Select
                If v5Y = 1 Then

                    vY1 = myGlobalData.vPozicProtivnik15(i, 0)
                    vY3 = myGlobalData.vPozicProtivnik15(i, 1)
                    vNo1 = myGlobalData.vPozicProtivnik15(i, 2)
                    'Advantage - Проигрыш 
                    vNo5 = myGlobalData.vPozicProtivnik15(i, 6)
                    vNo6 = myGlobalData.vPozicProtivnik15(i, 7)
                    vNo7 = myGlobalData.vPozicProtivnik15(i, 3)

                    ' The fourth argument here is 0, unlike the 7 used in fCombo38. All four
                    ' fAdvantage_prize calls run on every match, because And does not
                    ' short-circuit.
                    If (vNo7 <> vNo2 And vNo7 <> vNo3 And vNo7 <> vNo4) And _
                       Not myGlobalData.f2.fAdvantage_prize(vY3, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(vNo1, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(vNo5, -1, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(vNo6, -1, -1, 0) Then
                        myGlobalData.vPozicIgrok = klass1
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Unlike the other procedures, this one does not stop at the first hit. It scores every
    ''' qualifying opponent 24 key with fCountSymbolsInRadius(key, 1, Protivnik) and returns the
    ''' best one.
    ''' </summary>
    Private Sub f3_2_Overlapping()
        Dim i, h, k, j, d, e, s, f As Integer
        Dim vY1, vY2, vY3, vY4, vVid1, vNo2, vNo3, vNo4, vNo5, vNo6, vNo7, vNo8, vkl7, vKlass1 As Integer
        ' d = -1 means no candidate has been found yet. e is never assigned before the loop, so it
        ' starts at the Integer default of 0.
        d = -1

        'рядом не тронутая полная с нами сторона 3 Ромашка
        For i = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            vY1 = myGlobalData.vPozicProtivnik24(i, 1)
            vNo2 = myGlobalData.vPozicProtivnik24(i, 4)
            vNo3 = myGlobalData.vPozicProtivnik24(i, 5)
            vNo4 = myGlobalData.vPozicProtivnik24(i, 2)
            vNo5 = myGlobalData.vPozicProtivnik24(i, 3)
            vkl7 = myGlobalData.vPozicProtivnik24(i, 0)

            ' The 24 key must satisfy fPosRoundPos with the row's own column 3 or column 2. Both
            ' calls are evaluated, because Or does not short-circuit.
            If myGlobalData.f2.fPosRoundPos(vkl7, vNo5) = True Or myGlobalData.f2.fPosRoundPos(vkl7, vNo4) = True Then
                'сравнение счета
                For h = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    vKlass1 = myGlobalData.vPozicProtivnik15(h, 0)
                    Select Case vKlass1
                        Case vkl7
                            vY2 = 1
                        Case Else
                            vY2 = 0
                    End Select
                    If vY2 = 1 Then

                        vY3 = myGlobalData.vPozicProtivnik15(h, 0)
                        vY4 = myGlobalData.vPozicProtivnik15(h, 1)
                        vVid1 = myGlobalData.vPozicProtivnik15(h, 2)
                        vNo7 = myGlobalData.vPozicProtivnik15(h, 6)
                        vNo8 = myGlobalData.vPozicProtivnik15(h, 7)
                        vNo6 = myGlobalData.vPozicProtivnik15(h, 3)

                        ' A 15 row with the same key qualifies only if its column 3 differs from
                        ' the 24 row's columns 2 and 3.
                        If (vNo6 <> vNo4 And vNo6 <> vNo5) Then
                            s = myGlobalData.f2.fCountSymbolsInRadius(vkl7, 1, myGlobalData.Protivnik)
                            ' Because the test is <=, a later candidate with an equal score
                            ' replaces an earlier one. For example, scores 2 for A, 2 for B and 1
                            ' for C leave d = B. A score below 0 would never be chosen, since e
                            ' starts at 0.
                            If e <= s Then
                                e = s
                                d = vkl7
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ' The cell is written only after the full scan; d still at -1 means no candidate
        ' qualified.
        If d <> -1 Then
            myGlobalData.vPozicIgrok = d
            vFlag3 = 1
        Else

        End If
    End Sub

    ''' <summary>
    ''' Checks each player 24 row, using the same value checks and second argument 2 for
    ''' fCourseIsResolved as the n = 2 branch of fCombo38. It also requires that column 1 fail
    ''' fAdvantage_loss. It picks the row's key if that key also appears in the opponent 26 table
    ''' with column 2 equal to 12.
    ''' </summary>
    Private Sub f3_Advantage_prize_8()
        Dim h, i, k, j As Integer
        Dim vY1, vY3, vNo2, vNo3, vNo4, vNo5, vKlass1, vPosNo As Integer


        'Advantage - выигрыш 
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            'Советский 
            vY1 = myGlobalData.vPozicIgrok24(i, 1)
            vNo2 = myGlobalData.vPozicIgrok24(i, 4)
            vNo3 = myGlobalData.vPozicIgrok24(i, 5)
            vNo4 = myGlobalData.vPozicIgrok24(i, 2)
            vNo5 = myGlobalData.vPozicIgrok24(i, 3)
            vKlass1 = myGlobalData.vPozicIgrok24(i, 0)

            ' Columns 1, 4 and 5 are each tested against column 2 with mode 1. All five calls run
            ' on every row, because And does not short-circuit.
            If myGlobalData.f2.fCourseIsResolved(vKlass1, 2) And _
                 myGlobalData.f2.fNotToLoseAdvantage(vY1, vNo4, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(vNo2, vNo4, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(vNo3, vNo4, -1, 1) And Not myGlobalData.f2.fAdvantage_loss(vY1) Then

                For h = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                    vPosNo = myGlobalData.vPozicProtivnik26(h, 2)
                    Select Case vPosNo
                        ' Only opponent 26 rows whose column 2 holds 12 are compared. The key must
                        ' equal column 0 of such a row.
                        Case 12
                            vY3 = myGlobalData.vPozicProtivnik26(h, 0)
                            Select Case vY3
                                Case vKlass1
                                    myGlobalData.vPozicIgrok = vKlass1
                                    vFlag3 = 1
                                    Exit Sub
                            End Select
                    End Select
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same 24 filter as f3_Advantage_prize_8 but without the fAdvantage_loss test. It
    ''' then requires a player 15 row with the same key whose column 3 avoids the 24 row's columns 2
    ''' and 3. Finally, an opponent 24 row keyed by the first row's column 4 or 5 must have a column
    ''' 1 equal to that 15 row's column 1 or column 2.
    ''' </summary>
    Private Sub f3_Advantage_prize_7()
        Dim h, i, k, j As Integer
        Dim a, vY1, vY2, vY3, vY4, vY6, vVid1, vKlass1, vKlass2, vKlass3 As Integer
        Dim vNo2, vNo3, vNo4, vNo5, vNo6, vNo7, vNo8, vNo9, vNo10, vNo11, vNo12, vNo13 As Integer


        'Advantage - выигрыш 
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            'Советский 
            vY1 = myGlobalData.vPozicIgrok24(i, 1)
            vNo2 = myGlobalData.vPozicIgrok24(i, 4)
            vNo3 = myGlobalData.vPozicIgrok24(i, 5)
            vNo4 = myGlobalData.vPozicIgrok24(i, 2)
            vNo5 = myGlobalData.vPozicIgrok24(i, 3)
            vKlass1 = myGlobalData.vPozicIgrok24(i, 0)

            ' Column 3 (vNo5) is not checked here. It is used only as an exclusion value for the
            ' 15 row's column 3.
            If myGlobalData.f2.fCourseIsResolved(vKlass1, 2) And _
                 myGlobalData.f2.fNotToLoseAdvantage(vY1, vNo4, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(vNo2, vNo4, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(vNo3, vNo4, -1, 1) Then

                For h = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    vKlass2 = myGlobalData.vPozicIgrok15(h, 0)
                    Select Case vKlass2
                        Case vKlass1
                            vY2 = myGlobalData.vPozicIgrok15(h, 0)
                            vY3 = myGlobalData.vPozicIgrok15(h, 1)
                            vVid1 = myGlobalData.vPozicIgrok15(h, 2)
                            vNo6 = myGlobalData.vPozicIgrok15(h, 6)
                            vNo7 = myGlobalData.vPozicIgrok15(h, 7)
                            vNo8 = myGlobalData.vPozicIgrok15(h, 3)

                            If (vNo8 <> vNo4 And vNo8 <> vNo5) Then
                                For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    vKlass3 = myGlobalData.vPozicProtivnik24(j, 0)
                                    Select Case vKlass3
                                        ' The opponent 24 rows are looked up by the player row's
                                        ' columns 4 and 5, not by its key.
                                        Case vNo2, vNo3
                                            vY6 = 1
                                        Case Else
                                            vY6 = 0
                                    End Select
                                    If vY6 = 1 Then
                                        vY4 = myGlobalData.vPozicProtivnik24(j, 1)
                                        vNo9 = myGlobalData.vPozicProtivnik24(j, 4)
                                        vNo10 = myGlobalData.vPozicProtivnik24(j, 5)
                                        vNo11 = myGlobalData.vPozicProtivnik24(j, 2)
                                        vNo12 = myGlobalData.vPozicProtivnik24(j, 3)
                                        vNo13 = myGlobalData.vPozicProtivnik24(j, 0)

                                        'Advantage - выигрыш 
                                        a = 0
                                        ' The a flag makes this an either/or test. If the 15 row
                                        ' has column 1 = 6 and column 2 = 8, an opponent row whose
                                        ' column 1 is 6 or 8 selects the player key.
                                        If a = 0 Then
                                            'присутствие 2Х  Условий 
                                            If vY3 = vY4 Then a = 1
                                        End If
                                        If a = 0 Then
                                            If vVid1 = vY4 Then a = 1
                                        End If
                                        If a = 1 Then
                                            myGlobalData.vPozicIgrok = vKlass1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                Next
                            End If
                    End Select
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Unlike f3_Advantage_prize_7, the 24 filter checks only columns 4 and 5, not column 1. The
    ''' chain then goes from player 24 to player 15 to opponent 24 to player 20. The player key is
    ''' chosen when the final 20 row's column 1 passes fNotToLoseAdvantage with mode 0.
    ''' </summary>
    Private Sub f3_Advantage_prize_6()
        Dim h, i, k, j As Integer
        Dim vY1, vY2, vY3, vY4, vY5, vY6, vVid1, vKlass1, vKlass2, vKlass3, vClass4 As Integer
        Dim vNo2, vNo3, vNo4, vNo5, vNo6, vNo7, vNo8, vNo9, vNo10, vNo11, vNo12, vNo13 As Integer


        'Advantage - выигрыш 
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            'Советский 
            vY1 = myGlobalData.vPozicIgrok24(i, 1)
            vNo2 = myGlobalData.vPozicIgrok24(i, 4)
            vNo3 = myGlobalData.vPozicIgrok24(i, 5)
            vNo4 = myGlobalData.vPozicIgrok24(i, 2)
            vNo5 = myGlobalData.vPozicIgrok24(i, 3)
            vKlass1 = myGlobalData.vPozicIgrok24(i, 0)

            If myGlobalData.f2.fCourseIsResolved(vKlass1, 2) And _
                 myGlobalData.f2.fNotToLoseAdvantage(vNo2, vNo4, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(vNo3, vNo4, -1, 1) Then

                For h = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    vKlass2 = myGlobalData.vPozicIgrok15(h, 0)
                    Select Case vKlass2
                        Case vKlass1
                            vY2 = myGlobalData.vPozicIgrok15(h, 0)
                            vY3 = myGlobalData.vPozicIgrok15(h, 1)
                            vVid1 = myGlobalData.vPozicIgrok15(h, 2)
                            vNo6 = myGlobalData.vPozicIgrok15(h, 6)
                            vNo7 = myGlobalData.vPozicIgrok15(h, 7)
                            vNo8 = myGlobalData.vPozicIgrok15(h, 3)

                            ' The 15 row sharing the key must have a column 3 different from the
                            ' 24 row's columns 2 and 3.
                            If (vNo8 <> vNo4 And vNo8 <> vNo5) Then
                                For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    vKlass3 = myGlobalData.vPozicProtivnik24(j, 0)
                                    Select Case vKlass3
                                        ' The opponent 24 table is searched by the player row's
                                        ' column 1 (vY1).
                                        Case vY1
                                            vY6 = 1
                                        Case Else
                                            vY6 = 0
                                    End Select
                                    If vY6 = 1 Then
                                        vY4 = myGlobalData.vPozicProtivnik24(j, 1)
                                        vNo9 = myGlobalData.vPozicProtivnik24(j, 4)
                                        vNo10 = myGlobalData.vPozicProtivnik24(j, 5)
                                        vNo11 = myGlobalData.vPozicProtivnik24(j, 2)
                                        vNo12 = myGlobalData.vPozicProtivnik24(j, 3)
                                        vNo13 = myGlobalData.vPozicProtivnik24(j, 0)

                                        ' The opponent row's column 1 (vY4) is then looked up as a
                                        ' key in the player 20 table. Here k is a loop counter,
                                        ' not a cell.
                                        For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                            vClass4 = myGlobalData.vPozicIgrok20(k, 0)
                                            Select Case vClass4
                                                Case vY4
                                                    vY5 = myGlobalData.vPozicIgrok20(k, 1)
                                                    ' The first 20 row whose column 1 passes this check
                                                    ' ends the search, and the outer player key
                                                    ' (vKlass1) is returned, not any of the intermediate
                                                    ' keys.
                                                    If myGlobalData.f2.fNotToLoseAdvantage(vY5, -1, -1, 0) Then
                                                        myGlobalData.vPozicIgrok = vKlass1
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If
                                            End Select
                                        Next
                                    End If
                                Next
                            End If
                    End Select
                Next
            End If
        Next

    End Sub

#End Region
End Class

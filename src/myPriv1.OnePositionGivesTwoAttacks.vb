' Two search routines scan precomputed position tables for a position that fits a fixed pattern,
' each working on one side chosen by n. With n = 2 they read the vPozicIgrok* tables, with n = 1
' the vPozicProtivnik* tables, and any other n does nothing. On the first hit both store the found
' position in vPozicIgrok, set vFlag3 to 1 and return at once; with no hit they leave both values
' untouched. Both share one step on a row of a 13 table: column 1 must equal one of columns 3 to
' 5, and the other two of those columns are kept as candidates. The first routine then
' cross-checks candidates against the 27, 15 and 5 tables, while the second checks a board cell
' for "B" and then the 2 table.
Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a triple of positions in a 27 table that matches two linked 15 rows, then for a 13
    ''' row whose candidates pass the 27 and 5 tables. The result is written to vPozicIgrok and
    ''' vFlag3 by the first match found in table order, so reordering any table can change the
    ''' answer.
    ''' </summary>
    Private Sub fOnePositionGivesTwoAttacksOnDifferentFlanks1(ByVal n As Integer)

        'даден свободен (без враг на него) квадрат
        'той гарантира две възможни атаки един подвижен играч и цел от враг на размяна
        '2 сегмента от играч дават една атака една цел, сегмент е свързан с II-IV и I-IV клетки
        'сегментите са успоредни на на Z-W и на Y-X страна
        ' централния квадрат е свободен на бойното поле
        'отклоненията от този идеал са предвидени

        Dim I_ViElPunktV1_4444, I_ViElPunktV2_4444, I_ViElPunktV3_4444, I_ViElPunktV4_4444 As Integer
        Dim I_ViElPunktV_I_4_444, I_ViElPunktV_II_4_444, I_ViElPunktV_III_4_444 As Integer
        Dim Pos1_4vzi, Pos2_4vzi, Pos3_4vzi As Integer
        Dim i_1111, viii_3, viii_4 As Integer

        ' The n = 1 block further down repeats these steps on the vPozicProtivnik* tables, but it
        ' still writes its result into vPozicIgrok.
        If n = 2 Then
            ' трудно е атаката обаче става, защото в чужда пещерка е играча 2 на X, 1 на W,3 на Z
            'предвидени са бягствата от пещерка и излизанията от пещерка с П за да ги вземе в размяна

            For vvi = 0 To vNumPozicIgrok27 - 1
                ' Columns 0 to 2 of each 27 row give three positions, and a 15 row counts only
                ' when its column 0 is one of them.
                vPos1 = vPozicIgrok27(vvi, 0)
                vPos2 = vPozicIgrok27(vvi, 1)
                vPos3 = vPozicIgrok27(vvi, 2)
                ' vCountS counts the 15 rows matched for this triple, from 0 up to 2. vPos2_1
                ' keeps the column 0 value of the first match, so later rows with that same value
                ' are skipped by the test below.
                vCountS = 0
                vPos2_1 = -1

                For vvj = 0 To vNumPozicIgrok15 - 1
                    vPos1_1 = vPozicIgrok15(vvj, 0)

                    If vPos1_1 <> vPos2_1 Then
                        If vPos1_1 = vPos1 OrElse vPos1_1 = vPos2 OrElse vPos1_1 = vPos3 Then
                            ' The first matching row stores its columns 1, 2, 0 and 3 for
                            ' comparison with a second row.
                            If vCountS = 0 Then
                                vCountS += 1
                                If vCountS = 1 Then
                                    vPos2_1 = vPos1_1
                                    I_ViElPunktV1_4444 = vPozicIgrok15(vvj, 1)
                                    I_ViElPunktV2_4444 = vPozicIgrok15(vvj, 2)
                                    I_ViElPunktV3_4444 = vPozicIgrok15(vvj, 0)
                                    I_ViElPunktV4_4444 = vPozicIgrok15(vvj, 3)
                                End If
                            ElseIf vCountS = 1 Then
                                ' A second row must share a value with the first: its column 1 or
                                ' 2 must equal the first row's column 1 or 2, and its column 3
                                ' must differ. For example, with a first row of columns 1 and 2 =
                                ' 7 and 9 and column 3 = 0, a row with column 1 = 9 and column 3 =
                                ' 1 passes, but the same row with column 3 = 0 fails.
                                If (I_ViElPunktV1_4444 = vPozicIgrok15(vvj, 1) Or I_ViElPunktV2_4444 = vPozicIgrok15(vvj, 1) Or _
                                I_ViElPunktV1_4444 = vPozicIgrok15(vvj, 2) Or I_ViElPunktV2_4444 = vPozicIgrok15(vvj, 2)) And _
                                I_ViElPunktV4_4444 <> vPozicIgrok15(vvj, 3) Then
                                    vCountS += 1
                                    If vCountS = 2 Then
                                        I_ViElPunktV_II_4_444 = vPozicIgrok15(vvj, 1)
                                        I_ViElPunktV_III_4_444 = vPozicIgrok15(vvj, 2)
                                        I_ViElPunktV_I_4_444 = vPozicIgrok15(vvj, 0)

                                        ' The 13 table is scanned only after two linked 15 rows
                                        ' are found. The Exit For after this scan leaves the 15
                                        ' loop, so each triple is tested with at most one pair.
                                        For i_1111 = 0 To vNumPozicIgrok13 - 1
                                            ' Rows whose column 8 or 9 equals any of the three
                                            ' positions fall into the empty Then branch and are
                                            ' passed over.
                                            If vPozicIgrok13(i_1111, 8) = vPos1 Or vPozicIgrok13(i_1111, 8) = vPos2 Or vPozicIgrok13(i_1111, 8) = vPos3 Or _
                                            vPozicIgrok13(i_1111, 9) = vPos1 Or vPozicIgrok13(i_1111, 9) = vPos2 Or vPozicIgrok13(i_1111, 9) = vPos3 Then
                                            Else
                                                vPos1_1 = vPozicIgrok13(i_1111, 3)
                                                vPos2_1 = vPozicIgrok13(i_1111, 4)
                                                vPos3_1 = vPozicIgrok13(i_1111, 5)
                                                vPos4_1 = vPozicIgrok13(i_1111, 1)
                                                ' Column 1 must equal one of columns 3 to 5, and the
                                                ' other two become candidates along with column 0.
                                                ' For example, columns 3 to 5 = 10, 11, 12 with
                                                ' column 1 = 11 give 10 and 12, while column 1 = 20
                                                ' skips the row. If columns 3 to 5 repeat a value,
                                                ' the first matching Case decides.
                                                Select Case vPos4_1
                                                    Case vPos1_1
                                                        Pos1_4vzi = vPos2_1
                                                        Pos2_4vzi = vPos3_1
                                                    Case vPos2_1
                                                        Pos1_4vzi = vPos1_1
                                                        Pos2_4vzi = vPos3_1
                                                    Case vPos3_1
                                                        Pos1_4vzi = vPos1_1
                                                        Pos2_4vzi = vPos2_1
                                                    Case Else
                                                        GoTo I_ForvvjiNextiElPunktV41
                                                End Select
                                                Pos3_4vzi = vPozicIgrok13(i_1111, 0)


                                                ' Resetting these values overwrites the 15 row
                                                ' bookkeeping, which is not read again because the
                                                ' 15 loop is left once this scan ends.
                                                vCountS = 0
                                                vPos2_1 = -1

                                                ' Stops at the first 27 row whose column 0 is a
                                                ' candidate, so vCountS ends at 0 or 1 and vPos2_1
                                                ' keeps the candidate found. Here the inequality
                                                ' test compares against -1.
                                                For viii_3 = 0 To vNumPozicIgrok27 - 1
                                                    vPos1_1 = vPozicIgrok27(viii_3, 0)

                                                    If vPos1_1 <> vPos2_1 Then
                                                        Select Case vPos1_1
                                                            Case Pos1_4vzi, Pos2_4vzi, Pos3_4vzi
                                                                vPos2_1 = vPos1_1
                                                                vCountS += 1
                                                                GoTo I_get_nadou_t
                                                        End Select
                                                    End If
                                                Next
I_get_nadou_t:

                                                ' When no candidate appears in the 27 table, the
                                                ' scan goes on to the next 13 row.
                                                If vCountS = 0 Then
                                                    GoTo I_ForvvjiNextiElPunktV41
                                                End If

                                                ' A 5 entry wins only if it is a candidate, differs
                                                ' from the candidate found in the 27 table, and
                                                ' equals column 0 of the first or second matched 15
                                                ' row. For example, with candidates 10, 12 and 30,
                                                ' where the 27 table gave 10, an entry 12 that
                                                ' equals the first 15 row's column 0 wins, while an
                                                ' entry 10 is rejected.
                                                For viii_4 = 0 To vNumPozicIgrok5 - 1
                                                    vPos1_1 = vPozicIgrok5(viii_4)

                                                    If vPos1_1 <> vPos2_1 Then
                                                        Select Case vPos1_1
                                                            Case Pos1_4vzi, Pos2_4vzi, Pos3_4vzi
                                                                If vPos1_1 = I_ViElPunktV3_4444 Or vPos1_1 = I_ViElPunktV_I_4_444 Then
                                                                    ' The first winning entry ends the whole search.
                                                                    ' Entries later in the 5 table and rows later in the
                                                                    ' 13 table are not examined.
                                                                    vPozicIgrok = vPos1_1
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                        End Select
                                                    End If
                                                Next
                                            End If
' This is the continue point of the 13 loop, reached both from the skips above and by normal
' fall-through.
I_ForvvjiNextiElPunktV41:
                                        Next
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If


        ' Same search as the n = 2 block, but on the vPozicProtivnik tables. The result goes into
        ' vPozicIgrok just the same.
        If n = 1 Then
            ' трудно е атаката обаче става, защото в чужда пещерка е играча 2 на X, 1 на W,3 на Z

            For vvi = 0 To vNumPozicProtivnik27 - 1
                vPos1 = vPozicProtivnik27(vvi, 0)
                vPos2 = vPozicProtivnik27(vvi, 1)
                vPos3 = vPozicProtivnik27(vvi, 2)
                ' For each triple, vCountS and vPos2_1 restart at 0 and -1 before the 15 rows are
                ' matched again.
                vCountS = 0
                vPos2_1 = -1

                For vvj = 0 To vNumPozicProtivnik15 - 1
                    vPos1_1 = vPozicProtivnik15(vvj, 0)

                    If vPos1_1 <> vPos2_1 Then
                        If vPos1_1 = vPos1 OrElse vPos1_1 = vPos2 OrElse vPos1_1 = vPos3 Then
                            If vCountS = 0 Then
                                vCountS += 1
                                If vCountS = 1 Then
                                    vPos2_1 = vPos1_1
                                    I_ViElPunktV1_4444 = vPozicProtivnik15(vvj, 1)
                                    I_ViElPunktV2_4444 = vPozicProtivnik15(vvj, 2)
                                    I_ViElPunktV3_4444 = vPozicProtivnik15(vvj, 0)
                                    I_ViElPunktV4_4444 = vPozicProtivnik15(vvj, 3)
                                End If
                            ElseIf vCountS = 1 Then
                                ' The second row must share column 1 or 2 with the first and have
                                ' a different column 3, as in the n = 2 block.
                                If (I_ViElPunktV1_4444 = vPozicProtivnik15(vvj, 1) Or I_ViElPunktV2_4444 = vPozicProtivnik15(vvj, 1) Or _
                                I_ViElPunktV1_4444 = vPozicProtivnik15(vvj, 2) Or I_ViElPunktV2_4444 = vPozicProtivnik15(vvj, 2)) And _
                                I_ViElPunktV4_4444 <> vPozicProtivnik15(vvj, 3) Then
                                    vCountS += 1
                                    If vCountS = 2 Then
                                        I_ViElPunktV_II_4_444 = vPozicProtivnik15(vvj, 1)
                                        I_ViElPunktV_III_4_444 = vPozicProtivnik15(vvj, 2)
                                        I_ViElPunktV_I_4_444 = vPozicProtivnik15(vvj, 0)

                                        ' Reached only once two linked 15 rows exist for the
                                        ' current triple. Exit For after this loop moves on to the
                                        ' next triple.
                                        For i_1111 = 0 To vNumPozicProtivnik13 - 1
                                            If vPozicProtivnik13(i_1111, 8) = vPos1 Or vPozicProtivnik13(i_1111, 8) = vPos2 Or vPozicProtivnik13(i_1111, 8) = vPos3 Or _
                                            vPozicProtivnik13(i_1111, 9) = vPos1 Or vPozicProtivnik13(i_1111, 9) = vPos2 Or vPozicProtivnik13(i_1111, 9) = vPos3 Then
                                            Else
                                                vPos1_1 = vPozicProtivnik13(i_1111, 3)
                                                vPos2_1 = vPozicProtivnik13(i_1111, 4)
                                                vPos3_1 = vPozicProtivnik13(i_1111, 5)
                                                vPos4_1 = vPozicProtivnik13(i_1111, 1)
                                                ' Column 1 picks which of columns 3 to 5 to drop,
                                                ' and a row where it matches none is skipped.
                                                Select Case vPos4_1
                                                    Case vPos1_1
                                                        Pos1_4vzi = vPos2_1
                                                        Pos2_4vzi = vPos3_1
                                                    Case vPos2_1
                                                        Pos1_4vzi = vPos1_1
                                                        Pos2_4vzi = vPos3_1
                                                    Case vPos3_1
                                                        Pos1_4vzi = vPos1_1
                                                        Pos2_4vzi = vPos2_1
                                                    Case Else
                                                        GoTo I_ForvvjiNextiElPunktV41Prot
                                                End Select
                                                Pos3_4vzi = vPozicProtivnik13(i_1111, 0)


                                                vCountS = 0
                                                vPos2_1 = -1

                                                ' The first 27 row whose column 0 is a candidate
                                                ' sets vCountS to 1 and leaves the loop through the
                                                ' GoTo.
                                                For viii_3 = 0 To vNumPozicProtivnik27 - 1
                                                    vPos1_1 = vPozicProtivnik27(viii_3, 0)

                                                    If vPos1_1 <> vPos2_1 Then
                                                        Select Case vPos1_1
                                                            Case Pos1_4vzi, Pos2_4vzi, Pos3_4vzi
                                                                vPos2_1 = vPos1_1
                                                                vCountS += 1
                                                                GoTo I_get_nadou_tProt
                                                        End Select
                                                    End If
                                                Next
I_get_nadou_tProt:

                                                If vCountS = 0 Then
                                                    GoTo I_ForvvjiNextiElPunktV41Prot
                                                End If

                                                ' The candidate accepted from the 5 table must
                                                ' differ from the one found in the 27 table and must
                                                ' equal column 0 of one of the two matched 15 rows.
                                                For viii_4 = 0 To vNumPozicProtivnik5 - 1
                                                    vPos1_1 = vPozicProtivnik5(viii_4)

                                                    If vPos1_1 <> vPos2_1 Then
                                                        Select Case vPos1_1
                                                            Case Pos1_4vzi, Pos2_4vzi, Pos3_4vzi
                                                                If vPos1_1 = I_ViElPunktV3_4444 Or vPos1_1 = I_ViElPunktV_I_4_444 Then
                                                                    vPozicIgrok = vPos1_1
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                        End Select
                                                    End If
                                                Next
                                            End If
' This is the continue point for the next 13 row in the n = 1 block.
I_ForvvjiNextiElPunktV41Prot:
                                        Next
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' For each 13 row whose column 0 cell on the side's board holds "B", takes the two candidates
    ''' from columns 3 to 5. The first entry of the 2 table that equals either candidate becomes the
    ''' result in vPozicIgrok, with vFlag3 set to 1.
    ''' </summary>
    Private Sub f1_2_4Z_and_3(ByVal n As Integer)
        '2 сегмента в съдършено изражение ( или почти) който излизат 
        'ако средната клетка на жертвен играч не е обстрелвана от чужд преди удара обаче го обстрелва след удара
        'той се бие с играч 4 стоящ на В, с който е чрез безопасна крива линия ,връща се на Клетка играч 4/3

        If n = 2 Then
            For vvi = 0 To vNumPozicIgrok13 - 1
                vvL = vPozicIgrok13(vvi, 0)
                ' After fRez_N is called with vSizePole2 and the position in vvL, f.j and f.i
                ' serve as the two indices into vpole4_2. The cell is therefore read right after
                ' this call.
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                s2 = vpole4_2(myGlobalData.f.j, myGlobalData.f.i)
                ' Only rows whose column 0 cell holds "B" are examined further, and every other
                ' row goes straight to the next one.
                If s2 <> "B" Then
                    GoTo I_PriMahane1_2_4Z_and_3Next1
                End If
                vPos1_1 = vPozicIgrok13(vvi, 3)
                vPos2_1 = vPozicIgrok13(vvi, 4)
                vPos3_1 = vPozicIgrok13(vvi, 5)
                vPos4_1 = vPozicIgrok13(vvi, 1)

                ' Column 1 must equal one of columns 3 to 5, and the other two become vPos1 and
                ' vPos2. For example, 4, 5, 6 with column 1 = 4 give 5 and 6.
                Select Case vPos4_1
                    Case vPos1_1
                        vPos1 = vPos2_1
                        vPos2 = vPos3_1
                    Case vPos2_1
                        vPos1 = vPos1_1
                        vPos2 = vPos3_1
                    Case vPos3_1
                        vPos1 = vPos1_1
                        vPos2 = vPos2_1
                    Case Else
                        GoTo I_PriMahane1_2_4Z_and_3Next1
                End Select

                ' The order of the 2 table decides the result: its first entry equal to vPos1 or
                ' vPos2 is taken, and the method returns.
                For vvj = 0 To vNumPozicIgrok2 - 1
                    vPos1_1 = vPozicIgrok2(vvj)

                    Select Case vPos1_1
                        Case vPos1, vPos2
                            vPozicIgrok = vPos1_1
                            vFlag3 = 1
                            Return
                    End Select
                Next
I_PriMahane1_2_4Z_and_3Next1:
            Next
        End If
        ' Same steps as above, but using vpole4_1 and the vPozicProtivnik tables. The found
        ' position is still stored in vPozicIgrok.
        If n = 1 Then

            For vvi = 0 To vNumPozicProtivnik13 - 1
                vvL = vPozicProtivnik13(vvi, 0)
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                ' The cell is read right after fRez_N, which is called with the position from this
                ' row.
                s2 = vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                If s2 <> "B" Then
                    GoTo I_PriMahane1_2_4Z_and_3Next1Prot
                End If
                vPos1_1 = vPozicProtivnik13(vvi, 3)
                vPos2_1 = vPozicProtivnik13(vvi, 4)
                vPos3_1 = vPozicProtivnik13(vvi, 5)
                vPos4_1 = vPozicProtivnik13(vvi, 1)

                ' If column 1 matches none of columns 3 to 5, the row is skipped.
                Select Case vPos4_1
                    Case vPos1_1
                        vPos1 = vPos2_1
                        vPos2 = vPos3_1
                    Case vPos2_1
                        vPos1 = vPos1_1
                        vPos2 = vPos3_1
                    Case vPos3_1
                        vPos1 = vPos1_1
                        vPos2 = vPos2_1
                    Case Else
                        GoTo I_PriMahane1_2_4Z_and_3Next1Prot
                End Select

                ' The first vPozicProtivnik2 entry equal to either kept position ends the method
                ' with vFlag3 set to 1.
                For vvj = 0 To vNumPozicProtivnik2 - 1
                    vPos1_1 = vPozicProtivnik2(vvj)

                    Select Case vPos1_1

                        Case vPos1, vPos2
                            vPozicIgrok = vPos1_1
                            vFlag3 = 1
                            Return
                    End Select
                Next
I_PriMahane1_2_4Z_and_3Next1Prot:
            Next
        End If
    End Sub

End Class

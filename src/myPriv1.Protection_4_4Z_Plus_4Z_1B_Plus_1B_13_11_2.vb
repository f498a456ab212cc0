' Holds two private search routines of myPriv1 that scan the opponent position tables in
' myGlobalData (vPozicProtivnik20, 30, 13, 24, 12 and 15) for a field f meeting a chain of
' conditions. On the first hit each routine writes f into myGlobalData.vPozicIgrok, sets vFlag3 to
' 1 and returns at once. Both start from table 20 rows whose pair (f, R) passes the f2 checks and
' the Igrok rule, and both require f to be a key of table 30. The first routine follows R into
' table 13 and then threads the leftover fields through table 24, table 12, a second pass over
' table 24, and table 15. At each stage it drops the field just matched and requires the rest to
' fail fAdvantage_prize_4Z or its _2 variant. The second routine goes from f into table 15 and
' back into table 20, and when nothing matches neither routine changes vPozicIgrok or vFlag3.
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a field f that starts the six-field chain described below, walking table 20,
    ''' then 30, 13, 24, 12, 24 again and 15. At each stage it carries forward only the fields not
    ''' yet matched, and it succeeds only when the three fields left at the end all fail
    ''' fAdvantage_prize_4Z. The loops are fully nested, so the work grows with the product of the
    ''' table sizes.
    ''' </summary>
    Private Sub fProtection_4_4Z_Plus_4Z_1B_Plus_1B_13_11_2_Plus_11_23_2()
        'дополнительная проверка защиты 6 полей, предотвращение ситуации 1B_1б_Plus_13_11_2_Plus_11_23_2 (VAR)
        '======================================================================================================================
        'стоит задача каптуры диагональной клетки
        '6 полей, диагональ=f, в смежных по ее сторонам 2(Q,R) (каптурущие клетки), на оставшихся 3 - 2 оппонента провоцируют поражение по диагонали f
        'и третий оппонент на клетке s защищает вторую классическую защиту p, а третье поле защиты не имеет
        'ходом на поле p оппоненты захватывают классическую защиту и добиваются стоянки на поле f
        Dim npp30, npp13, npp12, npp24, npp24_2, npp15 As Integer
        ' These are declared at method scope, so they keep values from one row to the next. Each
        ' is assigned by a selection block below before it is read in the same pass: either the
        ' block is guaranteed to fire, or its flag is checked before use.
        Dim ZctAA_2_A, ZctAA_2_D, ZctAA_3_A, ZctAA_3_D, ZctAAA_1_D, ZctAAA_2_A, ZctAAA_2_D As Integer
        ' With the start fixed at 0, every row of table 20 is a candidate. If vNumPozicProtivnik20
        ' is zero, the loop body never runs and the routine exits with nothing changed.
        Dim i0 As Integer = 0
        For i1 = i0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim f As Integer = myGlobalData.vPozicProtivnik20(i1, 0) 'начальное поле провоцируемого по диагонали оппонента
            Dim R As Integer = myGlobalData.vPozicProtivnik20(i1, 1) 'поле захвата провоцируемого оппонента
            Dim P As Integer = myGlobalData.vPozicProtivnik20(i1, 3) 'поле классической защиты
            Dim Q As Integer = myGlobalData.vPozicProtivnik20(i1, 4)
            Dim S As Integer = myGlobalData.vPozicProtivnik20(i1, 5)
            ' VB And and Or do not short-circuit, so every f2 call in this condition runs on every
            ' row. And binds tighter than Or, so the Igrok part reads as Igrok = "0" Or (Igrok =
            ' "+" And Not fCheck_DangerousCagesAtDagger(f)). Any other Igrok value rejects the
            ' row.
            If myGlobalData.f2.fPosRoundPos(f, R) And myGlobalData.f2.fCourseIsResolved(f, 2) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(f)) Then
                For npp30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    Dim A As Integer = myGlobalData.vPozicProtivnik30(npp30, 0) '2й городовой (отвлекающий)
                    ' Only table 30 rows whose column 0 equals f pass, so A always equals f. If f
                    ' appears in several rows, the whole inner search repeats for each of them.
                    If A = f Then
                        ' Table 13 rows are tried one by one, and a row qualifies when R equals
                        ' any of its columns 0, 3, 4 or 5.
                        For npp13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            Dim B As Integer = myGlobalData.vPozicProtivnik13(npp13, 0) 'городовой, охраняющий диагональ
                            Dim T As Integer = myGlobalData.vPozicProtivnik13(npp13, 3) 'границ клетка защиты диаг.делта
                            Dim D As Integer = myGlobalData.vPozicProtivnik13(npp13, 4) 'границ клетка защиты диаг.сигма
                            Dim S24 As Integer = myGlobalData.vPozicProtivnik13(npp13, 5) 'граница, смежная с защитной клеткой 2го городового
                            If R = B Or R = T Or R = D Or R = S24 Then
                                Dim ZctOpp_1_A, ZctOpp_1_D, ZctOpp_1_S As Integer

                                Dim Flag_Strel As Integer = 0 'стрелки "S"

                                Dim ZctA_3 As Integer = myGlobalData.vPozicProtivnik13(npp13, 0)
                                Dim ZctA_4 As Integer = myGlobalData.vPozicProtivnik13(npp13, 3) 'первая незащита городового, охраняющего диагональ
                                Dim ZctA_5 As Integer = myGlobalData.vPozicProtivnik13(npp13, 4)
                                Dim ZctA_6 As Integer = myGlobalData.vPozicProtivnik13(npp13, 5)
                                Dim ZctA_7 As Integer = myGlobalData.vPozicProtivnik13(npp13, 8)
                                Dim ZctA_8 As Integer = myGlobalData.vPozicProtivnik13(npp13, 9)
                                ' Columns 8 and 9 of the qualifying row must both fail
                                ' fAdvantage_prize_4Z before the leftover fields are worked out.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctA_7) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctA_8) Then  '4z 4z

                                    ' These four blocks remove R from the set {B, T, D, S24} and
                                    ' keep the other three as ZctOpp_1_A, ZctOpp_1_D and
                                    ' ZctOpp_1_S. The row already passed the R test, so one block
                                    ' always fires. If R equals several columns, the earliest in
                                    ' the order B, T, D, S24 wins. Flag_Strel starts at 0 for each
                                    ' table 13 row through its initializer. Example: B=10, T=11,
                                    ' D=12, S24=13 and R=12 give A=10, D=11, S=13.
                                    If Flag_Strel = 0 Then
                                        If R = B Then
                                            ZctOpp_1_A = T : ZctOpp_1_D = D : ZctOpp_1_S = S24 : Flag_Strel = 1
                                        End If
                                    End If
                                    If Flag_Strel = 0 Then
                                        If R = T Then
                                            ZctOpp_1_A = B : ZctOpp_1_D = D : ZctOpp_1_S = S24 : Flag_Strel = 1
                                        End If
                                    End If

                                    If Flag_Strel = 0 Then
                                        If R = D Then
                                            ZctOpp_1_A = B : ZctOpp_1_D = T : ZctOpp_1_S = S24 : Flag_Strel = 1
                                        End If
                                    End If
                                    If Flag_Strel = 0 Then
                                        If R = S24 Then
                                            ZctOpp_1_A = B : ZctOpp_1_D = T : ZctOpp_1_S = D : Flag_Strel = 1
                                        End If
                                    End If

                                    If Flag_Strel = 1 Then
                                        ' B is reused here as the key of each table 24 row. The
                                        ' table 13 value is no longer needed once the leftovers
                                        ' are chosen, and the next table 13 row reloads it.
                                        For npp24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1     'Добавлена проверка, не становится ли защищенный предмет жертвой (жертва в соседстве городового)
                                            B = myGlobalData.vPozicProtivnik24(npp24, 0)
                                            ' A table 24 row joins the chain when its key is one
                                            ' of the three leftover fields. Its columns 2 and 3
                                            ' are kept as ZctAA_1_A and ZctAA_1_D for the
                                            ' duplicate test in the second table 24 pass. Its key
                                            ' is kept as ZctAA_1_S for the table 12 lookup.
                                            If B = ZctOpp_1_A Or B = ZctOpp_1_D Or B = ZctOpp_1_S Then
                                                Dim ZctOpp_2_A As Integer = myGlobalData.vPozicProtivnik24(npp24, 1)
                                                Dim ZctOpp_2_S4 As Integer = myGlobalData.vPozicProtivnik24(npp24, 4)
                                                Dim ZctOpp_2_S5 As Integer = myGlobalData.vPozicProtivnik24(npp24, 5)

                                                Dim ZctAA_1_A As Integer = myGlobalData.vPozicProtivnik24(npp24, 2)
                                                Dim ZctAA_1_D As Integer = myGlobalData.vPozicProtivnik24(npp24, 3)
                                                Dim ZctAA_1_S As Integer = myGlobalData.vPozicProtivnik24(npp24, 0)
                                                ' In this first pass, columns 1, 4 and 5 are tested
                                                ' with the _2 variant of the check. The second table
                                                ' 24 pass tests the same columns with
                                                ' fAdvantage_prize_4Z.
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z_2(ZctOpp_2_A) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(ZctOpp_2_S4) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(ZctOpp_2_S5) Then   '4z 2
                                                    ' Drops the matched key from the three leftovers and
                                                    ' keeps the other two in ZctAA_2_A and ZctAA_2_D,
                                                    ' which must later share a value with a table 15
                                                    ' row. Flag_1 always ends at 1 because the row
                                                    ' passed the key test. Example: leftovers A=10,
                                                    ' D=11, S=13 with key 11 give ZctAA_2_A=10 and
                                                    ' ZctAA_2_D=13.
                                                    Dim Flag_1 As Integer = 0 'стрелки "S"
                                                    If Flag_1 = 0 Then
                                                        If B = ZctOpp_1_A Then
                                                            ZctAA_2_A = ZctOpp_1_D : ZctAA_2_D = ZctOpp_1_S : Flag_1 = 1
                                                        End If
                                                    End If
                                                    If Flag_1 = 0 Then
                                                        If B = ZctOpp_1_D Then
                                                            ZctAA_2_A = ZctOpp_1_A : ZctAA_2_D = ZctOpp_1_S : Flag_1 = 1
                                                        End If
                                                    End If
                                                    If Flag_1 = 0 Then
                                                        If B = ZctOpp_1_S Then
                                                            ZctAA_2_A = ZctOpp_1_A : ZctAA_2_D = ZctOpp_1_D : Flag_1 = 1
                                                        End If
                                                    End If

                                                    If Flag_1 = 1 Then
                                                        If True Then

                                                            ' Looks up table 12 rows keyed by the same field as
                                                            ' the current table 24 row, and tries each matching
                                                            ' row in turn.
                                                            For npp12 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                Dim npp0 As Integer = myGlobalData.vPozicProtivnik12(npp12, 0)
                                                                If npp0 = ZctAA_1_S Then
                                                                    Dim ZctOpp_3_1 As Integer = myGlobalData.vPozicProtivnik12(npp12, 0)
                                                                    Dim ZctOpp_3_2 As Integer = myGlobalData.vPozicProtivnik12(npp12, 1)
                                                                    Dim ZctOpp_3_3 As Integer = myGlobalData.vPozicProtivnik12(npp12, 2)
                                                                    Dim ZctOpp_3_4 As Integer = myGlobalData.vPozicProtivnik12(npp12, 3)
                                                                    Dim ZctOpp_31_S4 As Integer = myGlobalData.vPozicProtivnik12(npp12, 4)
                                                                    Dim ZctOpp_31_S5 As Integer = myGlobalData.vPozicProtivnik12(npp12, 5)

                                                                    ' Columns 4 and 5 must both fail
                                                                    ' fAdvantage_prize_4Z. Columns 1 to 3 are the
                                                                    ' candidates the second table 24 pass must hit.
                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_31_S4) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_31_S5) Then
                                                                        ' This second pass over table 24 has its own index
                                                                        ' and runs inside the first pass. B is overwritten
                                                                        ' again, now with this row's key.
                                                                        For npp24_2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1     'Добавлена проверка, не становится ли защищенный предмет жертвой (жертва в соседстве городового)
                                                                            B = myGlobalData.vPozicProtivnik24(npp24_2, 0)
                                                                            If B = ZctOpp_3_2 Or B = ZctOpp_3_3 Or B = ZctOpp_3_4 Then
                                                                                Dim ZctOpp_4_2 As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 1)
                                                                                Dim ZctOpp_4_S4 As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 4)
                                                                                Dim ZctOpp_4_S5 As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 5)

                                                                                Dim ZctAA_4_A As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 2)
                                                                                Dim ZctAA_4_D As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 3)
                                                                                Dim ZctAA_4_S As Integer = myGlobalData.vPozicProtivnik24(npp24_2, 0)
                                                                                ' And binds tighter than Or, so a row is skipped
                                                                                ' when its pair (column 2, column 3) equals the pair
                                                                                ' kept from the first table 24 row in either order.
                                                                                ' Example: with a first pair of (7, 9), the pairs
                                                                                ' (7, 9) and (9, 7) are rejected, while (7, 8) goes
                                                                                ' on.
                                                                                If Not (ZctAA_4_A = ZctAA_1_A And ZctAA_4_D = ZctAA_1_D Or ZctAA_4_D = ZctAA_1_A And ZctAA_4_A = ZctAA_1_D) Then  'Убираем те, где все клетки защиты одинаковы
                                                                                    ' Columns 1, 4 and 5 of this row must all fail
                                                                                    ' fAdvantage_prize_4Z.
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_4_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_4_S4) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_4_S5) Then   '4z 4z

                                                                                        ' Drops the matched key from columns 1 to 3 of the
                                                                                        ' table 12 row and keeps the other two as ZctAA_3_A
                                                                                        ' and ZctAA_3_D. The key test above means one block
                                                                                        ' always fires, with the earliest column winning if
                                                                                        ' values repeat.
                                                                                        Dim Flag_3 As Integer = 0
                                                                                        If Flag_3 = 0 Then
                                                                                            If B = ZctOpp_3_2 Then
                                                                                                ZctAA_3_A = ZctOpp_3_3 : ZctAA_3_D = ZctOpp_3_4 : Flag_3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag_3 = 0 Then
                                                                                            If B = ZctOpp_3_3 Then
                                                                                                ZctAA_3_A = ZctOpp_3_2 : ZctAA_3_D = ZctOpp_3_4 : Flag_3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag_3 = 0 Then
                                                                                            If B = ZctOpp_3_4 Then
                                                                                                ZctAA_3_A = ZctOpp_3_2 : ZctAA_3_D = ZctOpp_3_3 : Flag_3 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' For each qualifying second-pass row, table 15 is
                                                                                        ' scanned in full.
                                                                                        If Flag_3 = 1 Then
                                                                                            For npp15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                Dim npp01234_15 As Integer = myGlobalData.vPozicProtivnik15(npp15, 0)
                                                                                                ' A table 15 row is accepted when its key is either
                                                                                                ' of the two ZctAA_3 fields. Its columns 6 and 7
                                                                                                ' must then fail fAdvantage_prize_4Z, and its
                                                                                                ' columns 1 and 2 are matched against the ZctAA_2
                                                                                                ' pair.
                                                                                                If npp01234_15 = ZctAA_3_A Or npp01234_15 = ZctAA_3_D Then

                                                                                                    Dim ZctOpp_5_A As Integer = myGlobalData.vPozicProtivnik15(npp15, 0)
                                                                                                    Dim ZctOpp_5_2 As Integer = myGlobalData.vPozicProtivnik15(npp15, 1)
                                                                                                    Dim ZctOpp_5_3 As Integer = myGlobalData.vPozicProtivnik15(npp15, 2)
                                                                                                    Dim ZctOpp_5_6 As Integer = myGlobalData.vPozicProtivnik15(npp15, 6)
                                                                                                    Dim ZctOpp_5_7 As Integer = myGlobalData.vPozicProtivnik15(npp15, 7)
                                                                                                    Dim ZctOpp_5_D As Integer = myGlobalData.vPozicProtivnik15(npp15, 3)

                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_5_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_5_7) Then   '4z 4z
                                                                                                        ' ZctAAA_1_D gets whichever ZctAA_3 field is not the
                                                                                                        ' table 15 key. The key test means Flag_out_1 always
                                                                                                        ' reaches 1 here.
                                                                                                        Dim Flag_out_1 As Integer = 0
                                                                                                        If Flag_out_1 = 0 Then
                                                                                                            If npp01234_15 = ZctAA_3_A Then
                                                                                                                ZctAAA_1_D = ZctAA_3_D : Flag_out_1 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If Flag_out_1 = 0 Then
                                                                                                            If npp01234_15 = ZctAA_3_D Then
                                                                                                                ZctAAA_1_D = ZctAA_3_A : Flag_out_1 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Links the table 15 row to the ZctAA_2 pair. The
                                                                                                        ' first of the four tests to find a shared value
                                                                                                        ' sets ZctAAA_2_A to the other table 15 field and
                                                                                                        ' ZctAAA_2_D to the other ZctAA_2 field. Example:
                                                                                                        ' columns 1 and 2 of 20 and 21 with ZctAA_2 of 10
                                                                                                        ' and 21 miss the first three tests and hit the
                                                                                                        ' fourth, giving ZctAAA_2_A=20 and ZctAAA_2_D=10.
                                                                                                        ' With no shared value, Flag_out_2 stays 0 and the
                                                                                                        ' row is passed over.
                                                                                                        Dim Flag_out_2 As Integer = 0
                                                                                                        If Flag_out_2 = 0 Then
                                                                                                            If ZctOpp_5_2 = ZctAA_2_A Then
                                                                                                                ZctAAA_2_A = ZctOpp_5_3 : ZctAAA_2_D = ZctAA_2_D : Flag_out_2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If Flag_out_2 = 0 Then
                                                                                                            If ZctOpp_5_2 = ZctAA_2_D Then
                                                                                                                ZctAAA_2_A = ZctOpp_5_3 : ZctAAA_2_D = ZctAA_2_A : Flag_out_2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If Flag_out_2 = 0 Then
                                                                                                            If ZctOpp_5_3 = ZctAA_2_A Then
                                                                                                                ZctAAA_2_A = ZctOpp_5_2 : ZctAAA_2_D = ZctAA_2_D : Flag_out_2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If Flag_out_2 = 0 Then
                                                                                                            If ZctOpp_5_3 = ZctAA_2_D Then
                                                                                                                ZctAAA_2_A = ZctOpp_5_2 : ZctAAA_2_D = ZctAA_2_A : Flag_out_2 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Success needs both selections to have fired and
                                                                                                        ' all three remaining fields to fail
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If Flag_out_1 = 1 And Flag_out_2 = 1 Then
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctAAA_1_D) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctAAA_2_A) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctAAA_2_D) Then   '4z 4z
                                                                                                                ' The first match in loop order is final. A, which
                                                                                                                ' equals f, goes into vPozicIgrok and vFlag3 becomes
                                                                                                                ' 1. Return then leaves every loop at once, so later
                                                                                                                ' rows are never examined.
                                                                                                                myGlobalData.vPozicIgrok = A
                                                                                                                vFlag3 = 1
                                                                                                                Return
                                                                                                            End If
                                                                                                        End If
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
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs a shorter search over the same tables. From a table 20 row, f must be a key of tables
    ''' 30 and 15. The routine then looks for another table 20 row keyed by column 1 or 2 of that
    ''' table 15 row. It succeeds when that row's column 1 fails the _2 check and the other table 15
    ''' field fails fAdvantage_prize_4Z.
    ''' </summary>
    Private Sub fProtection_4_4Z_2_Plus_2_4Z()
        'защита 6 полей, не провоцирующая захват в 2 хода оппонентом (VAR),не срабатывали аргументированные исключения
        '================================================================================================================
        Dim npp30, npp15, npp20 As Integer
        ' This is declared at method scope, but it is read only after Flag_Strel reaches 1, and
        ' the block that sets the flag assigns it in the same pass.
        Dim ZctOpp_1_k As Integer
        Dim i0 As Integer = 0
        ' This is the outer scan over table 20. With zero rows nothing is written and the routine
        ' returns normally.
        For i1 = i0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim f As Integer = myGlobalData.vPozicProtivnik20(i1, 0) 'начальное поле провоцируемого по диагонали оппонента
            Dim R As Integer = myGlobalData.vPozicProtivnik20(i1, 1) 'поле захвата провоцируемого оппонента
            Dim P As Integer = myGlobalData.vPozicProtivnik20(i1, 3) 'поле классической защиты
            Dim S As Integer = myGlobalData.vPozicProtivnik20(i1, 4)
            Dim Q As Integer = myGlobalData.vPozicProtivnik20(i1, 5)
            ' Uses the same gate as the routine above, plus the extra requirement that R fail
            ' fAdvantage_prize_4Z_2. All operands are evaluated, since And and Or do not
            ' short-circuit.
            If myGlobalData.f2.fPosRoundPos(f, R) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(R) And myGlobalData.f2.fCourseIsResolved(f, 2) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(f)) Then
                For npp30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    Dim A As Integer = myGlobalData.vPozicProtivnik30(npp30, 0) '2й городовой (отвлекающий)
                    ' As above, A can only equal f, and each table 30 row keyed by f repeats the
                    ' inner search.
                    If A = f Then
                        For npp15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            Dim B As Integer = myGlobalData.vPozicProtivnik15(npp15, 0) '2й оппонент на клетке захватывающей защиту
                            ' Here table 15 rows are keyed by f itself, not by R as the table 13
                            ' rows are in the routine above. Their columns 1 and 2 become the two
                            ' fields to follow.
                            If B = f Then
                                Dim D As Integer = myGlobalData.vPozicProtivnik15(npp15, 0)
                                Dim ZctA_1_D As Integer = myGlobalData.vPozicProtivnik15(npp15, 1)
                                Dim ZctA_1_S As Integer = myGlobalData.vPozicProtivnik15(npp15, 2)
                                Dim ZctA_1_6 As Integer = myGlobalData.vPozicProtivnik15(npp15, 6)
                                Dim ZctA_1_7 As Integer = myGlobalData.vPozicProtivnik15(npp15, 7)
                                Dim ZctA_1_R As Integer = myGlobalData.vPozicProtivnik15(npp15, 3)
                                ' Columns 6 and 7 of that row must both fail fAdvantage_prize_4Z.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctA_1_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(ZctA_1_7) Then   '4z 4z
                                    ' Rescans table 20 from the start, independently of the outer
                                    ' i1 row, for rows keyed by either of the two table 15 fields.
                                    For npp20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                        Dim npp01234_20 As Integer = myGlobalData.vPozicProtivnik20(npp20, 0)
                                        If npp01234_20 = ZctA_1_D Or npp01234_20 = ZctA_1_S Then

                                            Dim npf As Integer = myGlobalData.vPozicProtivnik20(npp20, 0)
                                            Dim ZctOpp_1_f As Integer = myGlobalData.vPozicProtivnik20(npp20, 1)
                                            Dim ZctOpp_1_p As Integer = myGlobalData.vPozicProtivnik20(npp20, 3)
                                            Dim ZctOpp_1_4 As Integer = myGlobalData.vPozicProtivnik20(npp20, 4)
                                            Dim ZctOpp_1_5 As Integer = myGlobalData.vPozicProtivnik20(npp20, 5)

                                            ' Column 1 of the found row must fail the _2 variant,
                                            ' which mirrors the test on R in the outer row.
                                            If Not myGlobalData.f2.fAdvantage_prize_4Z_2(ZctOpp_1_f) Then   'если поле не Защита 2
                                                ' Picks the table 15 field that is not this row's
                                                ' key as ZctOpp_1_k. The key test above guarantees
                                                ' that one block fires, and if both fields are equal
                                                ' the first block wins with the same value. Example:
                                                ' ZctA_1_D=5 and ZctA_1_S=8 with key 8 give
                                                ' ZctOpp_1_k=5.
                                                Dim Flag_Strel As Integer = 0    'стрелки "S"
                                                If Flag_Strel = 0 Then
                                                    If npp01234_20 = ZctA_1_D Then
                                                        ZctOpp_1_k = ZctA_1_S : Flag_Strel = 1
                                                    End If
                                                End If
                                                If Flag_Strel = 0 Then
                                                    If npp01234_20 = ZctA_1_S Then
                                                        ZctOpp_1_k = ZctA_1_D : Flag_Strel = 1
                                                    End If
                                                End If
                                                If Flag_Strel = 1 Then
                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(ZctOpp_1_k) Then    'предмет на поле К не в защите
                                                        ' On the first success f is written to vPozicIgrok,
                                                        ' vFlag3 becomes 1 and Return ends the scan.
                                                        ' Otherwise both keep the values they had when the
                                                        ' routine was entered.
                                                        myGlobalData.vPozicIgrok = f
                                                        vFlag3 = 1
                                                        Return
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
End Class

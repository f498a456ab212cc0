' Picks a move point for the player (n = 2) or the opponent (n = 1) by scanning position tables
' that the partial class already holds, and writes the first point that qualifies into vPozicIgrok
' with vFlag3 set to 1. fMass26_Type_C_F4_C_F5_Mass40 takes a point straight from the 40 tables
' after two f2 checks. fCombo157 chains rows from the 24, 15 and 27 tables by matching column 0
' keys, five levels deep, and applies f2 checks and distinctness rules at each level. Both
' routines return at the first hit, so the order of rows in the tables decides which point wins.
' Neither routine clears vPozicIgrok or vFlag3 when nothing qualifies, so the tables and counts
' must be filled before the call, and vFlag3 has to be reset by the caller if it is used to detect
' a result.
Imports System.Math

Partial Public Class myPriv1

    '--- Цикл 1 по каждой фигуре в диапазоне 2ХП от каждого колодца ассоциируем полученные пересекающиеся фигуры по 
    Private Sub fMass26_Type_C_F4_C_F5_Mass40(ByVal n As Integer)

        ' Takes the first row of the side's 40 table whose column 1 value passes the side's
        ' advantage test and whose column 0 point passes fCheck_FineTuning with C_F4. Nothing
        ' happens for an n other than 1 or 2, for a side flag other than "+", or for an empty
        ' table, and in those cases vPozicIgrok and vFlag3 keep their earlier values.
        Dim a, b, i1 As Integer

        ' The player branch runs only when Igrok is "+". With any other value the loop is skipped
        ' even though n is 2.
        If n = 2 Then   '--- Игрок решает
            If Igrok = "+" Then
                ' Rows 0 to vNumPozicIgrok40 - 1 are read in order, so the count must not exceed
                ' the array's first dimension. A count of zero makes the loop run no times.
                For i1 = 0 To vNumPozicIgrok40 - 1
                    a = vPozicIgrok40(i1, 0)
                    b = vPozicIgrok40(i1, 1)
                    ' VB's And does not short-circuit, so fCheck_FineTuning is called for every
                    ' row even when fAdvantage_loss_2 has already ruled the row out. A row is
                    ' taken only when the first call returns False and the second returns True.
                    If Not f2.fAdvantage_loss_2(b) And f2.fCheck_FineTuning(a, C_F4, n) Then '12
                        ' The answer is the column 0 point. The column 1 value was used only as a
                        ' filter.
                        vPozicIgrok = a
                        vFlag3 = 1
                        ' Leaving at the first match means an earlier row wins over any later row
                        ' that also qualifies.
                        Exit Sub
                    End If
                Next
            End If
        End If
        ' This is a separate If rather than ElseIf, but n cannot equal both 1 and 2, so at most
        ' one branch runs.
        If n = 1 Then   '--- Противник решает
            If Protivnik = "+" Then
                ' The same scan runs over the opponent's 40 table, gated by Protivnik instead of
                ' Igrok.
                For i1 = 0 To vNumPozicProtivnik40 - 1
                    a = vPozicProtivnik40(i1, 0)
                    b = vPozicProtivnik40(i1, 1)
                    ' This differs from the player branch only in the advantage test,
                    ' fAdvantage_prize_4Z_2 in place of fAdvantage_loss_2, and in
                    ' fCheck_FineTuning receiving n = 1.
                    If Not f2.fAdvantage_prize_4Z_2(b) And f2.fCheck_FineTuning(a, C_F4, n) Then '12
                        ' The opponent's choice is also written to vPozicIgrok, so the caller
                        ' reads one result field for either side.
                        vPozicIgrok = a
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next
            End If
        End If

    End Sub

    '------ Модернизировать Тип_Оки_М4_М5_М8 - ЮЗ - 12 хар. Вариант ЮЗ_13
    '-------------------- Комбинации 1567 и 2567 --> в 1567 и 2567 Выставить 4
    '0013
    '--- Цикл 1 для 30 градусов и 4 хар	(ЮЗ-Запад) n=1 и 2 (16-27-24)
    '--- Цикл 2 для 60 градусов и 2 и 3 хар ИНБВ ( 15-27-24)
    '--- Цикл 3 для 60 градусов и 4 и 5 хар ИНБВ ( 15 - 27 - 24)
    '--- Цикл 4 для 0 градусов и 2 и 3 хар Кольцо. уст ( 15 - 24 - 24 )
    Private Sub fCombo157(ByVal n As Integer)

        ' Looks for a candidate b2 from the 24 table that heads a chain of linked rows: a 15 row
        ' keyed on b2, a 27 row keyed on b2, a 15 row keyed on one of that 27 row's columns 1–2,
        ' and a last 15 row keyed on one of that row's columns 1–2. Each side point along the
        ' chain must fail the side's advantage test, and certain points must differ from one
        ' another. When a full chain is found, b2 goes to vPozicIgrok. c1, c2 and c3 are one-shot
        ' flags that make each paired choice take only its first matching branch.
        Dim c1, c2, c3 As Integer

        ' Исходный пункт
        Dim a1, b1, a2, b2, a3, b2c, v2, v3, v4, v5, v6, v7, v8, v9 As Integer
        ' Рассматриваемый пункт
        Dim a4, b3, a5, a6, v10, v11, v12, v13, v14 As Integer
        ' Дополнительный пункт
        Dim b4, b4c, v15 As Integer
        ' Опорный пункт
        Dim b5, b5c, v16 As Integer
        ' e1 and a3 hold columns 1 and 2 of the first 15 row for b2. The deepest row is compared
        ' against them later to find the points the two rows do not share.
        Dim e1 As Integer
        ' env is the partner of the matched key within v10/v11, and env2 the partner within b4/a5.
        ' po1 and po2 are the two points left over once the shared point between {e1, a3} and
        ' {b5c, v16} is removed.
        Dim env, env2, po1, po2 As Integer

        ' i1 walks the 24 table, j1, j4 and j3 walk the 15 table at three depths, and j2 walks the
        ' 27 table. Each loop has its own counter, but all of them share a2 as their key variable,
        ' and each loop reassigns it.
        Dim i1, j1, j2, j3, j4 As Integer

        ' n = 2 searches the player's tables with fAdvantage_loss as the test. The n = 1 branch
        ' below mirrors this one for the opponent.
        If n = 2 Then

            ' Column layout of the 24 table as read here: column 0 is the candidate b2, column 1
            ' is the start point a1, columns 2 and 3 are v4 and v5, and columns 4 and 5 are v2 and
            ' v3.
            For i1 = 0 To vNumPozicIgrok24 - 1
                ' Исходный пункт 1хп
                a1 = vPozicIgrok24(i1, 1)
                v2 = vPozicIgrok24(i1, 4)
                v3 = vPozicIgrok24(i1, 5)
                ' --- Опорные пункты 4 Хтп от исходного
                v4 = vPozicIgrok24(i1, 2)
                v5 = vPozicIgrok24(i1, 3)
                ' --- Опорный пункт
                b2 = vPozicIgrok24(i1, 0)
                ' The start point and its two companions must all fail fAdvantage_loss before any
                ' deeper search. v4 and v5 are not tested here; they are kept so that points at
                ' lower levels that coincide with them can be excluded.
                If Not f2.fAdvantage_loss(a1) And Not f2.fAdvantage_loss(v2) And Not f2.fAdvantage_loss(v3) Then
                    ' Every 15 row whose column 0 equals b2 is tried. Several rows can match, and
                    ' each one is pursued in turn until a chain succeeds.
                    For j1 = 0 To vNumPozicIgrok15 - 1
                        a2 = vPozicIgrok15(j1, 0)
                        If a2 = b2 Then
                            '--- Ассоциированный пункт
                            b1 = vPozicIgrok15(j1, 0)
                            ' e1 and a3 are held for the final comparison with the deepest row. v6
                            ' and v7 (columns 6 and 7) are only tested at this level.
                            e1 = vPozicIgrok15(j1, 1)
                            a3 = vPozicIgrok15(j1, 2)
                            '--- Опорные пункты который не рассматриваются
                            v6 = vPozicIgrok15(j1, 6)
                            v7 = vPozicIgrok15(j1, 7)
                            '--- Опорный пункт который в дальнейшем рассматривается
                            b3 = vPozicIgrok15(j1, 3)
                            ' b3 (column 3) must differ from both v4 and v5, and columns 6 and 7
                            ' must fail fAdvantage_loss. Example: with v4 = 12 and v5 = 20, a row
                            ' with b3 = 20 is rejected.
                            If b3 <> v4 And b3 <> v5 And Not f2.fAdvantage_loss(v6) And Not f2.fAdvantage_loss(v7) Then
                                ' The 27 table is also keyed on column 0. A row with column 0 = b2
                                ' supplies the keys v10/v11 for the next level and the control
                                ' points v12/v13.
                                For j2 = 0 To vNumPozicIgrok27 - 1
                                    a2 = vPozicIgrok27(j2, 0)
                                    If a2 = b2 Then
                                        '--- Дополняющий пункт
                                        b2c = vPozicIgrok27(j2, 0)
                                        '--- Опорные пункты
                                        v10 = vPozicIgrok27(j2, 1)
                                        v11 = vPozicIgrok27(j2, 2)
                                        '--- Контролирующие пункты
                                        v12 = vPozicIgrok27(j2, 3)
                                        ' The test that follows drops a 27 row whose control pair
                                        ' is exactly {v4, v5} in either order. For example, v12 =
                                        ' 20 and v13 = 12 with v4 = 12 and v5 = 20 falls into the
                                        ' empty Then branch and is skipped.
                                        v13 = vPozicIgrok27(j2, 4)
                                        '--------- Исключить б2 и б3 хар от рассмотрения
                                        If (v12 = v4 And v13 = v5) Or (v12 = v5 And v13 = v4) Then
                                            '-- Рассматривать не будем ( 2567 - ЮЗ )
                                        Else
                                            '-- Контролирующий пункт не равнен рассматриваемому пункту
                                            If (v12 <> b3 And v13 <> b3) And 1 Then
                                                '-- Когда проверяются оставшиеся пункты они не должны быть равны ни б2, ни б3 ни б2с и б3с
                                                For j4 = 0 To vNumPozicIgrok15 - 1
                                                    ' This scan is reached only when neither control
                                                    ' point equals b3. It looks for 15 rows keyed on
                                                    ' either v10 or v11, so one 27 row can lead to
                                                    ' several rows here.
                                                    a2 = vPozicIgrok15(j4, 0)
                                                    If a2 = v10 Or a2 = v11 Then
                                                        '-- Дополнительный пункт
                                                        a6 = vPozicIgrok15(j4, 0)
                                                        ' b4 and a5 (columns 1 and 2) become the keys for
                                                        ' the deepest scan, and one of them is later checked
                                                        ' as env2.
                                                        b4 = vPozicIgrok15(j4, 1)
                                                        a5 = vPozicIgrok15(j4, 2)
                                                        '-- Опорные пункты дальний 
                                                        v14 = vPozicIgrok15(j4, 6)
                                                        v15 = vPozicIgrok15(j4, 7)
                                                        '-- Оставшийся пункт
                                                        b4c = vPozicIgrok15(j4, 3)
                                                        ' The row's column 3 point b4c must differ from b3
                                                        ' and from both control points, and its columns 6
                                                        ' and 7 must fail fAdvantage_loss.
                                                        If b4c <> b3 And b4c <> v12 And b4c <> v13 And Not f2.fAdvantage_loss(v14) And Not f2.fAdvantage_loss(v15) Then
                                                            '-- Выполняются
                                                            c1 = 0
                                                            ' env becomes the member of the v10/v11 pair that
                                                            ' this row was not keyed on. This row matched v10 or
                                                            ' v11, so one of the two tests holds and c1 ends at
                                                            ' 1. Example: v10 = 5, v11 = 9 and a2 = 9 gives env
                                                            ' = 5. If v10 = v11, the first test wins and env
                                                            ' equals a2.
                                                            If c1 = 0 Then
                                                                If a2 = v10 Then
                                                                    env = v11
                                                                    c1 = 1
                                                                End If
                                                            End If
                                                            If c1 = 0 Then
                                                                If a2 = v11 Then
                                                                    env = v10
                                                                    c1 = 1
                                                                End If
                                                            End If
                                                            '-- Вставляем Условие проходимости
                                                            If c1 = 1 Then
                                                                ' The partner point env must also fail
                                                                ' fAdvantage_loss before the last level is searched.
                                                                If Not f2.fAdvantage_loss(env) Then
                                                                    ' The last level scans 15 rows keyed on b4 or a5.
                                                                    ' This loop overwrites a2, but the j4 iteration does
                                                                    ' not read a2 again after it, and the next j4
                                                                    ' iteration reloads it.
                                                                    For j3 = 0 To vNumPozicIgrok15 - 1
                                                                        a2 = vPozicIgrok15(j3, 0)
                                                                        If a2 = b4 Or a2 = a5 Then
                                                                            '-- Дополнительный пункт
                                                                            a4 = vPozicIgrok15(j3, 0)
                                                                            ' b5c and v16 (columns 1 and 2) are compared with e1
                                                                            ' and a3 from the first 15 row.
                                                                            b5c = vPozicIgrok15(j3, 1)
                                                                            v16 = vPozicIgrok15(j3, 2)
                                                                            '-- Контролирующие пункты дальний
                                                                            v8 = vPozicIgrok15(j3, 6)
                                                                            v9 = vPozicIgrok15(j3, 7)
                                                                            '-- Оставшийся пункт
                                                                            b5 = vPozicIgrok15(j3, 3)
                                                                            ' b5 must differ from six earlier points: v4, v5,
                                                                            ' b3, v12, v13 and b4c. The row's columns 6 and 7
                                                                            ' must also fail fAdvantage_loss.
                                                                            If b5 <> v4 And b5 <> v5 And b5 <> b3 And b5 <> v12 And b5 <> v13 And b5 <> b4c And Not f2.fAdvantage_loss(v8) And Not f2.fAdvantage_loss(v9) Then
                                                                                '-- Выполняются
                                                                                c3 = 0
                                                                                ' This uses the same pairing as c1: env2 is
                                                                                ' whichever of b4/a5 this row was not keyed on. Here
                                                                                ' a2 is this row's column 0, which matched b4 or a5,
                                                                                ' so c3 ends at 1.
                                                                                If c3 = 0 Then
                                                                                    If a2 = b4 Then
                                                                                        env2 = a5
                                                                                        c3 = 1
                                                                                    End If
                                                                                End If
                                                                                If c3 = 0 Then
                                                                                    If a2 = a5 Then
                                                                                        env2 = b4
                                                                                        c3 = 1
                                                                                    End If
                                                                                End If
                                                                                '-- Вставляем Условие проходимости
                                                                                If c3 = 1 Then
                                                                                    ' env2, the unmatched key of the middle row, must
                                                                                    ' also fail fAdvantage_loss.
                                                                                    If Not f2.fAdvantage_loss(env2) Then
                                                                                        ' The four tests look for a point shared between
                                                                                        ' {e1, a3} and {b5c, v16}, and po1 and po2 are set
                                                                                        ' to the other point of each pair. The tests run in
                                                                                        ' a fixed order and the first hit wins. Example:
                                                                                        ' with e1 = 3, a3 = 7, b5c = 7 and v16 = 11, the
                                                                                        ' first test fails and the second holds, giving po1
                                                                                        ' = 3 and po2 = 11.
                                                                                        c2 = 0
                                                                                        If c2 = 0 Then
                                                                                            If b5c = e1 Then
                                                                                                po1 = a3
                                                                                                po2 = v16
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If c2 = 0 Then
                                                                                            If b5c = a3 Then
                                                                                                po1 = e1
                                                                                                po2 = v16
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Here v16 is the shared point, so b5c becomes po2.
                                                                                        If c2 = 0 Then
                                                                                            If v16 = e1 Then
                                                                                                po1 = a3
                                                                                                po2 = b5c
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' If the two pairs share no point, c2 stays 0 and
                                                                                        ' this j3 row is dropped. po1 and po2 may still hold
                                                                                        ' values from an earlier row, but they are not read
                                                                                        ' in that case.
                                                                                        If c2 = 0 Then
                                                                                            If v16 = a3 Then
                                                                                                po1 = e1
                                                                                                po2 = b5c
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If c2 = 1 Then
                                                                                            ' Both leftover points must fail fAdvantage_loss.
                                                                                            If Not f2.fAdvantage_loss(po1) And Not f2.fAdvantage_loss(po2) Then
                                                                                                ' This is the final gate on b2 itself.
                                                                                                ' fCourseIsResolved_2(b2, n) must hold, and either
                                                                                                ' Igrok is "0", or Igrok is "+" with
                                                                                                ' fCheck_DangerousCagesAtDagger(b2) False. Any other
                                                                                                ' Igrok value rejects every candidate. Because VB's
                                                                                                ' And and Or do not short-circuit, all three calls
                                                                                                ' run.
                                                                                                If f2.fCourseIsResolved_2(b2, n) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(b2)) Or Igrok = "0") Then ' 31.12.2008
                                                                                                    ' The result is the 24 table's column 0 point, not
                                                                                                    ' any point found deeper in the chain. The first
                                                                                                    ' complete chain in loop order decides which b2 is
                                                                                                    ' chosen.
                                                                                                    vPozicIgrok = b2
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next j3
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next j4
                                            End If
                                        End If
                                    End If
                                Next j2
                            End If
                        End If
                    Next j1
                End If
            Next i1
        End If

        ' This mirrors the player search over the opponent's 24, 15 and 27 tables, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss at every test. The column layout and the
        ' exclusions are the same.
        If n = 1 Then

            ' Unlike the first routine, this branch is not gated by Protivnik. It runs whenever n
            ' is 1.
            For i1 = 0 To vNumPozicProtivnik24 - 1
                ' Исходный пункт 1хп
                a1 = vPozicProtivnik24(i1, 1)
                v2 = vPozicProtivnik24(i1, 4)
                v3 = vPozicProtivnik24(i1, 5)
                ' --- Опорные пункты 4 Хтп от исходного
                v4 = vPozicProtivnik24(i1, 2)
                v5 = vPozicProtivnik24(i1, 3)
                ' --- Опорный пункт
                b2 = vPozicProtivnik24(i1, 0)
                ' The opponent's start point and its two companions from columns 4 and 5 must all
                ' fail fAdvantage_prize_4Z.
                If Not f2.fAdvantage_prize_4Z(a1) And Not f2.fAdvantage_prize_4Z(v2) And Not f2.fAdvantage_prize_4Z(v3) Then
                    For j1 = 0 To vNumPozicProtivnik15 - 1
                        a2 = vPozicProtivnik15(j1, 0)
                        ' As in the player branch, every opponent 15 row keyed on b2 is tried in
                        ' turn.
                        If a2 = b2 Then
                            '--- Ассоциированный пункт
                            b1 = vPozicProtivnik15(j1, 0)
                            e1 = vPozicProtivnik15(j1, 1)
                            a3 = vPozicProtivnik15(j1, 2)
                            '--- Опорные пункты который не рассматриваются
                            v6 = vPozicProtivnik15(j1, 6)
                            v7 = vPozicProtivnik15(j1, 7)
                            '--- Опорный пункт который в дальнейшем рассматривается
                            b3 = vPozicProtivnik15(j1, 3)
                            ' b3 must avoid v4 and v5, and columns 6 and 7 must fail
                            ' fAdvantage_prize_4Z.
                            If b3 <> v4 And b3 <> v5 And Not f2.fAdvantage_prize_4Z(v6) And Not f2.fAdvantage_prize_4Z(v7) Then
                                For j2 = 0 To vNumPozicProtivnik27 - 1
                                    a2 = vPozicProtivnik27(j2, 0)
                                    ' A 27 row keyed on b2 gives the next keys v10/v11 and the
                                    ' control points v12/v13. The pair {v4, v5} as controls is
                                    ' skipped the same way as for the player.
                                    If a2 = b2 Then
                                        '--- Дополняющий пункт
                                        b2c = vPozicProtivnik27(j2, 0)
                                        '--- Опорные пункты
                                        v10 = vPozicProtivnik27(j2, 1)
                                        v11 = vPozicProtivnik27(j2, 2)
                                        '--- Контролирующие пункты
                                        v12 = vPozicProtivnik27(j2, 3)
                                        v13 = vPozicProtivnik27(j2, 4)
                                        '--------- Исключить б2 и б3 хар от рассмотрения
                                        If (v12 = v4 And v13 = v5) Or (v12 = v5 And v13 = v4) Then
                                            '-- Рассматривать не будем ( 2567 - ЮЗ )
                                        Else
                                            '-- Контролирующий пункт не равнен рассматриваемому пункту
                                            If (v12 <> b3 And v13 <> b3) And 1 Then
                                                '-- Когда проверяются оставшиеся пункты они не должны быть равны ни б2, ни б3 ни б2с и б3с
                                                For j4 = 0 To vNumPozicProtivnik15 - 1
                                                    a2 = vPozicProtivnik15(j4, 0)
                                                    ' Matching on either key lets one 27 row lead to up
                                                    ' to two kinds of 15 rows at this level.
                                                    If a2 = v10 Or a2 = v11 Then
                                                        '-- Дополнительный пункт
                                                        a6 = vPozicProtivnik15(j4, 0)
                                                        b4 = vPozicProtivnik15(j4, 1)
                                                        a5 = vPozicProtivnik15(j4, 2)
                                                        '-- Опорные пункты дальний 
                                                        v14 = vPozicProtivnik15(j4, 6)
                                                        v15 = vPozicProtivnik15(j4, 7)
                                                        '-- Оставшийся пункт
                                                        b4c = vPozicProtivnik15(j4, 3)
                                                        ' b4c must differ from b3, v12 and v13, and the
                                                        ' row's columns 6 and 7 must fail
                                                        ' fAdvantage_prize_4Z.
                                                        If b4c <> b3 And b4c <> v12 And b4c <> v13 And Not f2.fAdvantage_prize_4Z(v14) And Not f2.fAdvantage_prize_4Z(v15) Then
                                                            '-- Выполняются
                                                            c1 = 0
                                                            ' env takes the member of v10/v11 that this row was
                                                            ' not keyed on. Since a2 matched one of them, c1
                                                            ' ends at 1.
                                                            If c1 = 0 Then
                                                                If a2 = v10 Then
                                                                    env = v11
                                                                    c1 = 1
                                                                End If
                                                            End If
                                                            If c1 = 0 Then
                                                                If a2 = v11 Then
                                                                    env = v10
                                                                    c1 = 1
                                                                End If
                                                            End If
                                                            '-- Вставляем Условие проходимости
                                                            If c1 = 1 Then
                                                                ' The partner key env has to fail
                                                                ' fAdvantage_prize_4Z before the deepest scan.
                                                                If Not f2.fAdvantage_prize_4Z(env) Then
                                                                    For j3 = 0 To vNumPozicProtivnik15 - 1
                                                                        a2 = vPozicProtivnik15(j3, 0)
                                                                        ' The deepest opponent row must be keyed on b4 or a5
                                                                        ' from the row above.
                                                                        If a2 = b4 Or a2 = a5 Then
                                                                            '-- Дополнительный пункт
                                                                            a4 = vPozicProtivnik15(j3, 0)
                                                                            b5c = vPozicProtivnik15(j3, 1)
                                                                            v16 = vPozicProtivnik15(j3, 2)
                                                                            '-- Контролирующие пункты дальний
                                                                            v8 = vPozicProtivnik15(j3, 6)
                                                                            v9 = vPozicProtivnik15(j3, 7)
                                                                            '-- Оставшийся пункт
                                                                            b5 = vPozicProtivnik15(j3, 3)
                                                                            ' b5 must differ from v4, v5, b3, v12, v13 and b4c,
                                                                            ' with columns 6 and 7 failing fAdvantage_prize_4Z.
                                                                            If b5 <> v4 And b5 <> v5 And b5 <> b3 And b5 <> v12 And b5 <> v13 And b5 <> b4c And Not f2.fAdvantage_prize_4Z(v8) And Not f2.fAdvantage_prize_4Z(v9) Then
                                                                                '-- Выполняются
                                                                                c3 = 0
                                                                                ' env2 is the other member of the b4/a5 pair, and c3
                                                                                ' ends at 1 because a2 matched one of them.
                                                                                If c3 = 0 Then
                                                                                    If a2 = b4 Then
                                                                                        env2 = a5
                                                                                        c3 = 1
                                                                                    End If
                                                                                End If
                                                                                If c3 = 0 Then
                                                                                    If a2 = a5 Then
                                                                                        env2 = b4
                                                                                        c3 = 1
                                                                                    End If
                                                                                End If
                                                                                '-- Вставляем Условие проходимости
                                                                                If c3 = 1 Then
                                                                                    If Not f2.fAdvantage_prize_4Z(env2) Then
                                                                                        ' The shared point between {e1, a3} and {b5c, v16}
                                                                                        ' is found in the same order as for the player. The
                                                                                        ' remaining two points go to po1 and po2.
                                                                                        c2 = 0
                                                                                        If c2 = 0 Then
                                                                                            If b5c = e1 Then
                                                                                                po1 = a3
                                                                                                po2 = v16
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If c2 = 0 Then
                                                                                            If b5c = a3 Then
                                                                                                po1 = e1
                                                                                                po2 = v16
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If c2 = 0 Then
                                                                                            If v16 = e1 Then
                                                                                                po1 = a3
                                                                                                po2 = b5c
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' The last option makes a3 the shared point. If none
                                                                                        ' of the four tests holds, the row is passed over.
                                                                                        If c2 = 0 Then
                                                                                            If v16 = a3 Then
                                                                                                po1 = e1
                                                                                                po2 = b5c
                                                                                                c2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If c2 = 1 Then
                                                                                            ' Both leftover points must fail
                                                                                            ' fAdvantage_prize_4Z.
                                                                                            If Not f2.fAdvantage_prize_4Z(po1) And Not f2.fAdvantage_prize_4Z(po2) Then
                                                                                                ' This gate is stricter than the player's:
                                                                                                ' fCourseIsResolved_2 must hold both with n (1) and
                                                                                                ' with 2. The danger check on b2 is still keyed on
                                                                                                ' Igrok, not Protivnik.
                                                                                                If f2.fCourseIsResolved_2(b2, n) And f2.fCourseIsResolved_2(b2, 2) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(b2)) Or Igrok = "0") Then ' 16.01.2009
                                                                                                    ' The opponent's chosen point is written to the same
                                                                                                    ' vPozicIgrok field as the player's, and vFlag3 = 1
                                                                                                    ' marks the hit.
                                                                                                    vPozicIgrok = b2
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next j3
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next j4
                                            End If
                                        End If
                                    End If
                                Next j2
                            End If
                        End If
                    Next j1
                End If
            Next i1

        End If

    End Sub

End Class

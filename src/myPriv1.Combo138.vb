' Searches precomputed move tables for a chain of linked entries. On the first chain that passes
' every check, it writes one value to vPozicIgrok, sets vFlag3 to 1 and returns. The argument n
' picks the table family: 2 walks the vPozicIgrok* tables with f2.fAdvantage_loss as the gate, 1
' walks the vPozicProtivnik* tables with f2.fAdvantage_prize_4Z, and any other value does nothing.
' Control descends through seven nested loops over tables 20, 13, 27, 20, 24, 24 and 20, each
' level keyed on values taken one level up. The tables, their counts and Igrok must be filled
' before the call, because the method only reads them.
Partial Public Class myPriv1

    ''' <summary>
    ''' The n = 2 and n = 1 branches run the same seven-level search. They differ only in which
    ''' tables they read, which f2 gate they call, the final acceptance test and the value stored.
    ''' The search is first-found: loops run in ascending index order and the first complete chain
    ''' ends the method through Exit Sub, so reordering table rows can change the answer. When no
    ''' chain passes, or n is neither 1 nor 2, vPozicIgrok and vFlag3 are not assigned here, so a
    ''' caller that reads them must have set them beforehand.
    ''' </summary>
    Private Sub fCombo138(ByVal n As Integer)
        '1) подбираем ходы методами некоторых пар
        '2)одна из пар определяется как выигрышная
        '3)другие пары как ловушечные иногда проверяются как угрожающие
        '4)из выигрышной пары проверяется: 
        'a)выиграет ли она 
        'б)помешают ли выиграть задействованные поля роб-шашки

        'в первом цикле перебираем выигрышные пары
        'vIndex1 - индекс строки, содержащей пару

        Dim s1 As Integer 'служебная комбинаторная переменная при переборе пар для проверки прогнозов

        'серия переменных  с суффиксом 0
        'сформировалась из-за проверки в "лоб" 
        'т.е методом повтора

        Dim i0, j0, k0, l0, m0 As Integer

        ' One loop counter per nesting level, vIndex1 outermost to vIndex7 innermost. Each loop
        ' runs from 0 to its table count minus one, so a count of zero skips that level and
        ' everything below it. In the worst case the work is the product of all seven counts, with
        ' table 20 scanned at three different levels.
        Dim vIndex1, vIndex2, vIndex3, vIndex4, vIndex5, vIndex6, vIndex7 As Integer

        ' q is a shared scratch cell reassigned at every level (13, 27, 20, 24, 24 and 20 rows),
        ' so each test on q must come before the next inner loop overwrites it. a3 to a6 are
        ' one-shot flags for the "take the other value" chains, and r3, r4 and q6 receive the
        ' partner value those chains choose. The new* values hold columns of the seventh-level 20
        ' row, one of which becomes the answer.
        Dim a1, a2, a3, a4, a5, a6, p1, p2, p3, q, q1, q2, q3, q4, q5, q6, r1, r2, r3, r4, newTekuschProtivnik, newHod, newPole, newShashka, newBitok As Integer
        ' Copies of columns from the 13 and 27 rows. The 27 values stay fixed while the deeper
        ' loops for that 27 row run, because the 24 checks compare against them.
        Dim MyPozic13_C2, MyPozic13_C3, MyPozic13_C4, MyPozic13_C5, MyPozic27_C1, MyPozic27_C2, MyPozic27_C3, MyPozic27_C4, MyPozic27_C5 As Integer
        ' Copies of the table-20 row matched at the fourth level; C2 and C3 feed the same two f2
        ' checks that the outer row passed.
        Dim MyPozic20_C2, MyPozic20_C3, MyPozic20_C4, MyPozic20_C5, MyPozic20_C6 As Integer
        ' MyPozic24_* is the row matched at the fifth level (key r3) and MyPozic24b_* is the row
        ' matched at the sixth level (key from the 27 row). The 24b row is rejected when its
        ' column 2 and 3 pair repeats the 24 row's pair. The 24 row's columns 4 and 5 are later
        ' matched against the final move.
        Dim MyPozic24_C1, MyPozic24_C2, MyPozic24_C3, MyPozic24_C4, MyPozic24_C5, MyPozic24b_C1, MyPozic24b_C2, MyPozic24b_C3, MyPozic24b_C4, MyPozic24b_C5 As Integer

        ' n = 2 selects the vPozicIgrok* tables and f2.fAdvantage_loss; the ElseIf below repeats
        ' the same search for n = 1 on vPozicProtivnik* with f2.fAdvantage_prize_4Z.
        If n = 2 Then

            ' Outer level: every table-20 row is a starting point, taken in index order, so when
            ' several chains would pass, the one whose starting row comes first wins.
            For vIndex1 = 0 To vNumPozicIgrok20 - 1
                ' Columns 0, 1, 3, 4 and 5 are read; column 2 of table 20 is not read anywhere in
                ' the method, while table 27 keeps its fields in columns 0 to 4.
                p1 = vPozicIgrok20(vIndex1, 0) 'индекс позиции
                p2 = vPozicIgrok20(vIndex1, 1) 'ход 
                p3 = vPozicIgrok20(vIndex1, 3) 'с
                a1 = vPozicIgrok20(vIndex1, 4) 'перемещаемая шашка
                a2 = vPozicIgrok20(vIndex1, 5) 'побит 

                ' VB And does not short-circuit, so both f2 calls run for every row even when the
                ' first fails. The row continues only if f2.fPosRoundPos returns True for (p1, p2)
                ' and the gate returns False for p2.
                If f2.fPosRoundPos(p1, p2) = True And f2.fAdvantage_loss(p2) = False Then 'если клетка = роб-шашка и ход незащищен, то 
                    'переходим к проверке следующей пары
                    'перебираем выигрышные пары 

                    For vIndex2 = 0 To vNumPozicIgrok13 - 1 'перебираем ловушечные пары  

                        ' Four keys of the 13 row: column 0 and columns 3 to 5. p1 must equal at
                        ' least one of them for the row to be used, and the other three then
                        ' become i0, j0 and k0.
                        q = vPozicIgrok13(vIndex2, 0)  'соперник 
                        q1 = vPozicIgrok13(vIndex2, 3) 'шашки (столкновение шашек) 
                        q2 = vPozicIgrok13(vIndex2, 4)
                        q3 = vPozicIgrok13(vIndex2, 5)

                        ' A Select Case with a value list matches when p1 equals any listed value,
                        ' so a row with duplicate keys still enters only once.
                        Select Case p1
                            Case q, q1, q2, q3 'проверяем: клетка выигр пары из клеток ловушечной пары?

                                MyPozic13_C2 = vPozicIgrok13(vIndex2, 0)  'соперник 
                                MyPozic13_C3 = vPozicIgrok13(vIndex2, 3) 'шашки (столкновение шашек) 
                                MyPozic13_C4 = vPozicIgrok13(vIndex2, 4)
                                MyPozic13_C5 = vPozicIgrok13(vIndex2, 5)
                                ' Columns 8 and 9 of the 13 row; both must get False from the gate
                                ' before the row is expanded.
                                r1 = vPozicIgrok13(vIndex2, 8) 'ход соперника в р13 ловушечной
                                r2 = vPozicIgrok13(vIndex2, 9)


                                ' A True from either call skips this 13 row; both calls run
                                ' regardless, because And is not short-circuit.
                                If f2.fAdvantage_loss(r1) = False And f2.fAdvantage_loss(r2) = False Then  'ходы соперника незашищены, переходим к следующему шагу 
                                    'меняем р20, чтобы объем работы сократить 
                                    'внутренний аналог верху
                                    'обходим проблему обратимости: входные значения меняются
                                    'чтобы взять другую пару, надо менять прогноз на методе пары
                                    'т.е. тут ловушечная пара, выигрышная другая
                                    'прогнозы: 
                                    '13 пара - ловушечная
                                    '20 - могут быть и адватом и дангером
                                    '24 - могут быть и адватом и дангером
                                    '24 - замещающие клетки не могут быть на одной позиции
                                    'первая клетка боевой пары рационально - адват? Можно и так

                                    'стандартные замещения с чтение значений из входных значений 
                                    'разнипа методов: Lib_L1 - для ловушки, Lib_W1 - для выигрыша
                                    '================================================
                                    '1 способ - используется при ходах назад
                                    '2 способ - для ходов вперед
                                    'первый шаг - подстановка в ловушечные значений на доске
                                    'для ходов назад - одно значение доски подставляется по известным значениям ловушечной пары,
                                    'второе неизвестно 
                                    'для ходов вперед - два значения доски подставляются одновременно на первом шаге 
                                    ' то первое значение доски известно заранее из выигрышной пары? по какому признаку это выисываем?
                                    s1 = 0
                                    ' Finds which of the four keys equals p1 and puts the other
                                    ' three, in column order, into i0, j0 and k0. Example: keys
                                    ' q=5, q1=9, q2=12, q3=14 with p1=12 give i0=5, j0=9, k0=14.
                                    ' Since the Select Case above only enters when some key equals
                                    ' p1, one of the four branches always sets s1 to 1.
                                    If s1 = 0 Then
                                        'перебираем выигр. пару в ловушечную

                                        If p1 = q Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q1
                                            j0 = q2
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    ' s1 makes the tests exclusive and fixes their priority. With
                                    ' duplicate keys, say q=q1=p1=9, only the first branch runs
                                    ' and i0 gets q1, so p1's own value stays among i0 to k0 and
                                    ' can still match a 27 row below.
                                    If s1 = 0 Then
                                        If p1 = q1 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q2
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    If s1 = 0 Then
                                        If p1 = q2 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q1
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    If s1 = 0 Then
                                        If p1 = q3 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q1
                                            k0 = q2
                                            s1 = 1
                                        End If
                                    End If

                                    ' Always true here, because the case list guaranteed that some
                                    ' key equals p1; i0, j0 and k0 therefore always come from the
                                    ' current 13 row.
                                    If s1 = 1 Then
                                        ' Third level: table-27 rows whose column 0 equals one of
                                        ' the three remaining 13 keys. q is overwritten here
                                        ' without harm, because the 13 keys were already copied
                                        ' into i0, j0 and k0.
                                        For vIndex3 = 0 To vNumPozicIgrok27 - 1

                                            q = vPozicIgrok27(vIndex3, 0)
                                            Select Case q
                                                Case i0, j0, k0

                                                    ' The 27 row is copied whole. C2 and C3 later key
                                                    ' the sixth-level 24 lookup, and C4 and C5 form the
                                                    ' pair that 24 rows must not repeat.
                                                    MyPozic27_C1 = vPozicIgrok27(vIndex3, 0)
                                                    MyPozic27_C2 = vPozicIgrok27(vIndex3, 1) 'ход доски
                                                    MyPozic27_C3 = vPozicIgrok27(vIndex3, 2) 'с поля
                                                    MyPozic27_C4 = vPozicIgrok27(vIndex3, 3) 'перемещаемая шашка
                                                    MyPozic27_C5 = vPozicIgrok27(vIndex3, 4) 'биток 

                                                    ' Select Case True with Case True always runs its
                                                    ' body, so this acts as a plain block.
                                                    Select Case True

                                                        Case True 'проверяем предыдущий ход сопера 
                                                            'если вообще нет ходов соперника, то s=0 и кратчайший путь определяется на последнем ходу 
                                                            'пока пар считаем, что проверка не нужна, hash пар еще не сделан

                                                            'что изменилось: первая пара шашек на држе и пара на ходу для хода поля углубилась на 1 ячейку
                                                            'приходится целиком дублировать некоторый алгоритм, добавляя анализ одной ячейки при проверки пары

                                                            a3 = 0

                                                            ' Same pattern as the s1 chain, one level down:
                                                            ' removes the key matched by the 27 row and keeps
                                                            ' the other two in l0 and m0. Example: i0=5, j0=9,
                                                            ' k0=14 and a 27 row with column 0 equal to 9 give
                                                            ' l0=5, m0=14. Because the case list guaranteed a
                                                            ' match, a3 always ends at 1; with duplicate keys
                                                            ' the earliest branch wins.
                                                            If a3 = 0 Then 'замещаются позиции 2-й пары
                                                                If q = i0 Then
                                                                    l0 = j0
                                                                    m0 = k0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 0 Then
                                                                If q = j0 Then
                                                                    l0 = i0
                                                                    m0 = k0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 0 Then
                                                                If q = k0 Then
                                                                    l0 = i0
                                                                    m0 = j0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            ' Always true here; l0 and m0 are the two 13 keys
                                                            ' not yet used by p1 or by the 27 row.
                                                            If a3 = 1 Then

                                                                '+++++++++++++++
                                                                'мы фактически верху добавляем еще один шаг - проверяем новые замещенные позиции для боевой пары на ходу

                                                                For vIndex4 = 0 To vNumPozicIgrok20 - 1 'проверяем 4-ю клетку пары 
                                                                    ' Fourth level: a second pass over table 20, looking
                                                                    ' for rows whose column 0 is l0 or m0. q now holds
                                                                    ' that column, and the a4 chain tests it before the
                                                                    ' fifth-level loop overwrites it.
                                                                    q = vPozicIgrok20(vIndex4, 0)

                                                                    Select Case q
                                                                        Case l0, m0 ' если =, то заменяем на пару из плана, т.е.P20 = P27 и мен

                                                                            MyPozic20_C2 = vPozicIgrok20(vIndex4, 0)  'соперник 
                                                                            MyPozic20_C3 = vPozicIgrok20(vIndex4, 1) 'ход доски
                                                                            MyPozic20_C4 = vPozicIgrok20(vIndex4, 3) 'с поля
                                                                            MyPozic20_C5 = vPozicIgrok20(vIndex4, 4) 'перемещаемая шашка
                                                                            MyPozic20_C6 = vPozicIgrok20(vIndex4, 5) 'биток 

                                                                            ' Same acceptance test as the outer table-20 row,
                                                                            ' with both calls always evaluated. A row that fails
                                                                            ' is skipped without affecting later rows.
                                                                            If f2.fPosRoundPos(MyPozic20_C2, MyPozic20_C3) = True And f2.fAdvantage_loss(MyPozic20_C3) = False Then

                                                                                'римскими цифрами сделаем последовательность проверок:
                                                                                'I- проверить, совпадает ли ход 
                                                                                'II-если вообще нет ходов соперника, то s=0 и кратчайший путь определяется на последнем ходу 
                                                                                'III - аналог уже слкдцшему 
                                                                                '=================
                                                                                'I
                                                                                a4 = 0 'вспомогательная переменная

                                                                                ' Picks the remaining key: if the 20 row matched l0
                                                                                ' then r3 is m0, otherwise r3 is l0. Example: l0=5,
                                                                                ' m0=14 and q=14 give r3=5. If l0 equals m0, the
                                                                                ' first branch fires and r3 is that same value.
                                                                                If a4 = 0 Then
                                                                                    If q = l0 Then
                                                                                        r3 = m0
                                                                                        a4 = 1
                                                                                    End If
                                                                                End If

                                                                                If a4 = 0 Then
                                                                                    If q = m0 Then
                                                                                        r3 = l0
                                                                                        a4 = 1
                                                                                    End If
                                                                                End If

                                                                                If a4 = 1 Then

                                                                                    ' Fifth level: table-24 rows whose column 0 equals
                                                                                    ' r3. Along the chain, each of the four 13 keys is
                                                                                    ' now matched once: by p1, the 27 row, the
                                                                                    ' fourth-level 20 row and this 24 row.
                                                                                    For vIndex5 = 0 To vNumPozicIgrok24 - 1
                                                                                        'делаем tirx
                                                                                        'если 2С+1Ш проверяем, что есть С+Ш
                                                                                        ' если 1С+1Ш, то проверяем что есть 1С и 1Ш
                                                                                        'если 2С и Ш - но че делать с тем, где чет очень нижнее? 
                                                                                        'там четный или нечетный порядок шашек должен соблюдаться, нечетное разрешаем
                                                                                        'вывод: обычно "раздутую" пару выделяем на отдельный ход, но тут надо сделать наоборот 
                                                                                        '13 ПАРА ПРОВЕРЯЕТСЯ УЖЕ НА ОТДЕЛЬНОМ ЛХОДУ
                                                                                        q = vPozicIgrok24(vIndex5, 0)  'соперник 


                                                                                        Select Case q

                                                                                            ' Only exact equality with r3 enters; every other 24
                                                                                            ' row is passed over.
                                                                                            Case r3

                                                                                                ' Column 1 is the value gated next, columns 2 and 3
                                                                                                ' form the pair checked against the 27 row, and
                                                                                                ' columns 4 and 5 are kept for the final match
                                                                                                ' against the seventh-level move.
                                                                                                MyPozic24_C1 = vPozicIgrok24(vIndex5, 1) 'ход доски
                                                                                                MyPozic24_C4 = vPozicIgrok24(vIndex5, 4)
                                                                                                MyPozic24_C5 = vPozicIgrok24(vIndex5, 5)
                                                                                                MyPozic24_C2 = vPozicIgrok24(vIndex5, 2) 'с ячейки
                                                                                                MyPozic24_C3 = vPozicIgrok24(vIndex5, 3) ' перемещаемая шашка

                                                                                                q4 = vPozicIgrok24(vIndex5, 0)

                                                                                                ' Rejects the row when its columns 2 and 3 equal the
                                                                                                ' 27 row's columns 3 and 4 in either order; the
                                                                                                ' empty Then branch means skip. Example: the 27 pair
                                                                                                ' (7, 11) rejects 24 pairs (7, 11) and (11, 7) but
                                                                                                ' not (7, 12). Only rows that pass have column 1
                                                                                                ' gated and the sixth level run.
                                                                                                If (MyPozic24_C2 = MyPozic27_C4 And MyPozic24_C3 = MyPozic27_C5) Or (MyPozic24_C2 = MyPozic27_C5 And MyPozic24_C3 = MyPozic27_C4) Then

                                                                                                Else

                                                                                                    '------------
                                                                                                    If f2.fAdvantage_loss(MyPozic24_C1) = False Then
                                                                                                        'перебираем боевую пару здесь

                                                                                                        For vIndex6 = 0 To vNumPozicIgrok24 - 1

                                                                                                            ' Sixth level: a fresh scan of the whole table 24,
                                                                                                            ' which may land on the same row as the fifth level.
                                                                                                            ' That row is rejected by the pair test below,
                                                                                                            ' because its pair equals the 24 pair. q is
                                                                                                            ' overwritten and tested by the a5 chain before the
                                                                                                            ' seventh level reuses it.
                                                                                                            q = vPozicIgrok24(vIndex6, 0)

                                                                                                            'возможно вместо проверки на с шашку надо посмотреть, 
                                                                                                            'если пара отдельно проверяется на ходу, то совпадение с двумя клетками не считать ошибкой 

                                                                                                            Select Case q

                                                                                                                ' Rows keyed on column 1 or column 2 of the 27 row,
                                                                                                                ' not on the 13 keys.
                                                                                                                Case MyPozic27_C2, MyPozic27_C3

                                                                                                                    ' Column 1 keys the seventh-level lookup, columns 2
                                                                                                                    ' and 3 are the pair tested next, and columns 4 and
                                                                                                                    ' 5 both go through the gate.
                                                                                                                    MyPozic24b_C1 = vPozicIgrok24(vIndex6, 1)
                                                                                                                    MyPozic24b_C4 = vPozicIgrok24(vIndex6, 4)
                                                                                                                    MyPozic24b_C5 = vPozicIgrok24(vIndex6, 5)
                                                                                                                    MyPozic24b_C2 = vPozicIgrok24(vIndex6, 2) 'с ячейки
                                                                                                                    MyPozic24b_C3 = vPozicIgrok24(vIndex6, 3) ' перемещаемая шашка

                                                                                                                    q5 = vPozicIgrok24(vIndex6, 0)

                                                                                                                    ' Rejects the row if its columns 2 and 3 repeat, in
                                                                                                                    ' either order, the 27 row's columns 3 and 4 or the
                                                                                                                    ' fifth-level 24 row's columns 2 and 3. Example:
                                                                                                                    ' with 27 pair (7, 11) and 24 pair (3, 8), the pairs
                                                                                                                    ' (11, 7) and (8, 3) are rejected while (3, 11)
                                                                                                                    ' continues.
                                                                                                                    If (MyPozic24b_C2 = MyPozic27_C4 And MyPozic24b_C3 = MyPozic27_C5) Or (MyPozic24b_C2 = MyPozic27_C5 And MyPozic24b_C3 = MyPozic27_C4) _
                                                                                                                        Or (MyPozic24b_C2 = MyPozic24_C2 And MyPozic24b_C3 = MyPozic24_C3) Or (MyPozic24b_C2 = MyPozic24_C3 And MyPozic24b_C3 = MyPozic24_C2) Or (MyPozic24b_C2 = MyPozic24_C2 And MyPozic24b_C3 = MyPozic24_C3) _
                                                                                                                    Or (MyPozic24b_C2 = MyPozic24_C3 And MyPozic24b_C3 = MyPozic24_C2) Then

                                                                                                                    Else


                                                                                                                        ' Both column 4 and column 5 must get False from the
                                                                                                                        ' gate; as elsewhere, both calls always run.
                                                                                                                        If f2.fAdvantage_loss(MyPozic24b_C4) = False And f2.fAdvantage_loss(MyPozic24b_C5) = False Then
                                                                                                                            'короткий ход найдем вдальнейшем, тут только формирование найденных пар, т.е. поиск спрогнозированного отдельного хода


                                                                                                                            a5 = 0 'вспомогательная переменная

                                                                                                                            ' Picks the 27 value that did not key this row: q
                                                                                                                            ' equal to column 1 gives r4 from column 2, and the
                                                                                                                            ' reverse. Example: 27 columns 1 and 2 holding 20
                                                                                                                            ' and 26 with q=26 give r4=20. If the two columns
                                                                                                                            ' are equal, the first branch wins and r4 equals q.
                                                                                                                            If a5 = 0 Then
                                                                                                                                If q = MyPozic27_C2 Then
                                                                                                                                    r4 = MyPozic27_C3
                                                                                                                                    a5 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If a5 = 0 Then
                                                                                                                                If q = MyPozic27_C3 Then
                                                                                                                                    r4 = MyPozic27_C2
                                                                                                                                    a5 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If a5 = 1 Then

                                                                                                                                ' The partner r4 goes through the same gate; failing
                                                                                                                                ' it drops this 24 row and the scan continues with
                                                                                                                                ' the next one.
                                                                                                                                If f2.fAdvantage_loss(r4) = False Then


                                                                                                                                    'здесь проверка того, что шашка на новом ходу не умрет


                                                                                                                                    For vIndex7 = 0 To vNumPozicIgrok20 - 1 'проверяем 4-ю клетку пары 
                                                                                                                                        ' Seventh level: a third pass over table 20, keyed
                                                                                                                                        ' on column 1 of the sixth-level 24 row. Its column
                                                                                                                                        ' 1 is the candidate move checked below.
                                                                                                                                        q = vPozicIgrok20(vIndex7, 0)

                                                                                                                                        Select Case q
                                                                                                                                            Case MyPozic24b_C1 ' если =, то заменяем на пару из плана, т.е.P20 = P27 и мен.

                                                                                                                                                ' Column 0 and column 1 of this row are the two
                                                                                                                                                ' values that can be stored as the answer, depending
                                                                                                                                                ' on the branch.
                                                                                                                                                newTekuschProtivnik = vPozicIgrok20(vIndex7, 0)  'соперник 
                                                                                                                                                newHod = vPozicIgrok20(vIndex7, 1) 'ход доски
                                                                                                                                                newPole = vPozicIgrok20(vIndex7, 3) 'с поля
                                                                                                                                                newShashka = vPozicIgrok20(vIndex7, 4) 'перемещаемая шашка
                                                                                                                                                newBitok = vPozicIgrok20(vIndex7, 5) 'биток 

                                                                                                                                                ' The candidate move must itself get False from the
                                                                                                                                                ' gate before it is compared with the fifth-level
                                                                                                                                                ' row.
                                                                                                                                                If f2.fAdvantage_loss(newHod) = False Then

                                                                                                                                                    a6 = 0 'вспомогательная переменная

                                                                                                                                                    ' The candidate must equal column 4 or column 5 of
                                                                                                                                                    ' the fifth-level 24 row, and q6 takes the other
                                                                                                                                                    ' column. Example: columns 4 and 5 holding 31 and 40
                                                                                                                                                    ' with newHod=40 give q6=31. If it matches neither,
                                                                                                                                                    ' a6 stays 0 and this 20 row is dropped.
                                                                                                                                                    If a6 = 0 Then
                                                                                                                                                        If MyPozic24_C4 = newHod Then
                                                                                                                                                            q6 = MyPozic24_C5
                                                                                                                                                            a6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    ' Reached only when column 4 did not match, so a
                                                                                                                                                    ' value present in both columns is paired through
                                                                                                                                                    ' column 4 and q6 equals newHod.
                                                                                                                                                    If a6 = 0 Then
                                                                                                                                                        If MyPozic24_C5 = newHod Then
                                                                                                                                                            q6 = MyPozic24_C4
                                                                                                                                                            a6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If a6 = 1 Then

                                                                                                                                                        ' The partner q6 must also get False from the gate
                                                                                                                                                        ' before the final test.
                                                                                                                                                        If f2.fAdvantage_loss(q6) = False Then

                                                                                                                                                            'конечная, она же и начальная проверка на безопасность

                                                                                                                                                            If f2.fCourseIsResolved_2(newTekuschProtivnik, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(newTekuschProtivnik) = False _
                                                                                                                                                                Or Igrok = "0") Then

                                                                                                                                                                ' Reached only when the final test holds. In that
                                                                                                                                                                ' test And binds tighter than Or, so it reads as:
                                                                                                                                                                ' fCourseIsResolved_2 on column 0 with n returns
                                                                                                                                                                ' True, and either Igrok is "+" with
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger on column 0
                                                                                                                                                                ' returning False, or Igrok is "0". Any other Igrok
                                                                                                                                                                ' value fails. This branch stores column 0 of the
                                                                                                                                                                ' seventh-level row.
                                                                                                                                                                vPozicIgrok = newTekuschProtivnik

                                                                                                                                                                ' vFlag3 = 1 marks that a move was stored; this
                                                                                                                                                                ' method writes it only on success.
                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                ' Leaves all seven loops at once, so the first chain
                                                                                                                                                                ' found is final and later rows are never examined.
                                                                                                                                                                Exit Sub


                                                                                                                                                            End If

                                                                                                                                                        End If

                                                                                                                                                    End If

                                                                                                                                                End If

                                                                                                                                        End Select
                                                                                                                                    Next

                                                                                                                                End If

                                                                                                                            End If
                                                                                                                        End If

                                                                                                                    End If

                                                                                                            End Select

                                                                                                        Next
                                                                                                    End If
                                                                                                End If
                                                                                                'подстановкапо значениям ловушечной пары


                                                                                        End Select

                                                                                    Next

                                                                                End If

                                                                            End If

                                                                    End Select
                                                                Next
                                                                '+++++++++++++++

                                                            End If

                                                    End Select

                                            End Select

                                        Next
                                    End If


                                End If

                        End Select

                    Next

                End If
            Next

        ElseIf n = 1 Then

            ' Same search for n = 1 on the vPozicProtivnik* tables. Every gate below calls
            ' f2.fAdvantage_prize_4Z in place of f2.fAdvantage_loss, and the final step adds extra
            ' checks and stores a different column.
            For vIndex1 = 0 To vNumPozicProtivnik20 - 1
                ' Same column layout as table 20 in the n = 2 branch: columns 0, 1, 3, 4 and 5.
                p1 = vPozicProtivnik20(vIndex1, 0) 'индекс позиции
                p2 = vPozicProtivnik20(vIndex1, 1) 'ход 
                p3 = vPozicProtivnik20(vIndex1, 3) 'с
                a1 = vPozicProtivnik20(vIndex1, 4) 'перемещаемая шашка
                a2 = vPozicProtivnik20(vIndex1, 5) 'побит 

                ' The starting row needs f2.fPosRoundPos to return True for (p1, p2) and
                ' f2.fAdvantage_prize_4Z to return False for p2; both calls always run.
                If f2.fPosRoundPos(p1, p2) = True And f2.fAdvantage_prize_4Z(p2) = False Then 'если клетка = роб-шашка и ход незащищен, то 
                    'переходим к проверке следующей пары
                    'перебираем выигрышные пары 

                    For vIndex2 = 0 To vNumPozicProtivnik13 - 1 'перебираем ловушечные пары  

                        ' Keys of the 13 row, read from the same columns as in the n = 2 branch;
                        ' p1 must equal one of them.
                        q = vPozicProtivnik13(vIndex2, 0)  'соперник 
                        q1 = vPozicProtivnik13(vIndex2, 3) 'шашки (столкновение шашек) 
                        q2 = vPozicProtivnik13(vIndex2, 4)
                        q3 = vPozicProtivnik13(vIndex2, 5)

                        Select Case p1
                            Case q, q1, q2, q3 'проверяем: клетка выигр пары из клеток ловушечной пары?

                                MyPozic13_C2 = vPozicProtivnik13(vIndex2, 0)  'соперник 
                                MyPozic13_C3 = vPozicProtivnik13(vIndex2, 3) 'шашки (столкновение шашек) 
                                MyPozic13_C4 = vPozicProtivnik13(vIndex2, 4)
                                MyPozic13_C5 = vPozicProtivnik13(vIndex2, 5)
                                ' Columns 8 and 9 again, here checked with f2.fAdvantage_prize_4Z.
                                r1 = vPozicProtivnik13(vIndex2, 8) 'ход соперника в р13 ловушечной
                                r2 = vPozicProtivnik13(vIndex2, 9)


                                ' Either call returning True skips this 13 row.
                                If f2.fAdvantage_prize_4Z(r1) = False And f2.fAdvantage_prize_4Z(r2) = False Then  'ходы соперника незашищены, переходим к следующему шагу 
                                    'меняем р20, чтобы объем работы сократить 
                                    'внутренний аналог верху
                                    'обходим проблему обратимости: входные значения меняются
                                    'чтобы взять другую пару, надо менять прогноз на методе пары
                                    'т.е. тут ловушечная пара, выигрышная другая
                                    'прогнозы: 
                                    '13 пара - ловушечная
                                    '20 - могут быть и адватом и дангером
                                    '24 - могут быть и адватом и дангером
                                    '24 - замещающие клетки не могут быть на одной позиции
                                    'первая клетка боевой пары рационально - адват? Можно и так

                                    'стандартные замещения с чтение значений из входных значений 
                                    'разнипа методов: Lib_L1 - для ловушки, Lib_W1 - для выигрыша
                                    '================================================
                                    '1 способ - используется при ходах назад
                                    '2 способ - для ходов вперед
                                    'первый шаг - подстановка в ловушечные значений на доске
                                    'для ходов назад - одно значение доски подставляется по известным значениям ловушечной пары,
                                    'второе неизвестно 
                                    'для ходов вперед - два значения доски подставляются одновременно на первом шаге 
                                    ' то первое значение доски известно заранее из выигрышной пары? по какому признаку это выисываем?
                                    s1 = 0
                                    ' Same key removal as in the n = 2 branch: the first key, in
                                    ' the order q, q1, q2, q3, that equals p1 is dropped and the
                                    ' other three go to i0, j0 and k0. Example: q=3, q1=6, q2=10,
                                    ' q3=15 with p1=3 give i0=6, j0=10, k0=15.
                                    If s1 = 0 Then
                                        'перебираем выигр. пару в ловушечную

                                        If p1 = q Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q1
                                            j0 = q2
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    If s1 = 0 Then
                                        If p1 = q1 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q2
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    ' With keys q2=q3=p1, the q2 branch runs first, so k0 receives
                                    ' q3 and the duplicate value stays available for the 27
                                    ' lookup.
                                    If s1 = 0 Then
                                        If p1 = q2 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q1
                                            k0 = q3
                                            s1 = 1
                                        End If
                                    End If
                                    If s1 = 0 Then
                                        If p1 = q3 Then
                                            'сопоставлем выигр пару с ловуш
                                            'чтобы подставить оставшиеся значения
                                            i0 = q
                                            j0 = q1
                                            k0 = q2
                                            s1 = 1
                                        End If
                                    End If

                                    ' Always 1 here, since the case list guaranteed a matching
                                    ' key.
                                    If s1 = 1 Then
                                        ' Third level over vPozicProtivnik27; q is reassigned,
                                        ' leaving i0 to k0 intact.
                                        For vIndex3 = 0 To vNumPozicProtivnik27 - 1

                                            q = vPozicProtivnik27(vIndex3, 0)
                                            Select Case q
                                                Case i0, j0, k0

                                                    ' Columns 0 to 4 of the 27 row, the same layout as
                                                    ' table 27 in the n = 2 branch.
                                                    MyPozic27_C1 = vPozicProtivnik27(vIndex3, 0)
                                                    MyPozic27_C2 = vPozicProtivnik27(vIndex3, 1) 'ход доски
                                                    MyPozic27_C3 = vPozicProtivnik27(vIndex3, 2) 'с поля
                                                    MyPozic27_C4 = vPozicProtivnik27(vIndex3, 3) 'перемещаемая шашка
                                                    MyPozic27_C5 = vPozicProtivnik27(vIndex3, 4) 'биток 

                                                    ' Runs unconditionally, like the matching block in
                                                    ' the n = 2 branch.
                                                    Select Case True

                                                        Case True 'проверяем предыдущий ход сопера 
                                                            'если вообще нет ходов соперника, то s=0 и кратчайший путь определяется на последнем ходу 
                                                            'пока пар считаем, что проверка не нужна, hash пар еще не сделан

                                                            'что изменилось: первая пара шашек на држе и пара на ходу для хода поля углубилась на 1 ячейку
                                                            'приходится целиком дублировать некоторый алгоритм, добавляя анализ одной ячейки при проверки пары

                                                            a3 = 0

                                                            ' Drops the key matched by the 27 row and keeps the
                                                            ' other two in l0 and m0. Example: i0=6, j0=10,
                                                            ' k0=15 with a 27 key of 15 give l0=6, m0=10.
                                                            If a3 = 0 Then 'замещаются позиции 2-й пары
                                                                If q = i0 Then
                                                                    l0 = j0
                                                                    m0 = k0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 0 Then
                                                                If q = j0 Then
                                                                    l0 = i0
                                                                    m0 = k0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 0 Then
                                                                If q = k0 Then
                                                                    l0 = i0
                                                                    m0 = j0
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            ' Always 1 here; l0 and m0 are the two keys left for
                                                            ' the fourth and fifth levels.
                                                            If a3 = 1 Then

                                                                '+++++++++++++++
                                                                'мы фактически верху добавляем еще один шаг - проверяем новые замещенные позиции для боевой пары на ходу

                                                                For vIndex4 = 0 To vNumPozicProtivnik20 - 1 'проверяем 4-ю клетку пары 
                                                                    ' Second pass over vPozicProtivnik20 for rows keyed
                                                                    ' l0 or m0; the a4 chain tests q before the fifth
                                                                    ' level overwrites it.
                                                                    q = vPozicProtivnik20(vIndex4, 0)

                                                                    Select Case q
                                                                        Case l0, m0 ' если =, то заменяем на пару из плана, т.е.P20 = P27 и мен

                                                                            MyPozic20_C2 = vPozicProtivnik20(vIndex4, 0)  'соперник 
                                                                            MyPozic20_C3 = vPozicProtivnik20(vIndex4, 1) 'ход доски
                                                                            MyPozic20_C4 = vPozicProtivnik20(vIndex4, 3) 'с поля
                                                                            MyPozic20_C5 = vPozicProtivnik20(vIndex4, 4) 'перемещаемая шашка
                                                                            MyPozic20_C6 = vPozicProtivnik20(vIndex4, 5) 'биток 

                                                                            ' Same two-call test as the outer row, applied to
                                                                            ' this row's columns 0 and 1.
                                                                            If f2.fPosRoundPos(MyPozic20_C2, MyPozic20_C3) = True And f2.fAdvantage_prize_4Z(MyPozic20_C3) = False Then

                                                                                'римскими цифрами сделаем последовательность проверок:
                                                                                'I- проверить, совпадает ли ход 
                                                                                'II-если вообще нет ходов соперника, то s=0 и кратчайший путь определяется на последнем ходу 
                                                                                'III - аналог уже слкдцшему 
                                                                                '=================
                                                                                'I
                                                                                a4 = 0 'вспомогательная переменная

                                                                                ' r3 becomes whichever of l0 and m0 the 20 row did
                                                                                ' not match. Example: l0=6, m0=10 with q=6 give
                                                                                ' r3=10.
                                                                                If a4 = 0 Then
                                                                                    If q = l0 Then
                                                                                        r3 = m0
                                                                                        a4 = 1
                                                                                    End If
                                                                                End If

                                                                                If a4 = 0 Then
                                                                                    If q = m0 Then
                                                                                        r3 = l0
                                                                                        a4 = 1
                                                                                    End If
                                                                                End If

                                                                                If a4 = 1 Then

                                                                                    ' Fifth level: vPozicProtivnik24 rows keyed on r3,
                                                                                    ' so each of the four 13 keys is matched once along
                                                                                    ' the chain.
                                                                                    For vIndex5 = 0 To vNumPozicProtivnik24 - 1
                                                                                        'делаем tirx
                                                                                        'если 2С+1Ш проверяем, что есть С+Ш
                                                                                        ' если 1С+1Ш, то проверяем что есть 1С и 1Ш
                                                                                        'если 2С и Ш - но че делать с тем, где чет очень нижнее? 
                                                                                        'там четный или нечетный порядок шашек должен соблюдаться, нечетное разрешаем
                                                                                        'вывод: обычно "раздутую" пару выделяем на отдельный ход, но тут надо сделать наоборот 
                                                                                        '13 ПАРА ПРОВЕРЯЕТСЯ УЖЕ НА ОТДЕЛЬНОМ ЛХОДУ
                                                                                        q = vPozicProtivnik24(vIndex5, 0)  'соперник 


                                                                                        Select Case q

                                                                                            Case r3

                                                                                                ' Columns 1 to 5 of the 24 row, with the same roles
                                                                                                ' as in the n = 2 branch.
                                                                                                MyPozic24_C1 = vPozicProtivnik24(vIndex5, 1) 'ход доски
                                                                                                MyPozic24_C4 = vPozicProtivnik24(vIndex5, 4)
                                                                                                MyPozic24_C5 = vPozicProtivnik24(vIndex5, 5)
                                                                                                MyPozic24_C2 = vPozicProtivnik24(vIndex5, 2) 'с ячейки
                                                                                                MyPozic24_C3 = vPozicProtivnik24(vIndex5, 3) ' перемещаемая шашка

                                                                                                q4 = vPozicProtivnik24(vIndex5, 0)

                                                                                                ' A 24 row whose columns 2 and 3 repeat the 27 row's
                                                                                                ' columns 3 and 4, in either order, is skipped; only
                                                                                                ' the Else path continues.
                                                                                                If (MyPozic24_C2 = MyPozic27_C4 And MyPozic24_C3 = MyPozic27_C5) Or (MyPozic24_C2 = MyPozic27_C5 And MyPozic24_C3 = MyPozic27_C4) Then

                                                                                                Else

                                                                                                    '------------
                                                                                                    If f2.fAdvantage_prize_4Z(MyPozic24_C1) = False Then
                                                                                                        'перебираем боевую пару здесь

                                                                                                        For vIndex6 = 0 To vNumPozicProtivnik24 - 1

                                                                                                            ' The sixth level rescans the full vPozicProtivnik24
                                                                                                            ' table. The same row as the fifth level is rejected
                                                                                                            ' by the pair test below, since its pair equals the
                                                                                                            ' 24 pair.
                                                                                                            q = vPozicProtivnik24(vIndex6, 0)

                                                                                                            'возможно вместо проверки на с шашку надо посмотреть, 
                                                                                                            'если пара отдельно проверяется на ходу, то совпадение с двумя клетками не считать ошибкой 

                                                                                                            Select Case q

                                                                                                                ' Keyed on the 27 row's columns 1 and 2.
                                                                                                                Case MyPozic27_C2, MyPozic27_C3

                                                                                                                    MyPozic24b_C1 = vPozicProtivnik24(vIndex6, 1)
                                                                                                                    MyPozic24b_C4 = vPozicProtivnik24(vIndex6, 4)
                                                                                                                    MyPozic24b_C5 = vPozicProtivnik24(vIndex6, 5)
                                                                                                                    MyPozic24b_C2 = vPozicProtivnik24(vIndex6, 2) 'с ячейки
                                                                                                                    MyPozic24b_C3 = vPozicProtivnik24(vIndex6, 3) ' перемещаемая шашка

                                                                                                                    q5 = vPozicProtivnik24(vIndex6, 0)

                                                                                                                    ' Same exclusion as in the n = 2 branch: the pair in
                                                                                                                    ' columns 2 and 3 must differ, in either order, from
                                                                                                                    ' both the 27 pair and the fifth-level 24 pair.
                                                                                                                    If (MyPozic24b_C2 = MyPozic27_C4 And MyPozic24b_C3 = MyPozic27_C5) Or (MyPozic24b_C2 = MyPozic27_C5 And MyPozic24b_C3 = MyPozic27_C4) _
                                                                                                                        Or (MyPozic24b_C2 = MyPozic24_C2 And MyPozic24b_C3 = MyPozic24_C3) Or (MyPozic24b_C2 = MyPozic24_C3 And MyPozic24b_C3 = MyPozic24_C2) Or (MyPozic24b_C2 = MyPozic24_C2 And MyPozic24b_C3 = MyPozic24_C3) _
                                                                                                                    Or (MyPozic24b_C2 = MyPozic24_C3 And MyPozic24b_C3 = MyPozic24_C2) Then

                                                                                                                    Else


                                                                                                                        ' Columns 4 and 5 of this row must both get False
                                                                                                                        ' from f2.fAdvantage_prize_4Z.
                                                                                                                        If f2.fAdvantage_prize_4Z(MyPozic24b_C4) = False And f2.fAdvantage_prize_4Z(MyPozic24b_C5) = False Then
                                                                                                                            'короткий ход найдем вдальнейшем, тут только формирование найденных пар, т.е. поиск спрогнозированного отдельного хода


                                                                                                                            a5 = 0 'вспомогательная переменная

                                                                                                                            ' r4 is the 27 column (1 or 2) that did not key this
                                                                                                                            ' row; when both columns are equal, r4 equals q.
                                                                                                                            If a5 = 0 Then
                                                                                                                                If q = MyPozic27_C2 Then
                                                                                                                                    r4 = MyPozic27_C3
                                                                                                                                    a5 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If a5 = 0 Then
                                                                                                                                If q = MyPozic27_C3 Then
                                                                                                                                    r4 = MyPozic27_C2
                                                                                                                                    a5 = 1
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            If a5 = 1 Then

                                                                                                                                ' The partner r4 must also get False from the gate.
                                                                                                                                If f2.fAdvantage_prize_4Z(r4) = False Then


                                                                                                                                    'здесь проверка того, что шашка на новом ходу не умрет


                                                                                                                                    For vIndex7 = 0 To vNumPozicProtivnik20 - 1 'проверяем 4-ю клетку пары 
                                                                                                                                        ' Seventh level over vPozicProtivnik20, keyed on
                                                                                                                                        ' column 1 of the sixth-level row.
                                                                                                                                        q = vPozicProtivnik20(vIndex7, 0)

                                                                                                                                        Select Case q
                                                                                                                                            Case MyPozic24b_C1 ' если =, то заменяем на пару из плана, т.е.P20 = P27 и мен.

                                                                                                                                                ' Column 1 of this row, newHod, is both the value
                                                                                                                                                ' compared with the fifth-level row and, in this
                                                                                                                                                ' branch, the value stored as the answer.
                                                                                                                                                newTekuschProtivnik = vPozicProtivnik20(vIndex7, 0)  'соперник 
                                                                                                                                                newHod = vPozicProtivnik20(vIndex7, 1) 'ход доски
                                                                                                                                                newPole = vPozicProtivnik20(vIndex7, 3) 'с поля
                                                                                                                                                newShashka = vPozicProtivnik20(vIndex7, 4) 'перемещаемая шашка
                                                                                                                                                newBitok = vPozicProtivnik20(vIndex7, 5) 'биток 

                                                                                                                                                ' newHod must get False from f2.fAdvantage_prize_4Z
                                                                                                                                                ' before the partner search.
                                                                                                                                                If f2.fAdvantage_prize_4Z(newHod) = False Then

                                                                                                                                                    a6 = 0 'вспомогательная переменная

                                                                                                                                                    ' newHod must equal column 4 or column 5 of the
                                                                                                                                                    ' fifth-level 24 row, and q6 takes the other column;
                                                                                                                                                    ' with no match, the row is dropped.
                                                                                                                                                    If a6 = 0 Then
                                                                                                                                                        If MyPozic24_C4 = newHod Then
                                                                                                                                                            q6 = MyPozic24_C5
                                                                                                                                                            a6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If a6 = 0 Then
                                                                                                                                                        If MyPozic24_C5 = newHod Then
                                                                                                                                                            q6 = MyPozic24_C4
                                                                                                                                                            a6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    If a6 = 1 Then

                                                                                                                                                        ' q6 must also get False from the gate. Only then do
                                                                                                                                                        ' the final checks run, and here they use newHod
                                                                                                                                                        ' rather than column 0 as in the n = 2 branch.
                                                                                                                                                        If f2.fAdvantage_prize_4Z(q6) = False Then

                                                                                                                                                            'конечная, она же и начальная проверка на безопасность
                                                                                                                                                            If f2.fCheck_3Igrok(newHod) = True Then

                                                                                                                                                                ' Reached only when f2.fCheck_3Igrok returns True
                                                                                                                                                                ' for newHod. fCourseIsResolved_2 must return True
                                                                                                                                                                ' for newHod both with n (here 1) and with 2. The
                                                                                                                                                                ' Igrok part is parsed as: Igrok is "+" with
                                                                                                                                                                ' fCheck_DangerousCagesAtDagger returning False, or
                                                                                                                                                                ' Igrok is "0". All calls on this line run even
                                                                                                                                                                ' after one fails.
                                                                                                                                                                If f2.fCourseIsResolved_2(newHod, n) = True And f2.fCourseIsResolved_2(newHod, 2) = True _
                                                                                                                                                                    And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(newHod) = False Or Igrok = "0") Then

                                                                                                                                                                    ' Unlike the n = 2 branch, which stores column 0 of
                                                                                                                                                                    ' the row, this branch stores column 1, newHod.
                                                                                                                                                                    vPozicIgrok = newHod

                                                                                                                                                                    ' Signals success for n = 1 too, so the caller
                                                                                                                                                                    ' checks the same flag in both branches.
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    ' Ends the search on the first accepted chain; later
                                                                                                                                                                    ' rows of any table are not examined.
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
                                                                                                                        End If

                                                                                                                    End If

                                                                                                            End Select

                                                                                                        Next
                                                                                                    End If
                                                                                                End If
                                                                                                'подстановкапо значениям ловушечной пары


                                                                                        End Select

                                                                                    Next

                                                                                End If

                                                                            End If

                                                                    End Select
                                                                Next
                                                                '+++++++++++++++

                                                            End If

                                                    End Select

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

' Searches tables of board cells for a move matching a multi-step pattern. On success it writes
' the chosen cell into the shared field vPozicIgrok, sets vFlag3 to 1 and returns at once. Both
' methods take n: 2 scans the Igrok tables (vPozicIgrok24, 15, 20, 29), 1 scans the Protivnik
' tables, and any other value does nothing. fCombo30 chains a 24-row to a 15-row with the same
' centre, then to a second 15-row reached through column 1 or 2, then to a second 24-row,
' filtering each step through f2 checks; fCombo29 joins each 29-row with 24-rows and then 20-rows
' sharing its centre. Both reuse the class field vPos1_1 as a scratch cell and leave vPozicIgrok
' and vFlag3 untouched when no row passes.
Partial Public Class myPriv1
    'комбинация_№017 - преимущество в провешивании
    Private Sub fCombo30(ByVal n As Integer)
        ' Four nested scans, each matching rows by their column-0 cell. i1 walks the 24-table, and
        ' i2 finds 15-rows centred on that 24-row's centre. i3 finds 15-rows centred on either
        ' linked cell (column 1 or 2) of that 15-row, and i4 finds 24-rows centred on either
        ' linked cell of the second 15-row. The first combination that passes every filter decides
        ' the move, so earlier rows in table order win.
        Dim vPoz1rule1, vPoz2rule1, vPoz3rule1, vPoz4rule1, vPoz5rule1, vPoz6rule1 As Integer
        Dim vPoz7rule1, vPoz8rule1, vPoz9rule1, vPoz10rule1, vPoz11rule1, vPoz12rule1 As Integer
        Dim vPoz13rule1, vPoz14rule1, vPoz15rule1, vPoz16rule1, vPoz17rule1, vPoz18rule1 As Integer
        Dim vPoz19rule1, vPoz20rule1, vPoz21rule1, vPoz22rule1, vPoz23rule1, vPoz24rule1 As Integer
        Dim vPoz25rule1, vPoz26rule1, vPoz27rule1, vPoz28rule1 As Integer
        ' n8 and n11 mark that the partner of the matched linked cell was worked out; n9 and n10
        ' record coincidences between exception and excluded cells, used only by the final choice.
        Dim n8, n9, n10, n11 As Integer
        Dim i1, i2, i3, i4 As Integer

        If n = 2 Then
            ' With a count of 0 the loop body never runs and nothing is chosen; the same holds for
            ' every table loop below.
            For i1 = 0 To vNumPozicIgrok24 - 1
                vPoz1rule1 = vPozicIgrok24(i1, 1) 'в 4 клетки
                vPoz2rule1 = vPozicIgrok24(i1, 4) 'в 4 клетки
                vPoz3rule1 = vPozicIgrok24(i1, 5) 'в 4 клетки
                vPoz4rule1 = vPozicIgrok24(i1, 2) 'исключить сюда попадание
                vPoz5rule1 = vPozicIgrok24(i1, 3) 'исключить сюда попадание
                ' The centre links this 24-row to the 15-rows scanned next, while columns 2 and 3
                ' are cells the later stages must keep clear of.
                vPoz6rule1 = vPozicIgrok24(i1, 0) 'центральная клетка

                ' VB's And does not short-circuit, so all three fAdvantage_loss calls run even
                ' after one returns True; the same holds for every combined condition in this
                ' file.
                If (f2.fAdvantage_loss(vPoz1rule1) = False) And (f2.fAdvantage_loss(vPoz2rule1) = False) And (f2.fAdvantage_loss(vPoz3rule1) = False) Then
                    For i2 = 0 To vNumPozicIgrok15 - 1
                        vPos1_1 = vPozicIgrok15(i2, 0)
                        ' Only 15-rows whose centre equals this 24-row's centre go on. vPos1_1 is
                        ' a class field reused as scratch and rewritten by each inner loop.
                        If vPos1_1 = vPoz6rule1 Then
                            vPoz7rule1 = vPozicIgrok15(i2, 0) 'центральная клетка
                            vPoz8rule1 = vPozicIgrok15(i2, 1) 'в 4 клетки
                            vPoz9rule1 = vPozicIgrok15(i2, 2) 'в 4 клетки
                            vPoz10rule1 = vPozicIgrok15(i2, 6) 'в 4 клетки
                            vPoz11rule1 = vPozicIgrok15(i2, 7) 'в 4 клетки
                            vPoz12rule1 = vPozicIgrok15(i2, 3) 'в 4 клетки-исключение
                            ' Column 8 is only compared with 1, in the symbol test of the next
                            ' stage.
                            vPoz13rule1 = vPozicIgrok15(i2, 8) 'проверка роста пятерки использования условно и б/п

                            ' The 15-row's exception cell (column 3) must avoid both excluded
                            ' cells of the 24-row, and its column-6 and column-7 cells must pass
                            ' fNotToLoseAdvantage with the arguments -1, -1, 0.
                            If (vPoz4rule1 <> vPoz12rule1) And (vPoz5rule1 <> vPoz12rule1) And (f2.fNotToLoseAdvantage(vPoz10rule1, -1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz11rule1, -1, -1, 0) = True) Then
                                For i3 = 0 To vNumPozicIgrok15 - 1
                                    vPos1_1 = vPozicIgrok15(i3, 0)
                                    ' The second 15-row must be centred on one of the first
                                    ' 15-row's linked cells, column 1 or column 2.
                                    If vPos1_1 = vPoz8rule1 Or vPos1_1 = vPoz9rule1 Then
                                        vPoz23rule1 = vPozicIgrok15(i3, 0) 'центральная клетка
                                        vPoz24rule1 = vPozicIgrok15(i3, 1) 'в 4 клетки
                                        vPoz25rule1 = vPozicIgrok15(i3, 2) 'в 4 клетки
                                        vPoz26rule1 = vPozicIgrok15(i3, 6) 'в 4 клетки
                                        vPoz27rule1 = vPozicIgrok15(i3, 7) 'в 4 клетки
                                        vPoz28rule1 = vPozicIgrok15(i3, 3) 'в 4 клетки-исключение
                                        vPoz14rule1 = vPozicIgrok15(i3, 8) 'проверка роста пятерки использования условно и б/п

                                        ' And binds tighter than Or, so the last part reads Igrok
                                        ' = "0" Or (Igrok = "+" And (vPoz13rule1 = 1 Or
                                        ' vPoz14rule1 = 1)). With "0" the column-8 values are
                                        ' ignored; with "+" at least one 15-row must hold 1 there;
                                        ' any other Igrok fails. The second exception cell must
                                        ' also differ from the first and from both excluded cells.
                                        If (vPoz4rule1 <> vPoz28rule1) And (vPoz5rule1 <> vPoz28rule1) And (vPoz12rule1 <> vPoz28rule1) And (f2.fNotToLoseAdvantage(vPoz26rule1, -1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz27rule1, -1, -1, 0) = True) And (Igrok = "0" Or Igrok = "+" And ((vPoz13rule1 = 1) Or (vPoz14rule1 = 1))) Then
                                            'здесь блок разрешения ситуации с обязательной установкой нового преимущества по правилу с пустой куадратом
                                            n8 = 0 'обнуление индикатора
                                            ' vPoz15rule1 becomes the first 15-row's linked cell
                                            ' that this row was not reached through. It has to be
                                            ' taken here, before the i4 loop overwrites vPos1_1.
                                            ' Since the match test above already held, one branch
                                            ' always fires and n8 ends as 1. For example,
                                            ' vPoz8rule1 = 12, vPoz9rule1 = 20 and vPos1_1 = 20
                                            ' give vPoz15rule1 = 12; equal linked cells make the
                                            ' first branch win.
                                            If n8 = 0 Then
                                                If vPos1_1 = vPoz8rule1 Then
                                                    vPoz15rule1 = vPoz9rule1
                                                    n8 = 1 'присвоение индикатора
                                                End If
                                            End If
                                            If n8 = 0 Then
                                                If vPos1_1 = vPoz9rule1 Then
                                                    vPoz15rule1 = vPoz8rule1
                                                    n8 = 1 'присвоение индикатора
                                                End If
                                            End If
                                            If n8 = 1 Then
                                                ' Last stage: a 24-row centred on either linked cell
                                                ' of the second 15-row.
                                                For i4 = 0 To vNumPozicIgrok24 - 1
                                                    vPos1_1 = vPozicIgrok24(i4, 0)
                                                    If vPos1_1 = vPoz24rule1 Or vPos1_1 = vPoz25rule1 Then
                                                        vPoz16rule1 = vPozicIgrok24(i4, 1) 'в 4 клетки
                                                        vPoz17rule1 = vPozicIgrok24(i4, 4) 'в 4 клетки
                                                        vPoz18rule1 = vPozicIgrok24(i4, 5) 'в 4 клетки
                                                        vPoz19rule1 = vPozicIgrok24(i4, 2) 'исключить сюда попадание
                                                        vPoz20rule1 = vPozicIgrok24(i4, 3) 'исключить сюда попадание
                                                        vPoz21rule1 = vPozicIgrok24(i4, 0) 'центральная клетка
                                                        ' vPoz22rule1 is the second 15-row's other linked
                                                        ' cell. vPoz24rule1 = 7, vPoz25rule1 = 9 and a row
                                                        ' centred on 9 give 7, and equal cells give that
                                                        ' same cell.
                                                        vPoz22rule1 = If(vPos1_1 = vPoz24rule1, vPoz25rule1, vPoz24rule1)

                                                        ' The final 24-row's excluded cells (columns 2 and
                                                        ' 3) must differ from both 15-row exception cells,
                                                        ' and its column-2 cell must also avoid the first
                                                        ' 24-row's excluded cells. Its three four-cell cells
                                                        ' must fail fAdvantage_loss, and both left-over
                                                        ' partners, vPoz15rule1 and vPoz22rule1, must pass
                                                        ' fNotToLoseAdvantage.
                                                        If (vPoz12rule1 <> vPoz19rule1) And (vPoz12rule1 <> vPoz20rule1) And (vPoz28rule1 <> vPoz19rule1) And (vPoz28rule1 <> vPoz20rule1) And (vPoz4rule1 <> vPoz19rule1) And (vPoz5rule1 <> vPoz19rule1) And (f2.fAdvantage_loss(vPoz16rule1) = False) And (f2.fAdvantage_loss(vPoz17rule1) = False) And (f2.fAdvantage_loss(vPoz18rule1) = False) And (f2.fNotToLoseAdvantage(vPoz15rule1, -1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz22rule1, -1, -1, 0) = True) Then

                                                            'здесь блок разрешения ситуации с обязательной установкой нового преимущества по правилу, начинающемуся с <схожие элементы> или по Правилу с Пустой клеткой в игровом квадрате
                                                            n11 = 0 'обнуление индикатора
                                                            ' Computes vPoz22rule1 by the same rule as the If
                                                            ' expression above, so its value stays the same. n11
                                                            ' ends as 1 because this row was picked by matching
                                                            ' vPoz24rule1 or vPoz25rule1.
                                                            If n11 = 0 Then
                                                                If vPos1_1 = vPoz24rule1 Then
                                                                    vPoz22rule1 = vPoz25rule1
                                                                    n11 = 1 'присвоение индикатора
                                                                End If
                                                            End If
                                                            If n11 = 0 Then
                                                                If vPos1_1 = vPoz25rule1 Then
                                                                    vPoz22rule1 = vPoz24rule1
                                                                    n11 = 1 'присвоение индикатора
                                                                End If
                                                            End If
                                                            ' n9 is set when the first exception cell equals an
                                                            ' excluded cell of the final 24-row, and n10 when
                                                            ' the second exception cell equals an excluded cell
                                                            ' of the first 24-row.
                                                            If n11 = 1 Then
                                                                n9 = 0
                                                                If n9 = 0 Then
                                                                    If vPoz12rule1 = vPoz19rule1 Or vPoz12rule1 = vPoz20rule1 Then
                                                                        n9 = 1 'присвоение индикатора
                                                                    End If
                                                                End If
                                                                n10 = 0
                                                                If n10 = 0 Then
                                                                    If vPoz28rule1 = vPoz4rule1 Or vPoz28rule1 = vPoz5rule1 Then
                                                                        n10 = 1 'присвоение индикатора
                                                                    End If
                                                                End If
                                                                ' The first choice plays the final 24-row's centre
                                                                ' when fPosRoundPos accepts the two exception cells
                                                                ' and both coincidence flags are set. Otherwise the
                                                                ' six four-cell cells of the two 24-rows are checked
                                                                ' again, each with its own row's column-2 cell as
                                                                ' the second argument. A centre is chosen only if
                                                                ' all six pass; if neither test holds, the scan
                                                                ' moves on to the next row.
                                                                If f2.fPosRoundPos(vPoz28rule1, vPoz12rule1) And (n9 = 1) And (n10 = 1) Then
                                                                    vPozicIgrok = vPoz21rule1
                                                                    vFlag3 = 1
                                                                    Return
                                                                ElseIf (f2.fNotToLoseAdvantage(vPoz1rule1, vPoz4rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz2rule1, vPoz4rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz3rule1, vPoz4rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz16rule1, vPoz19rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz17rule1, vPoz19rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz18rule1, vPoz19rule1, -1, 0) = True) Then
                                                                    ' Tie-break between the two 24-row centres using
                                                                    ' fCountSymbolsInRadius with radius 1 and the Igrok
                                                                    ' value. >= sends ties to the first centre, so
                                                                    ' counts 3 and 3 pick vPoz6rule1, while 2 and 4 pick
                                                                    ' vPoz21rule1.
                                                                    If f2.fCountSymbolsInRadius(vPoz6rule1, 1, Igrok) >= f2.fCountSymbolsInRadius(vPoz21rule1, 1, Igrok) Then
                                                                        vPozicIgrok = vPoz6rule1
                                                                    Else
                                                                        vPozicIgrok = vPoz21rule1
                                                                    End If
                                                                    ' Setting vFlag3 and returning leaves all four loops
                                                                    ' at once, so no later row is examined.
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
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' Mirror of the n = 2 branch over the Protivnik tables, with the same columns, exclusions
        ' and order. fAdvantage_loss(x) = False becomes fAdvantage_prize_4Z(x) = False, and
        ' fNotToLoseAdvantage(...) = True becomes fAdvantage_prize(...) = False. The move is still
        ' written to vPozicIgrok.
        If n = 1 Then
            For i1 = 0 To vNumPozicProtivnik24 - 1
                vPoz1rule1 = vPozicProtivnik24(i1, 1) 'в 4 клетки
                vPoz2rule1 = vPozicProtivnik24(i1, 4) 'в 4 клетки
                vPoz3rule1 = vPozicProtivnik24(i1, 5) 'в 4 клетки
                vPoz4rule1 = vPozicProtivnik24(i1, 2) 'исключить сюда попадание
                vPoz5rule1 = vPozicProtivnik24(i1, 3) 'исключить сюда попадание
                vPoz6rule1 = vPozicProtivnik24(i1, 0) 'центральная клетка

                If (f2.fAdvantage_prize_4Z(vPoz1rule1) = False) And (f2.fAdvantage_prize_4Z(vPoz2rule1) = False) And (f2.fAdvantage_prize_4Z(vPoz3rule1) = False) Then
                    For i2 = 0 To vNumPozicProtivnik15 - 1
                        vPos1_1 = vPozicProtivnik15(i2, 0)
                        ' As before, only 15-rows sharing the 24-row's centre go on, and vPos1_1
                        ' is rewritten by every inner loop.
                        If vPos1_1 = vPoz6rule1 Then
                            vPoz7rule1 = vPozicProtivnik15(i2, 0) ' центральная клетка
                            vPoz8rule1 = vPozicProtivnik15(i2, 1) ' в 4 клетки
                            vPoz9rule1 = vPozicProtivnik15(i2, 2) ' в 4 клетки
                            vPoz10rule1 = vPozicProtivnik15(i2, 6) 'в 4 клетки
                            vPoz11rule1 = vPozicProtivnik15(i2, 7) 'в 4 клетки
                            vPoz12rule1 = vPozicProtivnik15(i2, 3) ' в 4 клетки-исключение
                            vPoz13rule1 = vPozicProtivnik15(i2, 8) 'проверка роста пятерки использования условно и б/п

                            ' The exception cell must avoid the 24-row's excluded cells, and both
                            ' column-6 and column-7 cells must make fAdvantage_prize return False.
                            If (vPoz4rule1 <> vPoz12rule1) And (vPoz5rule1 <> vPoz12rule1) And (f2.fAdvantage_prize(vPoz10rule1, -1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz11rule1, -1, -1, 0) = False) Then
                                For i3 = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(i3, 0)
                                    If vPos1_1 = vPoz8rule1 Or vPos1_1 = vPoz9rule1 Then
                                        vPoz23rule1 = vPozicProtivnik15(i3, 0) ' центральная клетка
                                        vPoz24rule1 = vPozicProtivnik15(i3, 1) ' в 4 клетки
                                        vPoz25rule1 = vPozicProtivnik15(i3, 2) ' в 4 клетки
                                        vPoz26rule1 = vPozicProtivnik15(i3, 6) 'в 4 клетки
                                        vPoz27rule1 = vPozicProtivnik15(i3, 7) 'в 4 клетки
                                        vPoz28rule1 = vPozicProtivnik15(i3, 3) ' в 4 клетки-исключение
                                        vPoz14rule1 = vPozicProtivnik15(i3, 8) 'проверка роста пятерки использования условно и б/п

                                        ' The symbol test uses Protivnik with the same precedence:
                                        ' "0" accepts, "+" needs a 1 in column 8 of either 15-row,
                                        ' and anything else fails.
                                        If (vPoz4rule1 <> vPoz28rule1) And (vPoz5rule1 <> vPoz28rule1) And (vPoz12rule1 <> vPoz28rule1) And (f2.fAdvantage_prize(vPoz26rule1, -1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz27rule1, -1, -1, 0) = False) And (Protivnik = "0" Or Protivnik = "+" And ((vPoz13rule1 = 1) Or (vPoz14rule1 = 1))) Then
                                            'здесь блок разрешения ситуации с обязательной установкой нового преимущества по правилу с пустой куадратом
                                            n8 = 0 'обнуление индикатора
                                            ' As in the n = 2 branch, vPoz15rule1 becomes the
                                            ' linked cell not matched, read before the i4 loop
                                            ' overwrites vPos1_1.
                                            If n8 = 0 Then
                                                If vPos1_1 = vPoz8rule1 Then
                                                    vPoz15rule1 = vPoz9rule1
                                                    n8 = 1 'присвоение индикатора
                                                End If
                                            End If
                                            If n8 = 0 Then
                                                If vPos1_1 = vPoz9rule1 Then
                                                    vPoz15rule1 = vPoz8rule1
                                                    n8 = 1 'присвоение индикатора
                                                End If
                                            End If
                                            If n8 = 1 Then
                                                For i4 = 0 To vNumPozicProtivnik24 - 1
                                                    vPos1_1 = vPozicProtivnik24(i4, 0)
                                                    If vPos1_1 = vPoz24rule1 Or vPos1_1 = vPoz25rule1 Then
                                                        vPoz16rule1 = vPozicProtivnik24(i4, 1) 'в 4 клетки
                                                        vPoz17rule1 = vPozicProtivnik24(i4, 4) 'в 4 клетки
                                                        vPoz18rule1 = vPozicProtivnik24(i4, 5) 'в 4 клетки
                                                        vPoz19rule1 = vPozicProtivnik24(i4, 2) 'исключить сюда попадание
                                                        vPoz20rule1 = vPozicProtivnik24(i4, 3) 'исключить сюда попадание
                                                        vPoz21rule1 = vPozicProtivnik24(i4, 0) 'центральная клетка
                                                        vPoz22rule1 = If(vPos1_1 = vPoz24rule1, vPoz25rule1, vPoz24rule1)

                                                        ' Same coincidence rules as the n = 2 filter. The
                                                        ' three four-cell cells of the final row must fail
                                                        ' fAdvantage_prize_4Z, and the two partner cells
                                                        ' must make fAdvantage_prize return False.
                                                        If (vPoz12rule1 <> vPoz19rule1) And (vPoz12rule1 <> vPoz20rule1) And (vPoz28rule1 <> vPoz19rule1) And (vPoz28rule1 <> vPoz20rule1) And (vPoz4rule1 <> vPoz19rule1) And (vPoz5rule1 <> vPoz19rule1) And (f2.fAdvantage_prize_4Z(vPoz16rule1) = False) And (f2.fAdvantage_prize_4Z(vPoz17rule1) = False) And (f2.fAdvantage_prize_4Z(vPoz18rule1) = False) And (f2.fAdvantage_prize(vPoz15rule1, -1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz22rule1, -1, -1, 0) = False) Then

                                                            'здесь блок разрешения ситуации с обязательной установкой нового преимущества по правилу, начинающемуся с <схожие элементы> или по Правилу с Пустой клеткой в игровом квадрате
                                                            n11 = 0 'обнуление индикатора
                                                            If n11 = 0 Then
                                                                If vPos1_1 = vPoz24rule1 Then
                                                                    vPoz22rule1 = vPoz25rule1
                                                                    n11 = 1 'присвоение индикатора
                                                                End If
                                                            End If
                                                            If n11 = 0 Then
                                                                If vPos1_1 = vPoz25rule1 Then
                                                                    vPoz22rule1 = vPoz24rule1
                                                                    n11 = 1 'присвоение индикатора
                                                                End If
                                                            End If
                                                            ' n9 and n10 follow the same coincidence rules as in
                                                            ' the n = 2 branch.
                                                            If n11 = 1 Then
                                                                n9 = 0
                                                                If n9 = 0 Then
                                                                    If vPoz12rule1 = vPoz19rule1 Or vPoz12rule1 = vPoz20rule1 Then
                                                                        n9 = 1 'присвоение индикатора
                                                                    End If
                                                                End If
                                                                n10 = 0
                                                                If n10 = 0 Then
                                                                    If vPoz28rule1 = vPoz4rule1 Or vPoz28rule1 = vPoz5rule1 Then
                                                                        n10 = 1 'присвоение индикатора
                                                                    End If
                                                                End If
                                                                ' Same two-level choice as in the n = 2 branch, with
                                                                ' fAdvantage_prize(...) = False as the recheck for
                                                                ' the six four-cell cells.
                                                                If f2.fPosRoundPos(vPoz28rule1, vPoz12rule1) And (n9 = 1) And (n10 = 1) Then
                                                                    vPozicIgrok = vPoz21rule1
                                                                    vFlag3 = 1
                                                                    Return

                                                                ElseIf (f2.fAdvantage_prize(vPoz1rule1, vPoz4rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz2rule1, vPoz4rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz3rule1, vPoz4rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz16rule1, vPoz19rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz17rule1, vPoz19rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz18rule1, vPoz19rule1, -1, 0) = False) Then
                                                                    ' The tie-break counts the Protivnik value around
                                                                    ' each centre; ties again favour vPoz6rule1.
                                                                    If f2.fCountSymbolsInRadius(vPoz6rule1, 1, Protivnik) >= f2.fCountSymbolsInRadius(vPoz21rule1, 1, Protivnik) Then
                                                                        vPozicIgrok = vPoz6rule1
                                                                    Else
                                                                        vPozicIgrok = vPoz21rule1
                                                                    End If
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
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    'комбинация_№014 - абстрактно от модуля паттернов
    Private Sub fCombo29(ByVal n As Integer)
        ' For each 29-row, two follow-up tables are tried in order: first 24-rows, then 20-rows,
        ' each matched by a column-0 cell equal to the 29-row's centre. The first row that passes
        ' ends the method. A 24-row match beats a 20-row match for the same 29-row, and earlier
        ' 29-rows beat later ones.
        Dim vPoz1rule1, vPoz2rule1, vPoz3rule1, vPoz4rule1, vPoz5rule1, vPoz6rule1 As Integer
        Dim vPoz7rule1, vPoz8rule1, vPoz9rule1, vPoz10rule1 As Integer
        Dim i1, i2 As Integer

        If n = 2 Then
            For i1 = 0 To vNumPozicIgrok29 - 1
                vPoz1rule1 = vPozicIgrok29(i1, 0) 'центральная клетка
                vPoz2rule1 = vPozicIgrok29(i1, 1) '<схожий элемент> из 4 симв
                vPoz3rule1 = vPozicIgrok29(i1, 2) 'Пустая клетка...

                ' vPos1_1 is overwritten on every pass, and the 20-row loop sets it again before
                ' using it.
                For i2 = 0 To vNumPozicIgrok24 - 1
                    vPos1_1 = vPozicIgrok24(i2, 0)
                    If vPos1_1 = vPoz1rule1 Then
                        vPoz4rule1 = vPozicIgrok24(i2, 1) 'в 4 клетки
                        vPoz5rule1 = vPozicIgrok24(i2, 4) 'в 4 клетки
                        vPoz6rule1 = vPozicIgrok24(i2, 5) 'в 4 клетки
                        vPoz7rule1 = vPozicIgrok24(i2, 2) 'исключить сюда попадание
                        vPoz8rule1 = vPozicIgrok24(i2, 3) 'исключить сюда попадание
                        vPoz9rule1 = vPozicIgrok24(i2, 0) 'центральная клетка

                        ' The 29-row's column-1 cell must not be either excluded cell of the
                        ' 24-row. The three four-cell cells and the centre (vPos1_1 equals
                        ' vPoz1rule1 here) must each pass fNotToLoseAdvantage with the column-2
                        ' excluded cell as the second argument. The 29-row's centre is then
                        ' played.
                        If (vPoz2rule1 <> vPoz7rule1) And (vPoz2rule1 <> vPoz8rule1) And (f2.fNotToLoseAdvantage(vPoz4rule1, vPoz7rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz5rule1, vPoz7rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPoz6rule1, vPoz7rule1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPos1_1, vPoz7rule1, -1, 0) = True) Then
                            'исключить повтороное попадание
                            vPozicIgrok = vPoz1rule1
                            vFlag3 = 1
                            Return
                        End If

                    End If
                Next

                ' Reached only when no 24-row with this centre passed. A 20-row passes when both
                ' its column-1 cell and its centre pass fNotToLoseAdvantage with -1, -1, 0.
                For i2 = 0 To vNumPozicIgrok20 - 1
                    vPos1_1 = vPozicIgrok20(i2, 0) 'центральная клетка
                    If vPos1_1 = vPoz1rule1 Then
                        vPoz10rule1 = vPozicIgrok20(i2, 1) '4 элемента
                        If (f2.fNotToLoseAdvantage(vPoz10rule1, -1, -1, 0) = True) And (f2.fNotToLoseAdvantage(vPos1_1, -1, -1, 0) = True) Then
                            'здесь делать ход, так как нужно начать отвлекать
                            vPozicIgrok = vPoz1rule1
                            vFlag3 = 1
                            Return
                        End If

                    End If
                Next

            Next

        End If

        ' Mirror over the Protivnik tables, with fAdvantage_prize(...) = False in place of
        ' fNotToLoseAdvantage(...) = True. The move played is the 29-row's column-2 cell
        ' (vPoz3rule1), not its centre, in both the 24-row and 20-row cases.
        If n = 1 Then
            For i1 = 0 To vNumPozicProtivnik29 - 1
                vPoz1rule1 = vPozicProtivnik29(i1, 0) 'центральная клетка
                vPoz2rule1 = vPozicProtivnik29(i1, 1) '<схожий элемент> из 4 симв
                vPoz3rule1 = vPozicProtivnik29(i1, 2) 'Пустая клетка...

                For i2 = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(i2, 0)
                    If vPos1_1 = vPoz1rule1 Then
                        vPoz4rule1 = vPozicProtivnik24(i2, 1) 'в 4 клетки
                        vPoz5rule1 = vPozicProtivnik24(i2, 4) 'в 4 клетки
                        vPoz6rule1 = vPozicProtivnik24(i2, 5) 'в 4 клетки
                        vPoz7rule1 = vPozicProtivnik24(i2, 2) 'исключить сюда попадание
                        vPoz8rule1 = vPozicProtivnik24(i2, 3) 'исключить сюда попадание
                        vPoz9rule1 = vPozicProtivnik24(i2, 0) 'центральная клетка

                        ' The exclusion rule is the same as for n = 2; all four fAdvantage_prize
                        ' calls take the column-2 excluded cell as the second argument and must
                        ' return False.
                        If (vPoz2rule1 <> vPoz7rule1) And (vPoz2rule1 <> vPoz8rule1) And (f2.fAdvantage_prize(vPoz4rule1, vPoz7rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz5rule1, vPoz7rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPoz6rule1, vPoz7rule1, -1, 0) = False) And (f2.fAdvantage_prize(vPos1_1, vPoz7rule1, -1, 0) = False) Then
                            'здесь делать ход
                            vPozicIgrok = vPoz3rule1
                            vFlag3 = 1
                            Return
                        End If
                    End If
                Next

                For i2 = 0 To vNumPozicProtivnik20 - 1
                    vPos1_1 = vPozicProtivnik20(i2, 0) 'центральная клетка
                    If vPos1_1 = vPoz1rule1 Then
                        vPoz10rule1 = vPozicProtivnik20(i2, 1) '4 элемента
                        ' Both the column-1 cell and the centre must make fAdvantage_prize return
                        ' False before vPoz3rule1 is played.
                        If (f2.fAdvantage_prize(vPoz10rule1, -1, -1, 0) = False) And (f2.fAdvantage_prize(vPos1_1, -1, -1, 0) = False) Then
                            'здесь делать ход, так как нужно начать отвлекать
                            vPozicIgrok = vPoz3rule1
                            vFlag3 = 1
                            Return
                        End If
                    End If
                Next

            Next

        End If

    End Sub

End Class

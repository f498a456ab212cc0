' Searches position tables held in myGlobalData for a chain of linked cells. On the first chain
' that passes every test, it stores the chain's starting position in myGlobalData.vPozicIgrok,
' sets vFlag3 to 1 and returns. The chain runs from a table-20 row, to the table-31 row with the
' same key, to a table-24 row keyed by one of that row's three linked positions, to a table-27 row
' keyed by one of the other two, and then to a second table-24 row keyed by one of the 27 row's
' first pair. n = 2 walks the Igrok tables and n = 1 walks the Protivnik tables. When no chain
' qualifies, neither vPozicIgrok nor vFlag3 is written.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class myPriv1

    ''' <summary>
    ''' n selects the side: 2 uses the Igrok tables with fAdvantage_loss as the filter, 1 uses the
    ''' Protivnik tables with fAdvantage_prize_4Z, and any other value does nothing. Each table is
    ''' read as rows 0 to its vNum... count minus one, so a count of 0 skips that level, and a count
    ''' larger than the array's first dimension would throw. The only outputs are
    ''' myGlobalData.vPozicIgrok and the class-level vFlag3, both set only on success.
    ''' </summary>
    Private Sub fCombo168(ByVal n As Integer)

        ' i10, i11 and i12 each hold the "other" member of a pair once one member has been
        ' matched. vFlag7, vFlag9, vFlag10 and vFlag12 record whether that pick succeeded.
        Dim i10, i11, i12, vFlag12 As Integer
        Dim i1, i2, i3, i4, i5 As Integer
        Dim vFlag7, vFlag9, vFlag10 As Integer
        ' vPoz is one scratch key shared by every loop level, and each inner loop overwrites it.
        ' Every test that reads vPoz therefore has to come before the next nested loop starts.
        Dim vPoz, vPoz20, vPoz31B, vPoz31C As Integer
        Dim vZnach20, vZnach31A, vZnach24, vZnach27, vZnach_24 As Integer
        Dim vPol20A, vPol20B, vPol31A, vPol31B, vPol31C As Integer
        Dim vPol24A, vPol24B, vPol24C, vZn24 As Integer
        Dim vPol27A, vPol27B, vPol27C, vPol27D As Integer
        Dim vPol_24A, vPol_24B, vPol_24C, vZn_24 As Integer
        Dim vKletka, vKletka31, vKletka24, vKletka_24 As Integer

        'Поиск координат для удаления ослиных прикрытий и перевозок
        'Котлетный ход

        If n = 2 Then 'Прямой ход

            ' This branch runs only when Igrok is "0". That also makes the Igrok = "0" alternative
            ' in the final acceptance test true for every candidate here.
            If myGlobalData.Igrok = "0" Then

                'Определить координаты всех кончиков гильотин, которые невыгодно резать

                For i1 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                    ' Table-20 row layout as used here: column 0 is the key position carried
                    ' through the whole chain and reported on success, and column 1 is the value
                    ' that fAdvantage_loss screens. Columns 3 to 5 are read but play no part in
                    ' any test below.
                    vPoz20 = myGlobalData.vPozicIgrok20(i1, 0)
                    vZnach20 = myGlobalData.vPozicIgrok20(i1, 1)
                    vPol20A = myGlobalData.vPozicIgrok20(i1, 3)
                    vPol20B = myGlobalData.vPozicIgrok20(i1, 4)
                    vKletka = myGlobalData.vPozicIgrok20(i1, 5)

                    ' A starting row survives only if fAdvantage_loss returns False for its
                    ' column-1 value. Otherwise its whole subtree is skipped.
                    If Not myGlobalData.f2.fAdvantage_loss(vZnach20) Then

                        ' Table 31 is joined to the current table-20 row by equal column-0 keys.
                        ' Every matching 31 row is tried, not just the first.
                        For i2 = 0 To myGlobalData.vNumPozicIgrok31 - 1

                            ' The 31 key is compared with vPoz20.
                            vPoz = myGlobalData.vPozicIgrok31(i2, 0)

                            If vPoz = vPoz20 Then

                                vZnach31A = myGlobalData.vPozicIgrok31(i2, 0)
                                ' Columns 1 to 3 of the 31 row are three positions. A table-24 row
                                ' must be keyed by one of them, and the remaining two are then
                                ' searched in table 27.
                                vPol31A = myGlobalData.vPozicIgrok31(i2, 1)
                                vPol31B = myGlobalData.vPozicIgrok31(i2, 2)
                                vPol31C = myGlobalData.vPozicIgrok31(i2, 3)
                                ' vKletka31, from column 4, is a cell that must not appear as an
                                ' endpoint of the 24 line, the 27 line or the second 24 line.
                                vKletka31 = myGlobalData.vPozicIgrok31(i2, 4)

                                'Найти клетки - гильотины Черных слонов, которые находятся в этих линиях
                                If True Then

                                    'Поиск клеток - гильотин белых фигур, находящиеся в этих линиях
                                    For i3 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                        ' vPoz takes the 24 row's key here. The vFlag12 chain
                                        ' below reads it before the table-27 loop overwrites it.
                                        vPoz = myGlobalData.vPozicIgrok24(i3, 0)

                                        ' Only 24 rows keyed by one of the three 31 positions are
                                        ' considered.
                                        If vPoz = vPol31A Or vPoz = vPol31B Or vPoz = vPol31C Then

                                            ' Table-24 row layout: column 1 is a value, columns 4
                                            ' and 5 are two more values, and columns 2 and 3 are
                                            ' the two endpoints of its line. All three values must
                                            ' pass fAdvantage_loss.
                                            vZnach24 = myGlobalData.vPozicIgrok24(i3, 1)
                                            vPol24C = myGlobalData.vPozicIgrok24(i3, 4)
                                            vZn24 = myGlobalData.vPozicIgrok24(i3, 5)

                                            vPol24A = myGlobalData.vPozicIgrok24(i3, 2)
                                            ' vPol24A and vPol24B are kept so the later 27 line
                                            ' and the second 24 line can be compared with this
                                            ' line in either order.
                                            vPol24B = myGlobalData.vPozicIgrok24(i3, 3)

                                            'Найти кончик гильотины, расположенный за этой белой фигурой 
                                            vKletka24 = myGlobalData.vPozicIgrok24(i3, 0)

                                            ' The 24 line is rejected if either endpoint equals
                                            ' vKletka31, or if fAdvantage_loss returns True for
                                            ' any of its three values. All five tests are
                                            ' evaluated because And does not short-circuit, so
                                            ' fAdvantage_loss is called three times even when an
                                            ' endpoint test already failed.
                                            If vPol24A <> vKletka31 And vPol24B <> vKletka31 And Not myGlobalData.f2.fAdvantage_loss(vZnach24) And Not myGlobalData.f2.fAdvantage_loss(vPol24C) And Not myGlobalData.f2.fAdvantage_loss(vZn24) Then

                                                'Определить линию Хода, перпендик. фигуре 31 и 24

                                                vFlag12 = 0

                                                'Второй кончик гильотины лежит на второй вертикали
                                                If vFlag12 = 0 Then
                                                    ' This picks the two 31 positions that the 24 row
                                                    ' did not match. For example, with vPol31A = 10,
                                                    ' vPol31B = 20, vPol31C = 30 and vPoz = 20, the
                                                    ' second test fires and gives vPoz31B = 10 and
                                                    ' vPoz31C = 30. If two of the three positions are
                                                    ' equal, the first match in A, B, C order wins.
                                                    If vPoz = vPol31A Then
                                                        vPoz31B = vPol31B
                                                        vPoz31C = vPol31C
                                                        vFlag12 = 1
                                                    End If
                                                End If
                                                'Второй кончик гильотины лежит на первой вертикали
                                                If vFlag12 = 0 Then
                                                    If vPoz = vPol31B Then
                                                        vPoz31B = vPol31A
                                                        vPoz31C = vPol31C
                                                        vFlag12 = 1
                                                    End If
                                                End If
                                                'Второй кончик гильотины лежит на третьей вертикали
                                                If vFlag12 = 0 Then
                                                    If vPoz = vPol31C Then
                                                        vPoz31B = vPol31A
                                                        vPoz31C = vPol31B
                                                        vFlag12 = 1
                                                    End If
                                                End If

                                                ' vFlag12 is always 1 here, because the test on vPoz
                                                ' before this block already required vPoz to equal
                                                ' one of the three positions.
                                                If vFlag12 = 1 Then

                                                    If True Then

                                                        'Найти кончики гильотины, находящиеся в этой линии
                                                        For i4 = 0 To myGlobalData.vNumPozicIgrok27 - 1

                                                            ' vPoz now becomes the 27 row's key and no longer
                                                            ' holds the 24 key. The vFlag7 chain reads this new
                                                            ' value.
                                                            vPoz = myGlobalData.vPozicIgrok27(i4, 0)

                                                            ' Only 27 rows keyed by one of the two remaining 31
                                                            ' positions are taken.
                                                            If vPoz = vPoz31B Or vPoz = vPoz31C Then

                                                                ' vZnach27 equals the 27 key. It is later matched
                                                                ' against columns 4 and 5 of the second 24 row to
                                                                ' choose i12.
                                                                vZnach27 = myGlobalData.vPozicIgrok27(i4, 0)
                                                                vPol27A = myGlobalData.vPozicIgrok27(i4, 1)
                                                                ' Columns 1 and 2 of the 27 row are the keys that
                                                                ' the second table-24 row must match. Columns 3 and
                                                                ' 4 below are the endpoints of the 27 line.
                                                                vPol27B = myGlobalData.vPozicIgrok27(i4, 2)

                                                                vPol27C = myGlobalData.vPozicIgrok27(i4, 3)
                                                                ' When the 27 line has the same two endpoints as the
                                                                ' first 24 line, in either order, the empty Then
                                                                ' branch drops this 27 row.
                                                                vPol27D = myGlobalData.vPozicIgrok27(i4, 4)

                                                                'Если кончики 27 и 24 расположены в одной линии или эти линии пересекаются 
                                                                'на одном поле нужно разрезать эту линию 
                                                                If (vPol27C = vPol24A And vPol27D = vPol24B) Or _
                                                                (vPol27C = vPol24B And vPol27D = vPol24A) Then

                                                                    'Пропустить линии, не содержащие кончик гильотины 27
                                                                Else

                                                                    'в этой линии не должно быть кончика гильотины 31
                                                                    If -(vPol27C <> vKletka31 And vPol27D <> vKletka31) Then

                                                                        ' This point is reached only when neither 27
                                                                        ' endpoint equals vKletka31. Under Option Strict
                                                                        ' Off, negating the Boolean True gives 1 and
                                                                        ' negating False gives 0, so the If acts on the
                                                                        ' plain And result.
                                                                        vFlag7 = 0

                                                                        'Линия пересечения гильотин содержит координаты линий 27
                                                                        If vFlag7 = 0 Then
                                                                            ' i10 is the remaining 31 position that this 27 row
                                                                            ' was not keyed by. For example, with vPoz31B = 10,
                                                                            ' vPoz31C = 30 and a 27 key of 30, i10 = 10.
                                                                            If vPoz = vPoz31B Then
                                                                                i10 = vPoz31C
                                                                                vFlag7 = 1
                                                                            End If
                                                                        End If

                                                                        If vFlag7 = 0 Then
                                                                            If vPoz = vPoz31C Then
                                                                                i10 = vPoz31B
                                                                                vFlag7 = 1
                                                                            End If
                                                                        End If

                                                                        ' vFlag7 is always 1 here, because the 27 key was
                                                                        ' already required to equal vPoz31B or vPoz31C.
                                                                        If vFlag7 = 1 Then
                                                                            'Пропустить линию с выгодной для Черных белой гильотиной    

                                                                            If Not myGlobalData.f2.fAdvantage_loss(i10) Then

                                                                                'Определить координаты линий Черных 24, которые содержат линию гильотины
                                                                                For i5 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                                                                    ' vPoz is overwritten again, now with the second 24
                                                                                    ' row's key. The vFlag9 chain reads it before the
                                                                                    ' next outer iteration resets it.
                                                                                    vPoz = myGlobalData.vPozicIgrok24(i5, 0)

                                                                                    ' The second 24 row must be keyed by one of the 27
                                                                                    ' row's first pair. The same 24 row already used as
                                                                                    ' the first one may be picked up again here, but the
                                                                                    ' line test below then rejects it.
                                                                                    If vPoz = vPol27A Or vPoz = vPol27B Then

                                                                                        'Найти координаты кончика гильотины 24, находящегося в этой линии
                                                                                        vZnach_24 = myGlobalData.vPozicIgrok24(i5, 1)
                                                                                        ' Columns 4 and 5 of the second 24 row are the two
                                                                                        ' values from which i12 is picked by comparison with
                                                                                        ' vZnach27.
                                                                                        vPol_24C = myGlobalData.vPozicIgrok24(i5, 4)
                                                                                        vZn_24 = myGlobalData.vPozicIgrok24(i5, 5)
                                                                                        'Координаты линии этого кончика
                                                                                        vPol_24A = myGlobalData.vPozicIgrok24(i5, 2)
                                                                                        ' vPol_24A and vPol_24B are the second 24 line's
                                                                                        ' endpoints, compared next with the first 24 line
                                                                                        ' and with the 27 line.
                                                                                        vPol_24B = myGlobalData.vPozicIgrok24(i5, 3)
                                                                                        'Найти кончик гильотины, расположенный за этой фигурой 24
                                                                                        vKletka_24 = myGlobalData.vPozicIgrok24(i5, 0)

                                                                                        'Проверить, чтобы расположение линий кончика гильотины 24 не содержало линии 27
                                                                                        If (vPol_24A = vPol24A And vPol_24B = vPol24B) Or (vPol_24A = vPol24B And vPol_24B = vPol24A) Or (vPol_24A = vPol27C And vPol_24B = vPol27D) Or (vPol_24A = vPol27D And vPol_24B = vPol27C) Or (vPol_24A = vPol27C And vPol_24B = vPol27D) Or (vPol_24A = vPol27D And vPol_24B = vPol27C) Then

                                                                                        Else

                                                                                            'проверить, чтобы в линии кончика белой гильотины не находилась черн. гильотина 31
                                                                                            If Not (vPol_24A = vKletka31) And Not (vPol_24B = vKletka31) And Not myGlobalData.f2.fAdvantage_loss(vZnach_24) Then

                                                                                                ' The second 24 line has been accepted here: its
                                                                                                ' endpoints differ from both the first 24 line and
                                                                                                ' the 27 line in either order, neither endpoint
                                                                                                ' equals vKletka31, and fAdvantage_loss returned
                                                                                                ' False for its column-1 value.
                                                                                                vFlag9 = 0

                                                                                                'Первый кончик гильотины лежит на третьей вертикали 
                                                                                                If vFlag9 = 0 Then
                                                                                                    ' i11 is the member of the 27 pair that the second
                                                                                                    ' 24 row was not keyed by. For example, with vPol27A
                                                                                                    ' = 5, vPol27B = 9 and vPoz = 9, i11 = 5.
                                                                                                    If vPoz = vPol27A Then
                                                                                                        i11 = vPol27B
                                                                                                        vFlag9 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                'Первый кончик гильотины лежит на первой вертикали
                                                                                                If vFlag9 = 0 Then
                                                                                                    If vPoz = vPol27B Then
                                                                                                        i11 = vPol27A
                                                                                                        vFlag9 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' vFlag9 is always 1 here, because the second 24 key
                                                                                                ' already had to equal vPol27A or vPol27B.
                                                                                                If vFlag9 = 1 Then
                                                                                                    'Пропустить линию с выгодной для Черных белой гильотиной    

                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(i11) Then
                                                                                                        ' vFlag10 tracks whether the 27 key appears in
                                                                                                        ' column 4 or column 5 of the second 24 row.
                                                                                                        vFlag10 = 0

                                                                                                        'Второй кончик гильотины лежит на третьей вертикали
                                                                                                        If vFlag10 = 0 Then
                                                                                                            ' i12 is the column-4/column-5 value that is not the
                                                                                                            ' 27 key. For example, with column 4 = 30, column 5
                                                                                                            ' = 44 and vZnach27 = 30, i12 = 44. Column 4 is
                                                                                                            ' checked first.
                                                                                                            If vPol_24C = vZnach27 Then
                                                                                                                i12 = vZn_24
                                                                                                                vFlag10 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        'Второй кончик гильотины лежит на первой вертикали 
                                                                                                        If vFlag10 = 0 Then
                                                                                                            If vZn_24 = vZnach27 Then
                                                                                                                i12 = vPol_24C
                                                                                                                vFlag10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Unlike the earlier flags, vFlag10 can stay 0: when
                                                                                                        ' the 27 key is in neither column, this second 24
                                                                                                        ' row is dropped and the i5 loop moves on.
                                                                                                        If vFlag10 = 1 Then

                                                                                                            ' The last value test is on i12. Only then is the
                                                                                                            ' move itself checked through fCourseIsResolved_2
                                                                                                            ' and, for Igrok "+", fCheck_DangerousCagesAtDagger
                                                                                                            ' on vPoz20.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(i12) Then

                                                                                                                'Нельзя брать линию -24- находиться за помехой разменной белой гильотины. 
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' Reached when fCourseIsResolved_2(vPoz20, n) is
                                                                                                                    ' True and either Igrok is "+" with
                                                                                                                    ' fCheck_DangerousCagesAtDagger(vPoz20) False, or
                                                                                                                    ' Igrok is "0". And binds tighter than Or. Neither
                                                                                                                    ' operator short-circuits, so both helper functions
                                                                                                                    ' are called for every candidate that gets this far.
                                                                                                                    myGlobalData.vPozicIgrok = vPoz20
                                                                                                                    ' vFlag3 is not a local, so it is state shared with
                                                                                                                    ' the class's other methods. Setting it to 1
                                                                                                                    ' together with vPozicIgrok is how success is
                                                                                                                    ' reported.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Returning at once makes the first qualifying
                                                                                                                    ' chain, in table order, the result. Later rows are
                                                                                                                    ' never examined.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If

                                                                                Next i5

                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next i4
                                                    End If
                                                End If
                                            End If

                                        End If
                                    Next i3

                                End If

                            End If

                        Next i2

                    End If

                Next i1

            End If

        End If

        'Котлетный ход
        If n = 1 Then

            ' This branch mirrors the n = 2 search step by step on the Protivnik tables, and it
            ' runs only when Protivnik is "0". Each value screen uses fAdvantage_prize_4Z instead
            ' of fAdvantage_loss, and the result is still written to vPozicIgrok.
            If myGlobalData.Protivnik = "0" Then

                'Определить координаты всех кончиков гильотин, которые невыгодно резать

                For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                    ' Same column layout as the Igrok table 20: column 0 is the key reported on
                    ' success, and column 1 is the screened value.
                    vPoz20 = myGlobalData.vPozicProtivnik20(i1, 0)
                    vZnach20 = myGlobalData.vPozicProtivnik20(i1, 1)
                    vPol20A = myGlobalData.vPozicProtivnik20(i1, 3)
                    vPol20B = myGlobalData.vPozicProtivnik20(i1, 4)
                    vKletka = myGlobalData.vPozicProtivnik20(i1, 5)

                    ' A starting row survives only if fAdvantage_prize_4Z returns False for its
                    ' column-1 value.
                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vZnach20) Then

                        ' The join on equal column-0 keys is the same as in the n = 2 branch, and
                        ' every matching 31 row is tried.
                        For i2 = 0 To myGlobalData.vNumPozicProtivnik31 - 1

                            vPoz = myGlobalData.vPozicProtivnik31(i2, 0)

                            If vPoz = vPoz20 Then

                                vZnach31A = myGlobalData.vPozicProtivnik31(i2, 0)
                                ' The three linked positions and the excluded cell vKletka31 have
                                ' the same roles as in the n = 2 branch.
                                vPol31A = myGlobalData.vPozicProtivnik31(i2, 1)
                                vPol31B = myGlobalData.vPozicProtivnik31(i2, 2)
                                vPol31C = myGlobalData.vPozicProtivnik31(i2, 3)
                                vKletka31 = myGlobalData.vPozicProtivnik31(i2, 4)

                                'Найти клетки - гильотины Черных слонов, которые находятся в этих линиях
                                If True Then

                                    'Поиск клеток - гильотин белых фигур, находящиеся в этих линиях
                                    For i3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                        ' vPoz takes the 24 key here, and the vFlag12 chain reads
                                        ' it before the table-27 loop overwrites it.
                                        vPoz = myGlobalData.vPozicProtivnik24(i3, 0)

                                        If vPoz = vPol31A Or vPoz = vPol31B Or vPoz = vPol31C Then

                                            vZnach24 = myGlobalData.vPozicProtivnik24(i3, 1)
                                            vPol24C = myGlobalData.vPozicProtivnik24(i3, 4)
                                            vZn24 = myGlobalData.vPozicProtivnik24(i3, 5)

                                            vPol24A = myGlobalData.vPozicProtivnik24(i3, 2)
                                            vPol24B = myGlobalData.vPozicProtivnik24(i3, 3)

                                            'Найти кончик гильотины, расположенный за этой белой фигурой 
                                            vKletka24 = myGlobalData.vPozicProtivnik24(i3, 0)

                                            ' All five tests are evaluated even after one fails,
                                            ' with fAdvantage_prize_4Z applied to the three 24
                                            ' values.
                                            If vPol24A <> vKletka31 And vPol24B <> vKletka31 And Not myGlobalData.f2.fAdvantage_prize_4Z(vZnach24) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPol24C) And Not myGlobalData.f2.fAdvantage_prize_4Z(vZn24) Then

                                                'Определить линию Хода, перпендик. фигуре 31 и 24

                                                vFlag12 = 0

                                                'Второй кончик гильотины лежит на второй вертикали
                                                If vFlag12 = 0 Then
                                                    ' This picks the two 31 positions other than the
                                                    ' matched one, using the same A, B, C order and
                                                    ' first-match rule as the n = 2 branch.
                                                    If vPoz = vPol31A Then
                                                        vPoz31B = vPol31B
                                                        vPoz31C = vPol31C
                                                        vFlag12 = 1
                                                    End If
                                                End If
                                                'Второй кончик гильотины лежит на первой вертикали
                                                If vFlag12 = 0 Then
                                                    If vPoz = vPol31B Then
                                                        vPoz31B = vPol31A
                                                        vPoz31C = vPol31C
                                                        vFlag12 = 1
                                                    End If
                                                End If
                                                'Второй кончик гильотины лежит на третьей вертикали
                                                If vFlag12 = 0 Then
                                                    If vPoz = vPol31C Then
                                                        vPoz31B = vPol31A
                                                        vPoz31C = vPol31B
                                                        vFlag12 = 1
                                                    End If
                                                End If

                                                ' vFlag12 is always 1 here, because the 24 key was
                                                ' required to match one of the three positions.
                                                If vFlag12 = 1 Then

                                                    If True Then

                                                        'Найти кончики гильотины, находящиеся в этой линии
                                                        For i4 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

                                                            ' vPoz becomes the 27 key, which the vFlag7 chain
                                                            ' reads.
                                                            vPoz = myGlobalData.vPozicProtivnik27(i4, 0)

                                                            If vPoz = vPoz31B Or vPoz = vPoz31C Then

                                                                ' vZnach27 equals the 27 key and is later matched
                                                                ' against columns 4 and 5 of the second 24 row.
                                                                vZnach27 = myGlobalData.vPozicProtivnik27(i4, 0)
                                                                vPol27A = myGlobalData.vPozicProtivnik27(i4, 1)
                                                                vPol27B = myGlobalData.vPozicProtivnik27(i4, 2)

                                                                vPol27C = myGlobalData.vPozicProtivnik27(i4, 3)
                                                                ' A 27 line with the same endpoints as the first 24
                                                                ' line, in either order, falls into the empty Then
                                                                ' branch and is skipped.
                                                                vPol27D = myGlobalData.vPozicProtivnik27(i4, 4)

                                                                'Если кончики 27 и 24 расположены в одной линии или эти линии пересекаются 
                                                                'на одном поле нужно разрезать эту линию 
                                                                If (vPol27C = vPol24A And vPol27D = vPol24B) Or _
                                                                (vPol27C = vPol24B And vPol27D = vPol24A) Then

                                                                    'Пропустить линии, не содержащие кончик гильотины 27
                                                                Else

                                                                    'в этой линии не должно быть кончика гильотины 31
                                                                    If -(vPol27C <> vKletka31 And vPol27D <> vKletka31) Then

                                                                        ' As in the n = 2 branch, this point is reached only
                                                                        ' when neither 27 endpoint equals vKletka31.
                                                                        vFlag7 = 0

                                                                        'Линия пересечения гильотин содержит координаты линий 27
                                                                        If vFlag7 = 0 Then
                                                                            ' i10 is the remaining 31 position that the 27 row
                                                                            ' was not keyed by, and fAdvantage_prize_4Z screens
                                                                            ' it below.
                                                                            If vPoz = vPoz31B Then
                                                                                i10 = vPoz31C
                                                                                vFlag7 = 1
                                                                            End If
                                                                        End If

                                                                        If vFlag7 = 0 Then
                                                                            If vPoz = vPoz31C Then
                                                                                i10 = vPoz31B
                                                                                vFlag7 = 1
                                                                            End If
                                                                        End If

                                                                        ' vFlag7 is always 1 here, because of the key test
                                                                        ' on the 27 row.
                                                                        If vFlag7 = 1 Then
                                                                            'Пропустить линию с выгодной для Черных белой гильотиной    

                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(i10) Then

                                                                                'Определить координаты линий Черных 24, которые содержат линию гильотины
                                                                                For i5 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                    ' The second 24 row's key overwrites vPoz, and the
                                                                                    ' vFlag9 chain reads it.
                                                                                    vPoz = myGlobalData.vPozicProtivnik24(i5, 0)

                                                                                    If vPoz = vPol27A Or vPoz = vPol27B Then

                                                                                        'Найти координаты кончика гильотины 24, находящегося в этой линии
                                                                                        vZnach_24 = myGlobalData.vPozicProtivnik24(i5, 1)
                                                                                        ' Columns 4 and 5 give the candidates for i12, and
                                                                                        ' columns 2 and 3 give the second line's endpoints.
                                                                                        vPol_24C = myGlobalData.vPozicProtivnik24(i5, 4)
                                                                                        vZn_24 = myGlobalData.vPozicProtivnik24(i5, 5)
                                                                                        'Координаты линии этого кончика
                                                                                        vPol_24A = myGlobalData.vPozicProtivnik24(i5, 2)
                                                                                        vPol_24B = myGlobalData.vPozicProtivnik24(i5, 3)
                                                                                        'Найти кончик гильотины, расположенный за этой фигурой 24
                                                                                        vKletka_24 = myGlobalData.vPozicProtivnik24(i5, 0)

                                                                                        'Проверить, чтобы расположение линий кончика гильотины 24 не содержало линии 27
                                                                                        If (vPol_24A = vPol24A And vPol_24B = vPol24B) Or (vPol_24A = vPol24B And vPol_24B = vPol24A) Or (vPol_24A = vPol27C And vPol_24B = vPol27D) Or (vPol_24A = vPol27D And vPol_24B = vPol27C) Or (vPol_24A = vPol27C And vPol_24B = vPol27D) Or (vPol_24A = vPol27D And vPol_24B = vPol27C) Then

                                                                                        Else

                                                                                            'проверить, чтобы в линии кончика белой гильотины не находилась черн. гильотина 31
                                                                                            If Not (vPol_24A = vKletka31) And Not (vPol_24B = vKletka31) And Not myGlobalData.f2.fAdvantage_prize_4Z(vZnach_24) Then

                                                                                                ' The second 24 line was accepted: its endpoints
                                                                                                ' differ from both earlier lines, neither endpoint
                                                                                                ' equals vKletka31, and fAdvantage_prize_4Z returned
                                                                                                ' False for its value.
                                                                                                vFlag9 = 0

                                                                                                'Первый кончик гильотины лежит на третьей вертикали 
                                                                                                If vFlag9 = 0 Then
                                                                                                    ' i11 is the 27 pair member not used as the second
                                                                                                    ' 24 key, and fAdvantage_prize_4Z screens it next.
                                                                                                    If vPoz = vPol27A Then
                                                                                                        i11 = vPol27B
                                                                                                        vFlag9 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                'Первый кончик гильотины лежит на первой вертикали
                                                                                                If vFlag9 = 0 Then
                                                                                                    If vPoz = vPol27B Then
                                                                                                        i11 = vPol27A
                                                                                                        vFlag9 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vFlag9 = 1 Then
                                                                                                    'Пропустить линию с выгодной для Черных белой гильотиной    

                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(i11) Then
                                                                                                        ' vFlag10 can stay 0 when the 27 key is in neither
                                                                                                        ' column 4 nor column 5, and that candidate is then
                                                                                                        ' dropped.
                                                                                                        vFlag10 = 0

                                                                                                        'Второй кончик гильотины лежит на третьей вертикали
                                                                                                        If vFlag10 = 0 Then
                                                                                                            ' Column 4 is checked first. For example, column 4 =
                                                                                                            ' 30, column 5 = 44 and vZnach27 = 44 give i12 = 30.
                                                                                                            If vPol_24C = vZnach27 Then
                                                                                                                i12 = vZn_24
                                                                                                                vFlag10 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        'Второй кончик гильотины лежит на первой вертикали 
                                                                                                        If vFlag10 = 0 Then
                                                                                                            If vZn_24 = vZnach27 Then
                                                                                                                i12 = vPol_24C
                                                                                                                vFlag10 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If vFlag10 = 1 Then

                                                                                                            ' Unlike the n = 2 branch, the acceptance test below
                                                                                                            ' calls fCourseIsResolved_2 for vPoz20 twice, once
                                                                                                            ' with n (here 1) and once with 2, and both calls
                                                                                                            ' must return True. The Igrok check is the same, and
                                                                                                            ' since Igrok is not checked on entry here, the "+"
                                                                                                            ' alternative can actually apply.
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(i12) Then

                                                                                                                'Нельзя брать линию -24- находиться за помехой разменной белой гильотины. 
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vPoz20, n) And myGlobalData.f2.fCourseIsResolved_2(vPoz20, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPoz20) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' The chain was found in the Protivnik tables, yet
                                                                                                                    ' vPoz20 is stored in vPozicIgrok, the same field
                                                                                                                    ' the n = 2 branch fills.
                                                                                                                    myGlobalData.vPozicIgrok = vPoz20
                                                                                                                    ' vFlag3 = 1 signals success to the rest of the
                                                                                                                    ' class, as in the n = 2 branch.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' The first qualifying Protivnik chain ends the
                                                                                                                    ' search. No later rows are examined.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If

                                                                                Next i5

                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next i4
                                                    End If
                                                End If
                                            End If

                                        End If
                                    Next i3

                                End If

                            End If

                        Next i2

                    End If

                Next i1

            End If

        End If

    End Sub

End Class

' Picks a cell index for myGlobalData.vPozicIgrok by cross-matching cell numbers held in column 0
' of the position tables in myGlobalData (the 15, 20, 27, 31, 47 and 50 tables, kept separately
' for the Igrok and Protivnik sides) and filtering each match through checks on myGlobalData.f2.
' On its first candidate that passes, each of the five routines writes one cell to vPozicIgrok,
' sets vFlag3 to 1 and returns at once. A hit is therefore marked by vFlag3 being set, and scan
' order decides which candidate wins. Every loop runs from 0 to a vNum count minus one, so a count
' of zero skips that loop and the routine ends with vPozicIgrok and vFlag3 as they were. In the
' routines that take a numeric argument, 2 selects the Igrok tables and 1 the Protivnik tables;
' any other value does nothing.
Partial Public Class myPriv1



    Private Sub f4ZProtivnik_2Igrok_Overlapping()

        Dim zMinIgrok As Integer 'координаты вз# для противника
        Dim zMinProtivnik As Integer  'координаты взятия для игрока
        Dim zN As Integer 'направление хода 6 клеток 

        Dim xPolt1 As Integer
        Dim xPolt2 As Integer
        Dim xPolt3 As Integer
        Dim xPolt4 As Integer
        Dim xPolt5 As Integer

        Dim i As Integer
        Dim ii As Integer
        ' Either count at zero makes its loop run no times, so an empty table ends the routine
        ' without a result.
        For i = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
            zMinProtivnik = myGlobalData.vPozicProtivnik20(i, 0)

            For ii = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                zMinIgrok = myGlobalData.vPozicIgrok15(ii, 0)

                ' A Select Case with a single variable Case works as an equality test here. Only
                ' an exact match of the two cell indices enters the branch, and no other case
                ' exists, so a non-matching pair falls through to the next ii.
                Select Case zMinIgrok
                    Case zMinProtivnik

                        'найден совпадающий взятия
                        'смотрим вне взятия на свободных местах
                        xPolt1 = myGlobalData.vPozicIgrok15(ii, 0)
                        ' Columns 1, 2, 6 and 7 of the matched Igrok15 row are the cells whose
                        ' advantage is checked below. Column 0 is the matched cell itself, equal
                        ' to zMinProtivnik at this point.
                        xPolt2 = myGlobalData.vPozicIgrok15(ii, 1)
                        xPolt3 = myGlobalData.vPozicIgrok15(ii, 2)
                        xPolt4 = myGlobalData.vPozicIgrok15(ii, 6)
                        xPolt5 = myGlobalData.vPozicIgrok15(ii, 7)
                        zN = myGlobalData.vPozicIgrok15(ii, 3)

                        Dim fn2 As Boolean
                        ' VB's And does not short-circuit, so fNotToLoseAdvantage is called for
                        ' all four cells on every matching pair, even after an earlier call
                        ' returns False. fn2 is True only when all four return True. Every call
                        ' passes the same trailing arguments -1, -1, 0, so only the cell differs
                        ' between them.
                        fn2 = myGlobalData.f2.fNotToLoseAdvantage(xPolt2, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(xPolt3, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(xPolt4, -1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(xPolt5, -1, -1, 0)
                        If fn2 = True Then

                            ' zMinProtivnik equals zMinIgrok inside this branch, so the matched
                            ' cell itself becomes the chosen move. Exit Sub stops both loops so no
                            ' later pair can overwrite it.
                            myGlobalData.vPozicIgrok = zMinProtivnik
                            vFlag3 = 1
                            Exit Sub
                        End If


                End Select

            Next
        Next

    End Sub


    ''' <summary>
    ''' Runs only when myGlobalData.Igrok is the string "0". It pairs each cell in the
    ''' one-dimensional vPozicProtivnik50 list with vPozicIgrok20 rows that hold that cell in column
    ''' 0, and picks column 1 of the first matching row that passes two checks. Unlike most routines
    ''' here, the move written out is not the matched cell but its column 1 partner: a row (12, 17)
    ''' matched on 12 yields 17.
    ''' </summary>
    Private Sub fCourseForZeroClosedCageZero3()

        Dim zProtivnik As Integer
        Dim zIgrok As Integer
        Dim zIgrokWait As Integer
        Dim xii As Integer
        Dim xi As Integer

        Dim fn2 As Boolean

        ' Any other value of Igrok, including "+", matches no Case, so the routine returns without
        ' touching vPozicIgrok or vFlag3.
        Select Case myGlobalData.Igrok
            Case "0"
                ' vPozicProtivnik50 takes a single subscript, unlike the two-column tables
                ' elsewhere in this file, so each entry is a bare cell index.
                For xi = 0 To (myGlobalData.vNumPozicProtivnik50 - 1)
                    zProtivnik = myGlobalData.vPozicProtivnik50(xi)

                    For xii = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
                        zIgrok = myGlobalData.vPozicIgrok20(xii, 0)

                        Select Case zIgrok
                            Case zProtivnik
                                'найден совпадающий
                                zIgrokWait = myGlobalData.vPozicIgrok20(xii, 1)
                                ' fAdvantage_loss is tried on the matched cell first, and only if
                                ' it returns False is fCheck_3 called. Both must return False for
                                ' the pair to count. Because zIgrok and zProtivnik are equal in
                                ' this branch, both checks look at the same cell index through
                                ' different functions.
                                fn2 = myGlobalData.f2.fAdvantage_loss(zIgrok)
                                If fn2 = False Then
                                    fn2 = myGlobalData.f2.fCheck_3(zProtivnik)
                                    If fn2 = False Then
                                        'combo
                                        myGlobalData.vPozicIgrok = zIgrokWait
                                        ' On success, zIgrokWait (read from column 1 before the
                                        ' checks) goes to vPozicIgrok. Exit Sub leaves both loops,
                                        ' so the first passing pair in scan order wins.
                                        vFlag3 = 1
                                        Exit Sub

                                    End If

                                End If

                        End Select
                    Next


                Next
        End Select
    End Sub

    ''' <summary>
    ''' Walks every cell of a vSizePole2 by vSizePole2 grid in row-major order. For each cell that
    ''' fCourseIsResolved_2 reports False for, it looks up a row in the side's 20 table whose column
    ''' 0 is that cell and takes that row's column 1 as the move. n must agree with
    ''' myGlobalData.Igrok: n = 2 needs Igrok "0" and reads vPozicIgrok20, while n = 1 needs Igrok
    ''' "+" and reads vPozicProtivnik20. Any other combination falls through both blocks with no
    ''' result.
    ''' </summary>
    Private Sub fClosedCageCrosses_Zero4Z(ByVal n As Integer)

        Dim zIgrok As Integer
        Dim zProtivnik As Integer
        Dim zIgrokTo As Integer
        Dim xi As Integer
        Dim xj As Integer
        Dim xiFinish As Integer
        Dim xpzN As Integer

        Dim fn3 As Boolean

        ' The two blocks are separate If statements, but n holds one value, so at most one of them
        ' runs per call.
        If n = 2 Then
            If myGlobalData.Igrok = "0" Then
                For xi = 0 To (myGlobalData.vSizePole2 - 1)
                    For xj = 0 To (myGlobalData.vSizePole2 - 1)
                        ' Row-major index: with vSizePole2 = 5, row xi = 2 and column xj = 3 give
                        ' 2 * 5 + 3 = 13. Cells are visited 0, 1, 2 and so on up to vSizePole2
                        ' squared minus 1, and a vSizePole2 of zero leaves both loops empty.
                        xpzN = xi * myGlobalData.vSizePole2 + xj
                        zProtivnik = xpzN
                        'проверим не взята ли уже клетка
                        '1- да -слдующая клетка
                        '0- нет клетка не занята
                        fn3 = myGlobalData.f2.fCourseIsResolved_2(zProtivnik, 1)
                        ' Mode 1 is passed to fCourseIsResolved_2 in this block. Only a False
                        ' result leads to the table search; True moves straight to the next cell.
                        If fn3 = False Then
                            'ищем совпадающию клетку среди взятий игрока
                            For xiFinish = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
                                ' zIgrok is column 0 of a vPozicIgrok20 row. If several rows share
                                ' the cell, the first one in table order decides the move.
                                zIgrok = myGlobalData.vPozicIgrok20(xiFinish, 0)
                                Select Case zIgrok
                                    Case zProtivnik
                                        'закончить, выводим результаты
                                        zIgrokTo = myGlobalData.vPozicIgrok20(xiFinish, 1)

                                        ' Column 1 of the matching row is written out with no
                                        ' further check, unlike the n = 1 block below.
                                        myGlobalData.vPozicIgrok = zIgrokTo
                                        vFlag3 = 1
                                        Exit Sub
                                End Select
                            Next

                        End If


                    Next
                Next


            End If
        End If

        ' Mirrors the n = 2 block for the other side: mode 2 for fCourseIsResolved_2, the
        ' vPozicProtivnik20 table, and an extra condition on the target cell.
        If n = 1 Then

            If myGlobalData.Igrok = "+" Then
                For xi = 0 To (myGlobalData.vSizePole2 - 1)
                    For xj = 0 To (myGlobalData.vSizePole2 - 1)
                        xpzN = xi * myGlobalData.vSizePole2 + xj
                        zProtivnik = xpzN
                        ' Same row-major walk as above, but the occupancy test uses mode 2.
                        fn3 = myGlobalData.f2.fCourseIsResolved_2(zProtivnik, 2)
                        If fn3 = False Then
                            'ищем совпадающую ячейку среди взятий игрока
                            For xiFinish = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
                                ' In this block zIgrok holds column 0 of a vPozicProtivnik20 row.
                                zIgrok = myGlobalData.vPozicProtivnik20(xiFinish, 0)
                                Select Case zIgrok
                                    Case zProtivnik
                                        'закончить, выводим результаты
                                        zIgrokTo = myGlobalData.vPozicProtivnik20(xiFinish, 1)
                                        ' The column 1 target must itself make fCourseIsResolved_2
                                        ' return True in mode 2. A False result does not end the
                                        ' search; the loop goes on to the next matching row and
                                        ' then the next cell. So the scanned cell must give False
                                        ' while its partner gives True: scanned cell 4 (False)
                                        ' with row (4, 9), where cell 9 gives True, produces move
                                        ' 9.
                                        fn3 = myGlobalData.f2.fCourseIsResolved_2(zIgrokTo, 2)
                                        If fn3 = True Then
                                            myGlobalData.vPozicIgrok = zIgrokTo
                                            vFlag3 = 1
                                            Exit Sub
                                        End If

                                End Select
                            Next
                        End If
                    Next
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Searches for a two-step combination built from a four-cell row of the side's 31 table, and
    ''' reports the first step as the move when every check along the path passes. The path is three
    ''' nested passes: pick a first cell from the four via the 20 table, pick a second from the
    ''' remaining three via the 20 table again, then inspect 47 rows for the last two cells and the
    ''' free cell in their column 3. N2 = 2 uses the Igrok tables with fAdvantage_loss_2, and N2 = 1
    ''' uses the Protivnik tables with fAdvantage_prize_4Z_2. Other values return with no result.
    ''' </summary>
    Private Sub fCombo40(ByVal N2 As Integer)
        Dim zProtivnik As Integer
        Dim zProtivnikWait As Integer
        Dim zIgrok As Integer
        Dim zIgrokNext As Integer
        Dim xii As Integer
        Dim xi As Integer
        Dim xiiFinish As Integer
        Dim zOth As Integer
        Dim zOth2 As Integer
        Dim zAdv As Integer

        Dim zOth1 As Integer
        Dim zOth3 As Integer

        Dim noGo As Integer

        Dim zIgrokStart1 As Integer
        Dim zIgrokStart2 As Integer
        Dim zIgrokStart3 As Integer

        Dim zProtivnikFinish1 As Integer
        Dim zProtivnikFinish2 As Integer

        Dim zProtivnikFree As Integer
        Dim zIgrokFinish As Integer
        Dim zIgrokFinish2 As Integer
        Dim zIgrokStart As Integer

        Dim zIgrokStart4 As Integer

        Dim xi20 As Integer

        Dim fn2 As Boolean

        Dim zIgrokStart6 As Integer

        ' Igrok side: every advantage test in this block is fAdvantage_loss_2, and it must return
        ' False for the path to continue.
        If N2 = 2 Then
            'проверим наличие combo в позициях игрока
            'применение из фунции вилка
            For xi = 0 To (myGlobalData.vNumPozicIgrok31 - 1)
                ' Columns 0 to 3 of a 31 row are the four cells of the combination this pass works
                ' on. Column 4 is read into zIgrokStart4 as well.
                zIgrok = myGlobalData.vPozicIgrok31(xi, 0)
                zIgrokStart1 = myGlobalData.vPozicIgrok31(xi, 1)
                zIgrokStart2 = myGlobalData.vPozicIgrok31(xi, 2)
                zIgrokStart3 = myGlobalData.vPozicIgrok31(xi, 3)
                zIgrokStart4 = myGlobalData.vPozicIgrok31(xi, 4)

                ' Every Igrok20 row is tried as the first move for each combination. The
                ' worst-case work therefore grows as rows31 times rows20 times rows20 times
                ' rows47.
                For xii = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
                    'на вилку - 1 , 1-ый игрок
                    zIgrokNext = myGlobalData.vPozicIgrok20(xii, 0)
                    Select Case zIgrokNext
                        ' Only rows whose column 0 is one of the four combination cells go on. The
                        ' first move is kept in zIgrokStart because zIgrokNext is reused as
                        ' scratch by the inner loops below and no longer holds this cell after
                        ' them.
                        Case zIgrok, zIgrokStart1, zIgrokStart2, zIgrokStart3 ' и не важно, что был бы след.ход, уничтоив свою комбин. неважно
                            zIgrokStart = zIgrokNext
                            'проверяем след.ход не угрожает ли противнику 1-й ход на вилку >=2
                            zIgrokStart6 = myGlobalData.vPozicIgrok20(xii, 1)
                            ' The check runs on column 1 of the first-move row. A True result from
                            ' fAdvantage_loss_2 drops the row; only False lets the search go
                            ' deeper.
                            fn2 = myGlobalData.f2.fAdvantage_loss_2(zIgrokStart6)
                            If fn2 = False Then
                                'если нет выигрыша, то проверим совпадение 2-х ходовых полей
                                'проверим ли та самая комбинация
                                zOth = 0 'результат работы условия
                                ' The four Select Case blocks below form an if-else-if chain
                                ' driven by zOth. zOth starts at 0, the first block whose cell
                                ' equals zIgrokNext sets it to 1, and later blocks skip. The other
                                ' three combination cells end up in zAdv, zOth1 and zOth3: for
                                ' cells (10, 11, 12, 13) and a first move of 12, they become 10,
                                ' 11 and 13. If two combination cells were equal, the earliest
                                ' block wins. The outer Case already guaranteed a match, so zOth
                                ' always ends at 1.
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrok
                                                zAdv = zIgrokStart1
                                                zOth1 = zIgrokStart2
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart1
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart2
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart2
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart1
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart3
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart1
                                                zOth3 = zIgrokStart2
                                                zOth = 1
                                        End Select
                                End Select
                                ' Second pass: a fresh walk over the same 20 table looks for a row
                                ' whose column 0 is one of the three leftover cells.
                                Select Case zOth
                                    Case 1
                                        'проверяем 2-й ход по оставшимся клеткам комбинации
                                        For xi20 = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
                                            zIgrokNext = myGlobalData.vPozicIgrok20(xi20, 0)
                                            Select Case zIgrokNext
                                                Case zAdv, zOth1, zOth3
                                                    ' zIgrokFinish is the second-move cell and
                                                    ' zIgrokFinish2 its column 1 partner. Both are kept
                                                    ' so the free cell found later can be compared
                                                    ' against them.
                                                    zIgrokFinish = zIgrokNext
                                                    zIgrokFinish2 = myGlobalData.vPozicIgrok20(xi20, 1)
                                                    ' Same fAdvantage_loss_2 test as for the first move,
                                                    ' now on the second move's column 1 cell. True
                                                    ' rejects this row and the loop tries the next one.
                                                    fn2 = myGlobalData.f2.fAdvantage_loss_2(zIgrokFinish2)
                                                    If fn2 = False Then
                                                        zOth2 = 0
                                                        ' Same chain shape as before, keyed by zOth2. It
                                                        ' leaves the two combination cells not yet used in
                                                        ' zProtivnikFinish1 and zProtivnikFinish2.
                                                        ' Continuing the example, leftovers 10, 11 and 13
                                                        ' with a second move of 11 give 10 and 13.
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zAdv
                                                                        zProtivnikFinish1 = zOth1
                                                                        zProtivnikFinish2 = zOth3
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zOth1
                                                                        zProtivnikFinish1 = zAdv
                                                                        zProtivnikFinish2 = zOth3
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zOth3
                                                                        zProtivnikFinish1 = zAdv
                                                                        zProtivnikFinish2 = zOth1
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 1
                                                                'для игрока b
                                                                For xiiFinish = 0 To (myGlobalData.vNumPozicIgrok47 - 1)
                                                                    ' Third pass over the Igrok47 table: only rows whose
                                                                    ' column 0 is one of the two remaining cells are
                                                                    ' considered, and zIgrokNext again takes that cell.
                                                                    zIgrokNext = myGlobalData.vPozicIgrok47(xiiFinish, 0)
                                                                    Select Case zIgrokNext
                                                                        Case zProtivnikFinish1, zProtivnikFinish2

                                                                            zProtivnik = myGlobalData.vPozicIgrok47(xiiFinish, 0)
                                                                            ' Column 3 of the 47 row is the free cell. It must
                                                                            ' differ from both moves and both of their column 1
                                                                            ' partners, and fCourseIsResolved_2 with mode N2
                                                                            ' must return True for it. Because And does not
                                                                            ' short-circuit, fCourseIsResolved_2 is called even
                                                                            ' when one of the four inequalities has already
                                                                            ' failed.
                                                                            zProtivnikFree = myGlobalData.vPozicIgrok47(xiiFinish, 3)

                                                                            'проверяем
                                                                            If zProtivnikFree <> zIgrokFinish And zProtivnikFree <> zIgrokFinish2 And zProtivnikFree <> zIgrokStart And _
                                                                                    zProtivnikFree <> zIgrokStart6 And myGlobalData.f2.fCourseIsResolved_2(zProtivnikFree, N2) Then
                                                                                'проверим, предотвращает ли свободная клетка combo вилку оппонента
                                                                                noGo = 0
                                                                                ' A third if-else-if chain, keyed by noGo, stores in
                                                                                ' zProtivnikWait whichever remaining cell this 47
                                                                                ' row did not name: a row for 10 yields 13, and a
                                                                                ' row for 13 yields 10.
                                                                                Select Case noGo
                                                                                    Case 0
                                                                                        Select Case zIgrokNext
                                                                                            Case zProtivnikFinish1
                                                                                                zProtivnikWait = zProtivnikFinish2
                                                                                                noGo = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case noGo
                                                                                    Case 0
                                                                                        Select Case zIgrokNext
                                                                                            Case zProtivnikFinish2
                                                                                                zProtivnikWait = zProtivnikFinish1
                                                                                                noGo = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case noGo
                                                                                    Case 1
                                                                                        ' The last test runs fAdvantage_loss_2 on that other
                                                                                        ' remaining cell; only False completes the path.
                                                                                        fn2 = myGlobalData.f2.fAdvantage_loss_2(zProtivnikWait)
                                                                                        If fn2 = False Then
                                                                                            ' The move reported is the first cell of the path,
                                                                                            ' zIgrokStart, not the second move or any cell from
                                                                                            ' the 47 table. Exit Sub ends all four loops at
                                                                                            ' once.
                                                                                            myGlobalData.vPozicIgrok = zIgrokStart
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                End Select
                                                                            End If
                                                                    End Select
                                                                Next
                                                        End Select
                                                    End If
                                            End Select
                                        Next
                                End Select

                            End If
                    End Select
                Next
            Next
        End If

        ' Protivnik side of the same search. The 31, 20 and 47 tables come from the Protivnik set
        ' and every advantage test is fAdvantage_prize_4Z_2, but the result still goes to
        ' myGlobalData.vPozicIgrok. The two blocks are written out separately, so a change to one
        ' must be copied to the other to keep them matching.
        If N2 = 1 Then
            '1- comboFork on 4Z defense
            'проверим наличие combo в позициях игрока
            'применение из фунции вилка
            For xi = 0 To (myGlobalData.vNumPozicProtivnik31 - 1)
                ' Layout mirrors vPozicIgrok31: columns 0 to 3 are the four combination cells.
                zIgrok = myGlobalData.vPozicProtivnik31(xi, 0)
                zIgrokStart1 = myGlobalData.vPozicProtivnik31(xi, 1)
                zIgrokStart2 = myGlobalData.vPozicProtivnik31(xi, 2)
                zIgrokStart3 = myGlobalData.vPozicProtivnik31(xi, 3)
                zIgrokStart4 = myGlobalData.vPozicProtivnik31(xi, 4)

                For xii = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
                    'на вилку - 1 , 1-ый игрок
                    zIgrokNext = myGlobalData.vPozicProtivnik20(xii, 0)
                    Select Case zIgrokNext
                        Case zIgrok, zIgrokStart1, zIgrokStart2, zIgrokStart3 ' и не важно, что был бы след.ход, уничтоив свою комбин. неважно
                            zIgrokStart = zIgrokNext
                            'проверяем след.ход не угрожает ли оппоненту 1-й ход на вилку >=2
                            zIgrokStart6 = myGlobalData.vPozicProtivnik20(xii, 1)
                            ' fAdvantage_prize_4Z_2 on column 1 of the first-move row replaces
                            ' fAdvantage_loss_2, and False is again the passing result.
                            fn2 = myGlobalData.f2.fAdvantage_prize_4Z_2(zIgrokStart6)
                            If fn2 = False Then
                                'проверим ли та самая комбинация
                                zOth = 0 'результат работы условия
                                ' Identical selection chain: the three other combination cells
                                ' land in zAdv, zOth1 and zOth3 in the same order as in the N2 = 2
                                ' block.
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrok
                                                zAdv = zIgrokStart1
                                                zOth1 = zIgrokStart2
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart1
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart2
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart2
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart1
                                                zOth3 = zIgrokStart3
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 0
                                        Select Case zIgrokNext
                                            Case zIgrokStart3
                                                zAdv = zIgrok
                                                zOth1 = zIgrokStart1
                                                zOth3 = zIgrokStart2
                                                zOth = 1
                                        End Select
                                End Select
                                Select Case zOth
                                    Case 1
                                        'проверяем 2-й ход по оставшимся клеткам комбинации
                                        For xi20 = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
                                            zIgrokNext = myGlobalData.vPozicProtivnik20(xi20, 0)
                                            Select Case zIgrokNext
                                                Case zAdv, zOth1, zOth3
                                                    zIgrokFinish = zIgrokNext
                                                    zIgrokFinish2 = myGlobalData.vPozicProtivnik20(xi20, 1)
                                                    ' Rejects the second move when fAdvantage_prize_4Z_2
                                                    ' on its column 1 cell returns True.
                                                    fn2 = myGlobalData.f2.fAdvantage_prize_4Z_2(zIgrokFinish2)
                                                    If fn2 = False Then
                                                        zOth2 = 0
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zAdv
                                                                        zProtivnikFinish1 = zOth1
                                                                        zProtivnikFinish2 = zOth3
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zOth1
                                                                        zProtivnikFinish1 = zAdv
                                                                        zProtivnikFinish2 = zOth3
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 0
                                                                Select Case zIgrokNext
                                                                    Case zOth3
                                                                        zProtivnikFinish1 = zAdv
                                                                        zProtivnikFinish2 = zOth1
                                                                        zOth2 = 1
                                                                End Select
                                                        End Select
                                                        Select Case zOth2
                                                            Case 1
                                                                'для игрока b
                                                                For xiiFinish = 0 To (myGlobalData.vNumPozicProtivnik47 - 1)
                                                                    zIgrokNext = myGlobalData.vPozicProtivnik47(xiiFinish, 0)
                                                                    Select Case zIgrokNext
                                                                        Case zProtivnikFinish1, zProtivnikFinish2

                                                                            zProtivnik = myGlobalData.vPozicProtivnik47(xiiFinish, 0)
                                                                            zProtivnikFree = myGlobalData.vPozicProtivnik47(xiiFinish, 3)

                                                                            'проверяем
                                                                            If zProtivnikFree <> zIgrokFinish And zProtivnikFree <> zIgrokFinish2 And zProtivnikFree <> zIgrokStart And _
                                                                                    zProtivnikFree <> zIgrokStart6 And myGlobalData.f2.fCourseIsResolved_2(zProtivnikFree, N2) Then
                                                                                'проверим, предотвращает ли свободная клетка combo вилку оппонента
                                                                                noGo = 0
                                                                                ' zProtivnikWait becomes the remaining combination
                                                                                ' cell not named by this 47 row, as in the Igrok
                                                                                ' block.
                                                                                Select Case noGo
                                                                                    Case 0
                                                                                        Select Case zIgrokNext
                                                                                            Case zProtivnikFinish1
                                                                                                zProtivnikWait = zProtivnikFinish2
                                                                                                noGo = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case noGo
                                                                                    Case 0
                                                                                        Select Case zIgrokNext
                                                                                            Case zProtivnikFinish2
                                                                                                zProtivnikWait = zProtivnikFinish1
                                                                                                noGo = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case noGo
                                                                                    Case 1
                                                                                        ' Final fAdvantage_prize_4Z_2 test on that cell.
                                                                                        ' False reports zIgrokStart, the first move, and
                                                                                        ' stops the search.
                                                                                        fn2 = myGlobalData.f2.fAdvantage_prize_4Z_2(zProtivnikWait)
                                                                                        If fn2 = False Then
                                                                                            myGlobalData.vPozicIgrok = zIgrokStart
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                End Select
                                                                            End If
                                                                    End Select
                                                                Next
                                                        End Select
                                                    End If
                                            End Select
                                        Next
                                End Select

                            End If
                    End Select
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' Searches the side's 27 table, whose rows hold three interchangeable cells in columns 0 to 2
    ''' plus two more cells in columns 3 and 4. It looks for a first move on one of the three cells
    ''' that passes a chain of checks through the 20 and 47 tables. For each 27 row it tries every
    ''' 20 row that starts on one of the three cells and filters it by cell comparisons and the
    ''' side's advantage check. It then needs a 47 row for either leftover cell whose column 3
    ''' passes fCourseIsResolved_2 and whose other leftover passes the advantage check.
    ''' </summary>
    Private Sub fCombo41(ByVal nc As Integer)
        'проаериы наличие нескольких свободных угловых для смены занятого угла на фланг противника.

        Dim zIgrok As Integer
        Dim zIgrokStart1 As Integer
        Dim zIgrokStart2 As Integer
        Dim zIgrokStart3 As Integer
        Dim zIgrokStart4 As Integer
        Dim zIgrokStart7 As Integer

        Dim zIgrokNext As Integer
        Dim zIgrokWait As Integer
        Dim xii As Integer
        Dim xi As Integer

        Dim zProtivnikWaitterm As Integer
        Dim zProtivnik As Integer
        Dim zProtivnikFinish2 As Integer
        Dim zOth1 As Integer
        Dim zOth2 As Integer
        Dim xiii As Integer

        Dim fOth As Boolean
        Dim fAdvntg As Boolean
        Dim vc As Integer

        Dim zIgrokStartX11 As Integer
        Dim zIgrokStartX12 As Integer

        Dim zIgrokStartA1 As Integer

        Dim zIgrokStartB1 As Integer

        Dim xVarF As Integer

        ' Igrok side, using fAdvantage_loss_2. Values of nc other than 1 or 2 match neither block
        ' and return without a result.
        If nc = 2 Then
            'проерить на наличие свободных соседних угловых полей

            For xi = 0 To (myGlobalData.vNumPozicIgrok27 - 1)
                'проверяем наличие combo
                zIgrok = myGlobalData.vPozicIgrok27(xi, 0)
                ' Columns 3 and 4 (zIgrokStart3, zIgrokStart4) are never candidates for the first
                ' move. They serve only as cells that the 20 and 47 rows must avoid.
                zIgrokStart1 = myGlobalData.vPozicIgrok27(xi, 1)
                zIgrokStart2 = myGlobalData.vPozicIgrok27(xi, 2)
                zIgrokStart3 = myGlobalData.vPozicIgrok27(xi, 3)
                zIgrokStart4 = myGlobalData.vPozicIgrok27(xi, 4)

                'проверка на наличие свободных угловых 
                For xii = 0 To (myGlobalData.vNumPozicIgrok20 - 1)
                    zIgrokNext = myGlobalData.vPozicIgrok20(xii, 0)
                    Select Case zIgrokNext
                        ' Only the first three cells of the 27 row are accepted as the first move,
                        ' unlike fCombo40, which accepts four. The matched cell is kept in
                        ' zIgrokWait because the 47 pass below overwrites zIgrokNext.
                        Case zIgrok, zIgrokStart1, zIgrokStart2 ' и не важно, что был бы след.ход, уничтоив свою комбин. неважно
                            zIgrokWait = zIgrokNext
                            ' From the first-move row, column 1 (zIgrokStartA1) feeds the
                            ' advantage check and later a free-cell comparison. Columns 3, 4 and 5
                            ' are the cells that must not equal zIgrokStart3 or zIgrokStart4.
                            zIgrokStartA1 = myGlobalData.vPozicIgrok20(xii, 1)
                            zIgrokStartB1 = myGlobalData.vPozicIgrok20(xii, 3)
                            zIgrokStartX11 = myGlobalData.vPozicIgrok20(xii, 4)
                            zIgrokStartX12 = myGlobalData.vPozicIgrok20(xii, 5)
                            'проверка на выигрыш изменения комбинации на 4-го ходу
                            fOth = (zIgrokStart3 <> zIgrokStartB1) And (zIgrokStart3 <> zIgrokStartX11) And (zIgrokStart3 <> zIgrokStartX12) And _
                                    (zIgrokStart4 <> zIgrokStartB1) And (zIgrokStart4 <> zIgrokStartX11) And (zIgrokStart4 <> zIgrokStartX12) And _
                                    (myGlobalData.f2.fAdvantage_loss_2(zIgrokStartA1) = False)
                            ' fOth is True only if neither zIgrokStart3 nor zIgrokStart4 equals
                            ' any of columns 3, 4 or 5 of the first-move row, and
                            ' fAdvantage_loss_2 on column 1 returns False. With zIgrokStart3 = 8,
                            ' zIgrokStart4 = 14 and columns 3 to 5 holding 2, 8 and 20, the 8
                            ' collides and the row is skipped. The advantage call is still made
                            ' because And does not short-circuit.
                            If fOth Then
                                ' An if-else-if chain on xVarF picks the two of the row's first
                                ' three cells that were not used as the first move: for cells (5,
                                ' 6, 7) and a first move of 6, zOth1 = 5 and zOth2 = 7. The outer
                                ' Case already ensured a match, so xVarF always ends at 1.
                                xVarF = 0
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrok Then
                                            zOth1 = zIgrokStart1
                                            zOth2 = zIgrokStart2
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrokStart1 Then
                                            zOth1 = zIgrok
                                            zOth2 = zIgrokStart2
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrokStart2 Then
                                            zOth1 = zIgrok
                                            zOth2 = zIgrokStart1
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 1
                                        '
                                        'проверяем
                                        For xiii = 0 To (myGlobalData.vNumPozicIgrok47 - 1)
                                            ' Walks the Igrok47 table for rows whose column 0 is
                                            ' either leftover cell. A leftover can match several
                                            ' rows, and each is judged on its own.
                                            zIgrokNext = myGlobalData.vPozicIgrok47(xiii, 0)
                                            Select Case zIgrokNext
                                                Case zOth1, zOth2

                                                    zProtivnikWaitterm = myGlobalData.vPozicIgrok47(xiii, 0)
                                                    ' Column 3 of the 47 row (zProtivnik) and column 2
                                                    ' (zProtivnikFinish2) are the two cells the
                                                    ' condition below tests.
                                                    zProtivnik = myGlobalData.vPozicIgrok47(xiii, 3)
                                                    ' - 2-я клетка надо, чтобы была свободной
                                                    zProtivnikFinish2 = myGlobalData.vPozicIgrok47(xiii, 2)

                                                    'проверим упреждение атакой на последнем 3-м ходу, то есть действительно они выиграли?
                                                    If zProtivnikFinish2 <> zIgrokStart3 And zProtivnikFinish2 <> zIgrokStart4 And _
                                                         zProtivnik <> zIgrokWait And zProtivnik <> zIgrokStartA1 And _
                                                         myGlobalData.f2.fCourseIsResolved_2(zProtivnik, nc) Then
                                                        'в нашу сторону не сможет развернуть вилку - это уже победа
                                                        vc = 0
                                                        ' Reached only when column 2 avoids zIgrokStart3 and
                                                        ' zIgrokStart4, column 3 differs from the first move
                                                        ' and its column 1 partner, and fCourseIsResolved_2
                                                        ' in mode nc returns True for column 3. The vc chain
                                                        ' then stores in zIgrokStart7 whichever leftover
                                                        ' this 47 row did not name: with leftovers 5 and 7,
                                                        ' a row for 5 yields 7.
                                                        Select Case vc
                                                            Case 0
                                                                If zIgrokNext = zOth1 Then
                                                                    zIgrokStart7 = zOth2
                                                                    vc = 1
                                                                End If
                                                        End Select
                                                        Select Case vc
                                                            Case 0
                                                                If zIgrokNext = zOth2 Then
                                                                    zIgrokStart7 = zOth1
                                                                    vc = 1
                                                                End If
                                                        End Select
                                                        Select Case vc
                                                            Case 1
                                                                'после хода, на 5-е ходу не будет ли выигрыша ?
                                                                fAdvntg = myGlobalData.f2.fAdvantage_loss_2(zIgrokStart7)
                                                                If fAdvntg = False Then
                                                                    'если на не будет выигрыш нас на 5-м ходу, то актуально проверять возможность развития

                                                                    myGlobalData.vPozicIgrok = zIgrokWait
                                                                    ' The move written is zIgrokWait, the first-move
                                                                    ' cell taken from the 27 row before any of the
                                                                    ' deeper checks ran.
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If

                                                        End Select

                                                    End If
                                            End Select
                                        Next
                                End Select

                            End If

                    End Select
                Next
            Next

        End If

        ' Protivnik side of the same search. It reads vPozicProtivnik27, 20 and 47 and uses
        ' fAdvantage_prize_4Z_2 for every advantage test, with the result still stored in
        ' myGlobalData.vPozicIgrok.
        If nc = 1 Then
            'если комбин. если изменить угл. то не случай ли двойной тройной комбин на 2 угол.
            For xi = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)
                'проверяем наличие combo
                zIgrok = myGlobalData.vPozicProtivnik27(xi, 0)
                ' Same layout as the Igrok27 rows: columns 0 to 2 are the candidate first moves,
                ' and columns 3 and 4 are the cells to keep clear.
                zIgrokStart1 = myGlobalData.vPozicProtivnik27(xi, 1)
                zIgrokStart2 = myGlobalData.vPozicProtivnik27(xi, 2)
                zIgrokStart3 = myGlobalData.vPozicProtivnik27(xi, 3)
                zIgrokStart4 = myGlobalData.vPozicProtivnik27(xi, 4)

                'проверка на наличие свободных угловых 
                For xii = 0 To (myGlobalData.vNumPozicProtivnik20 - 1)
                    zIgrokNext = myGlobalData.vPozicProtivnik20(xii, 0)
                    Select Case zIgrokNext
                        Case zIgrok, zIgrokStart1, zIgrokStart2 ' и не важно, что был бы след.ход, уничтоив свою комбин. неважно
                            ' zIgrokWait keeps the first move. Columns 1, 3, 4 and 5 of the
                            ' Protivnik20 row play the same roles as in the nc = 2 block.
                            zIgrokWait = zIgrokNext
                            zIgrokStartA1 = myGlobalData.vPozicProtivnik20(xii, 1)
                            zIgrokStartB1 = myGlobalData.vPozicProtivnik20(xii, 3)
                            zIgrokStartX11 = myGlobalData.vPozicProtivnik20(xii, 4)
                            zIgrokStartX12 = myGlobalData.vPozicProtivnik20(xii, 5)
                            'проверка на выигрыш изменения комбинации на 4-го ходу
                            fOth = (zIgrokStart3 <> zIgrokStartB1) And (zIgrokStart3 <> zIgrokStartX11) And (zIgrokStart3 <> zIgrokStartX12) And _
                                    (zIgrokStart4 <> zIgrokStartB1) And (zIgrokStart4 <> zIgrokStartX11) And (zIgrokStart4 <> zIgrokStartX12) And _
                                    (myGlobalData.f2.fAdvantage_prize_4Z_2(zIgrokStartA1) = False)
                            ' Same collision and advantage test as on the Igrok side, except that
                            ' fAdvantage_prize_4Z_2 on column 1 must return False.
                            If fOth Then
                                ' The leftover cells are chosen exactly as in the nc = 2 block.
                                xVarF = 0
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrok Then
                                            zOth1 = zIgrokStart1
                                            zOth2 = zIgrokStart2
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrokStart1 Then
                                            zOth1 = zIgrok
                                            zOth2 = zIgrokStart2
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 0
                                        If zIgrokNext = zIgrokStart2 Then
                                            zOth1 = zIgrok
                                            zOth2 = zIgrokStart1
                                            xVarF = 1
                                        End If
                                End Select
                                Select Case xVarF
                                    Case 1
                                        '
                                        'проверяем
                                        For xiii = 0 To (myGlobalData.vNumPozicProtivnik47 - 1)
                                            ' Third pass over vPozicProtivnik47 for either
                                            ' leftover cell.
                                            zIgrokNext = myGlobalData.vPozicProtivnik47(xiii, 0)
                                            Select Case zIgrokNext
                                                Case zOth1, zOth2

                                                    zProtivnikWaitterm = myGlobalData.vPozicProtivnik47(xiii, 0)
                                                    ' The condition below lists its terms in a different
                                                    ' order from the Igrok block. Since And evaluates
                                                    ' every operand, the outcome and the calls made are
                                                    ' the same.
                                                    zProtivnik = myGlobalData.vPozicProtivnik47(xiii, 3)
                                                    ' - 2-я клетка надо, чтобы была свободной
                                                    zProtivnikFinish2 = myGlobalData.vPozicProtivnik47(xiii, 2)

                                                    'проверим упреждение атакой на последнем 3-м ходу, то есть действительно они выиграли?
                                                    If zProtivnik <> zIgrokWait And zProtivnik <> zIgrokStartA1 And _
                                                         zProtivnikFinish2 <> zIgrokStart3 And zProtivnikFinish2 <> zIgrokStart4 And _
                                                         myGlobalData.f2.fCourseIsResolved_2(zProtivnik, nc) Then
                                                        'в нашу сторону не сможет развернуть вилку - это уже победа
                                                        vc = 0
                                                        ' zIgrokStart7 again becomes the leftover not named
                                                        ' by this 47 row.
                                                        Select Case vc
                                                            Case 0
                                                                If zIgrokNext = zOth1 Then
                                                                    zIgrokStart7 = zOth2
                                                                    vc = 1
                                                                End If
                                                        End Select
                                                        Select Case vc
                                                            Case 0
                                                                If zIgrokNext = zOth2 Then
                                                                    zIgrokStart7 = zOth1
                                                                    vc = 1
                                                                End If
                                                        End Select
                                                        Select Case vc
                                                            Case 1
                                                                'после хода, на 5-е ходу не будет ли выигрыша ?
                                                                fAdvntg = myGlobalData.f2.fAdvantage_prize_4Z_2(zIgrokStart7)
                                                                If fAdvntg = False Then
                                                                    'если на не будет выигрыш нас на 5-м ходу, то актуально проверять возможность развития

                                                                    myGlobalData.vPozicIgrok = zIgrokWait

                                                                    ' Marks the hit after zIgrokWait is stored. Exit Sub
                                                                    ' makes the first passing combination in table order
                                                                    ' the one reported.
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If

                                                        End Select

                                                    End If
                                            End Select
                                        Next
                                End Select
                            End If

                    End Select
                Next
            Next
        End If

    End Sub

End Class

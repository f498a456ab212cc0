' Chooses the program's next move by running a fixed priority list of strategies and stopping at
' the first one that yields a cell. Every strategy reports through two shared values: vFlag3 = 1
' means myGlobalData.vPozicIgrok holds the chosen cell. After each step the code either jumps to
' label a3 or leaves vFlag3 at 0 so the next step can run. fPravilniyHod4 clears the flag once at
' the start; f3Igrok_FineTuning_Protivnik and fProtection_4 only ever set it. Candidates come from
' the numbered position arrays in myGlobalData, which are read here but not built, apart from
' vPozicIgrok11 and vPozicProtivnik6. fProtection_4 filters the opponent's start rows in
' vPozicProtivnik30 through up to four ever wider stages, scoring each against vPozicProtivnik4.
Partial Public Class myPriv1

    ' Сделать правильный ход1 
    Private Sub fPravilniyHod4()
        '---------------------------------------



        '-14.11.2005Г.-БЛОК------------------------------

        '-26.02.2010.Г.
        vFlag3 = 0

        'Если свободные поля закончились на подходе
        fCombo28_2FineTuning(2)
        ' vFlag3 was cleared just above, so a 1 here can only come from fCombo28_2FineTuning;
        ' every later step repeats this flag-then-jump pattern, and a3 is the only exit.
        If vFlag3 = 1 Then

            GoTo a3
        End If


        '-2.04.2014.Г.
        'Использование проверочных разбиений из массива 16
        If myGlobalData.vNumPozicIgrok16 > 0 Then
            'Копируем массив 16
            fCopyMass1_2DInMass2_1D(myGlobalData.vPozicIgrok16, 0, myGlobalData.vPozicIgrok11, myGlobalData.vNumPozicIgrok16)
            ' The count is copied along with the rows, so steps that take vNumPozicIgrok11 as the
            ' length of vPozicIgrok11 see exactly the rows taken from array 16.
            myGlobalData.vNumPozicIgrok11 = myGlobalData.vNumPozicIgrok16

            If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok2, myGlobalData.vPozicIgrok11, 2, vFlag3)
            If vFlag3 = 1 Then
                ' A cell found by composing vPozicIgrok2 with the copy is kept only if
                ' fDetermPosInMass2D confirms it against array 16. Otherwise the cell is reset to
                ' -1 and the flag cleared, so the search carries on.
                If fDetermPosInMass2D(myGlobalData.vPozicIgrok16, 0, 1, myGlobalData.vNumPozicIgrok16) Then
                    GoTo a3
                Else
                    myGlobalData.vPozicIgrok = -1
                    vFlag3 = 0
                End If

            End If
            ' Reached only when no cell was kept from the copy; the GoTo above skips this cleanup,
            ' so after a success vPozicIgrok11 still holds the rows of array 16.
            fToCleanMass2D(myGlobalData.vPozicIgrok11, myGlobalData.vNumPozicIgrok11)
        End If


        '-----------------------------------------
        If myGlobalData.vNumPozicIgrok16 > 0 Then
            'Растаскиваем связки
            If vFlag3 = 0 Then
                If myGlobalData.vNumPozicIgrok16 > 0 Then
                    ' With vFlag3 at 0 and array 16 non-empty, this branch always fires and takes
                    ' column 1 of its first row. So whenever vNumPozicIgrok16 > 0, the strategies
                    ' below are never reached.
                    myGlobalData.vPozicIgrok = myGlobalData.vPozicIgrok16(0, 1)

                    vFlag3 = 1
                    GoTo a3
                End If
            End If
        End If


        '--(1) Не дать сопернику достичь успеха
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik1, myGlobalData.vPozicProtivnik5, 1, vFlag3)
        ' This pair, vPozicProtivnik1 with vPozicProtivnik5, is tried here with mode 1 and again
        ' further down with mode 2, with several strategies placed between the two tries.
        If vFlag3 = 1 Then GoTo a3
        '--
        f4Z_3Z_Protivnik()
        ' f4Z_3Z_Protivnik takes no arguments, so any result it gives must arrive through shared
        ' state such as vFlag3 and vPozicIgrok.
        If vFlag3 = 1 Then GoTo a3

        '------------------21.09.2003Г.Рескрипт

        'Захватить приз3_2Z
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok2, myGlobalData.vPozicIgrok3, 1, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        'Не дать сопернику захватить Приз3_2Z
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik2, myGlobalData.vPozicProtivnik3, 1, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        'Если оппонент приготовил разбиение в три камня то
        f3Igrok_FineTuning_Protivnik()
        If vFlag3 = 1 Then GoTo a3


        f2_4Z_3Z_Closing()
        If vFlag3 = 1 Then GoTo a3

        'Если возможно сделать разбиение противником в три камня
        f2Igrok_3Protivnik()
        If vFlag3 = 1 Then GoTo a3

        'Играем за Крестики?
        If myGlobalData.Igrok = "+" And vNumHod <= 30 Then

            'Боремся за перекрещивание!
            f3_2_Overlapping()
            ' Only for "+" within the first 30 moves by vNumHod are the two overlapping strategies
            ' tried this early.
            If vFlag3 = 1 Then GoTo a3

            'Боремся за перекрещивание!
            f3_3Z_Overlapping()
            If vFlag3 = 1 Then GoTo a3
        End If

        '-----------
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik1, myGlobalData.vPozicProtivnik5, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        'пытаемся завладеть преимуществом: блок_40
        fMass40_Advantage_prize()
        ' Earlier steps win: a cell found by any block above is taken before these advantage
        ' routines are even called.
        If vFlag3 = 1 Then GoTo a3

        'пытаемся завладеть преимуществом: блок_2F
        f2F_Advantage_prize()
        If vFlag3 = 1 Then GoTo a3

        '------------------- блок без преимущества ------------------
        f4Z_Without_advantage_loss() '----- вместе с "видео 6"
        If vFlag3 = 1 Then GoTo a3

        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok2, myGlobalData.vPozicProtivnik2, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        '-Игрок
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik2, myGlobalData.vPozicIgrok5, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        '-Игрок "За Но"
        If True Then
            '----------------05.10.2003Г.Перестановка
            '----------красный флаг-------------

            'Боремся за перекрещивание!
            f3_2_Overlapping()
            ' If True runs this pair for either side. For "+" in its first 30 moves, the same
            ' calls therefore run a second time, now only after every block in between has found
            ' nothing.
            If vFlag3 = 1 Then GoTo a3

            'Боремся за перекрещивание!
            f3_3Z_Overlapping()
            If vFlag3 = 1 Then GoTo a3
        End If

        'ТВ_ЭТАП1_:
        '-Зона дискомфорта,опасность.Модифицированный ход.
        dIsk()
        '-Игрок "За Но"
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok2, myGlobalData.vPozicIgrok7, 2, vFlag3)
        ' dIsk above has no flag check of its own; if it sets vFlag3, the composition on the
        ' previous line is skipped and this check jumps out.
        If vFlag3 = 1 Then GoTo a3

        ' -Игрок, Протвник
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok2, myGlobalData.vPozicProtivnik3, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        ' ---------------------------------------
        f3_Without_advantage_loss()
        If vFlag3 = 1 Then GoTo a3

        ' -протвник.блок-ближее закрытие
        ' -------------Отловка одиночных камней-19.06.2003.Г.-------
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = dBlockRound(myGlobalData.vPozicProtivnik8, vFlag3)

        ' -Этап2_12.04.2003.Г.
        '-Протвник, Протвник
        If vFlag3 = 1 Then GoTo a3
        ' The flag from dBlockRound is tested just before this line, so its cell takes priority
        ' over the compositions that follow.
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik2, myGlobalData.vPozicProtivnik3, 1, vFlag3)
        If vFlag3 = 1 Then GoTo a3
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik5, myGlobalData.vPozicProtivnik2, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok5, myGlobalData.vPozicIgrok3, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok5, myGlobalData.vPozicProtivnik3, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3
        '----------------д.16.07.2003Г. блок_40-----(Крестики) 
        f2Igrok_22Protivnik_Advantage_prize()
        If vFlag3 = 1 Then GoTo a3

        '------------------------------------------------------------

        If myGlobalData.vNumPozicProtivnik2 > 0 Then
            ' fComposition1 receives the same array as both arguments here. The count guard skips
            ' the call when vPozicProtivnik2 is empty.
            If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition1(myGlobalData.vPozicProtivnik2, myGlobalData.vPozicProtivnik2, 2, vFlag3)
            If vFlag3 = 1 Then GoTo a3
        End If

        ' Unlike the call above, this one has no count guard, so fComposition1 is called with
        ' vPozicIgrok5 even when it is empty.
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition1(myGlobalData.vPozicIgrok5, myGlobalData.vPozicIgrok5, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        ' -Игрок, Протвник
        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok5, myGlobalData.vPozicProtivnik5, 2, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik25, myGlobalData.vPozicProtivnik5, 1, vFlag3)
        If vFlag3 = 1 Then GoTo a3

        If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik7, myGlobalData.vPozicProtivnik7, 1, vFlag3)
        If vFlag3 = 1 Then
            ' A cell found by pairing vPozicProtivnik7 with itself is kept only if
            ' fCourseIsResolved_2 accepts it with mode 2. On rejection only the flag is cleared,
            ' so vPozicIgrok keeps the rejected cell unless a fallback below overwrites it.
            If myGlobalData.f2.fCourseIsResolved_2(myGlobalData.vPozicIgrok, 2) Then
                GoTo a3
            Else
                vFlag3 = 0
            End If
        End If

        ' Last resort, in fixed order: column 0 of the first row of array 27, else of 31, else of
        ' 12. If all three counts are 0, the method ends with vFlag3 at 0.
        If myGlobalData.vNumPozicIgrok27 > 0 Then
            myGlobalData.vPozicIgrok = myGlobalData.vPozicIgrok27(0, 0)
            vFlag3 = 1
        ElseIf myGlobalData.vNumPozicIgrok31 > 0 Then
            myGlobalData.vPozicIgrok = myGlobalData.vPozicIgrok31(0, 0)
            vFlag3 = 1
        ElseIf myGlobalData.vNumPozicIgrok12 > 0 Then
            myGlobalData.vPozicIgrok = myGlobalData.vPozicIgrok12(0, 0)
            vFlag3 = 1
        Else
        End If
' Single exit; every successful step jumps here with vFlag3 = 1 and the chosen cell in
' vPozicIgrok.
a3:
    End Sub
 

    ' Используется на подходе
    Private Sub f3Igrok_FineTuning_Protivnik()
        '---------------------------------------
        ' Используется на подходе
        Dim m1, m2, m3, m4, km As Integer

        ' The loop counters are the shared fields vvi and vvj, not locals, so their final values
        ' remain in myGlobalData afterwards. vFlag3 is never cleared here, so when nothing matches
        ' it keeps the caller's value.
        For myGlobalData.vvi = 0 To myGlobalData.vNumPozicIgrok24 - 1

            ' Columns 0, 1, 4 and 5 of each row are four positions, and column 2 is a value passed
            ' alongside each of them to fNotToLoseAdvantage; column 3 is not read.
            m1 = myGlobalData.vPozicIgrok24(myGlobalData.vvi, 0)
            m2 = myGlobalData.vPozicIgrok24(myGlobalData.vvi, 1)
            m3 = myGlobalData.vPozicIgrok24(myGlobalData.vvi, 4)
            m4 = myGlobalData.vPozicIgrok24(myGlobalData.vvi, 5)
            km = myGlobalData.vPozicIgrok24(myGlobalData.vvi, 2)

            ' And is used, not AndAlso, so all four calls run even after one returns False; a row
            ' qualifies only if all four return True.
            If myGlobalData.f2.fNotToLoseAdvantage(m1, km, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(m2, km, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(m3, km, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(m4, km, -1, 0) Then
                'Перебираем половинки
                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik3 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik3(myGlobalData.vvj)
                    ' Only m1 and m2 are matched against vPozicProtivnik3, while m3 and m4 count
                    ' only in the check above. The first match wins: if row 0 fails the check and
                    ' vPozicProtivnik3 contains row 1's m2, the move becomes that m2.
                    Select Case myGlobalData.vPos1_1
                        Case m1, m2
                            myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                            vFlag3 = 1
                            Exit Sub
                    End Select
                Next
            End If
        Next
    End Sub


    'Замысел защиты немедленный:11.08.2009.Г.
    Private Sub fProtection_4()
        '-------------------------------------------------------

        'Очистка счетчиков
        Dim vRN1Km As Integer

        'Максимального количества запрещенных начал
        '------------------------------------------------

        'Ищем запрещенные начальные
        Dim i As Integer

        Dim vRN1Pos, vIs As Integer
        ' vRN1Km holds the best score so far and vRN1Pos its row; a vRN1Pos of -1 means no
        ' candidate yet.
        vRN1Km = -1
        vRN1Pos = -1

        Dim VR0, VR1, VCount As Integer
        Dim vNewHodSTR As String
        Dim VRN1, vRN2, vGenerPoz, j As Integer

        1 : '----------Поиск одиночных--------
        ' One row per opponent start: column 0 holds the start or -1, and column 1 holds its
        ' score. With a count of 0 the upper bound is -1, which gives an empty array, so every
        ' loop below is skipped.
        myGlobalData.vPozicProtivnik6 = New Int32(myGlobalData.vNumPozicProtivnik30 - 1, 1) {}

        For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            'Начальная позиция
            VR0 = myGlobalData.vPozicProtivnik30(i, 0)

            'Если это одиночка
            If myGlobalData.f2.fCourseIsResolved(VR0, 1) Then
                ' The score is how many entries of vPozicProtivnik4 equal VR0 exactly; for
                ' example, VR0 appearing three times scores 3.
                myGlobalData.vPozicProtivnik6(i, 0) = VR0
                'Подсчет комбинации
                For j = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik4(j)
                    If myGlobalData.vPos1_1 = VR0 Then myGlobalData.vPozicProtivnik6(i, 1) += 1
                Next
                '-------
            Else
                myGlobalData.vPozicProtivnik6(i, 0) = -1
            End If
        Next
        'СОРТИРУЕМ ПОЗИЦИИ ПО ВЕЛИЧИНЕ

        For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            ' The first valid row is kept and replaced only on a strictly greater score, so ties
            ' go to the lowest index: scores 2, 4, 4 pick the first row scoring 4.
            If myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                If vRN1Pos > -1 Then
                    If myGlobalData.vPozicProtivnik6(i, 1) > vRN1Km Then
                        vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                        vRN1Pos = i
                    End If
                End If
                If vRN1Pos = -1 Then
                    vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                    vRN1Pos = i
                End If
            End If
        Next

        '--------------------------------------------
        If myGlobalData.vNumPozicProtivnik30 > 0 And vRN1Pos >= 0 And vRN1Km > 1 Then
            myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(vRN1Pos, 0)
            vFlag3 = 1
        Else
            vRN1Pos = -1
            vRN1Km = -1

            2 : '--------Поиск упорной одиночки за Крестика--------
            ' The table is rebuilt with a third column that stores the radius count used to break
            ' ties.
            myGlobalData.vPozicProtivnik6 = New Int32(myGlobalData.vNumPozicProtivnik30 - 1, 2) {}
            For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                '-------------
                'Начальная позиция
                VR0 = myGlobalData.vPozicProtivnik30(i, 0)
                'Устанавливаем
                myGlobalData.vPozicProtivnik6(i, 0) = -1
                'Упорный камень
                If (myGlobalData.Igrok = "+" And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(VR0))) Or myGlobalData.Igrok = "0" Then
                    'Если это одиночка
                    If myGlobalData.f2.fCourseIsResolved(VR0, 1) Then
                        ' For "+", a start must also fail fCheck_DangerousCagesAtDagger; for "0"
                        ' there is no such test, and for any other Igrok value the row stays -1.
                        ' Because And and Or don't short-circuit, fCheck_DangerousCagesAtDagger is
                        ' called even when Igrok is "0".
                        myGlobalData.vPozicProtivnik6(i, 0) = VR0
                        'Подсчет комбинации
                        For j = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik4(j)
                            ' The score now counts entries of vPozicProtivnik4 that fPosRoundPos
                            ' relates to VR0, not exact matches, and no minimum is needed to
                            ' commit.
                            If myGlobalData.f2.fPosRoundPos(myGlobalData.vPos1_1, VR0) Then
                                myGlobalData.vPozicProtivnik6(i, 1) += 1
                            End If
                        Next
                        '-------
                    Else
                        myGlobalData.vPozicProtivnik6(i, 0) = -1
                    End If
                End If
                '------------
            Next
            'СОРТИРУЕМ ПОЗИЦИИ ПО ВЕЛИЧИНЕ
            For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                'Игрок
                If myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                    If vRN1Pos > -1 Then
                        If myGlobalData.vPozicProtivnik6(i, 1) > vRN1Km Then
                            vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                            vRN1Pos = i
                        End If
                    End If
                    If vRN1Pos = -1 Then
                        vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                        vRN1Pos = i
                    End If
                End If
            Next

            '-Направление хода
            VCount = 0 : VR1 = 0 : vIs = -1
            vNewHodSTR = myGlobalData.Protivnik
            'Устанавливаем
            For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                'Сортировка по length
                If vRN1Km = myGlobalData.vPozicProtivnik6(i, 1) And myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                    ' Rows tied at the best score are each rated by fCountSymbolsInRadius, with
                    ' radius 2 and the opponent's symbol. Because the test is <=, the last row
                    ' with the top rating wins: ratings 3, 5, 5 pick the third row.
                    VR1 = myGlobalData.f2.fCountSymbolsInRadius(myGlobalData.vPozicProtivnik6(i, 0), 2, vNewHodSTR)

                    'Лучший в радиусе
                    If VCount <= VR1 Then
                        VCount = VR1 : vIs = i
                    End If
                    'Сохраняем счетчики
                    myGlobalData.vPozicProtivnik6(i, 2) = VR1
                End If
            Next
            ' vIs stays -1 when no row passed the filters, or when every rating was below 0.
            If myGlobalData.vNumPozicProtivnik30 > 0 And vIs >= 0 Then
                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(vIs, 0)
                vFlag3 = 1
            Else
                '--------Поиск упорной одиночки за Крестика в zone7--------
                vRN1Pos = -1
                vRN1Km = -1

                ' The table now has twice as many rows. Pass 0 fills rows 0 to n-1 from column 1
                ' of vPozicProtivnik30, and pass 1 fills rows n to 2n-1 from column 2; with n = 3,
                ' pass 1 and i = 2 lands in row 5.
                myGlobalData.vPozicProtivnik6 = New Int32(myGlobalData.vNumPozicProtivnik30 * 2 - 1, 2) {}

                vGenerPoz = 0
                ' Do ... Loop Until vGenerPoz > 1 runs exactly two passes, for vGenerPoz 0 and 1.
                Do
                    For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        '-------------
                        'Начальная позиция
                        VRN1 = myGlobalData.vPozicProtivnik30(i, vGenerPoz + 1)
                        ' The start in column 0 serves only as a filter: in this stage, only
                        ' candidates that fPosRoundPos does not relate to the start are scored.
                        vRN2 = myGlobalData.vPozicProtivnik30(i, 0)
                        'Устанавливаем
                        myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = -1
                        'Упорный камень
                        If ((myGlobalData.Igrok = "+" And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(VRN1))) Or myGlobalData.Igrok = "0") And Not (myGlobalData.f2.fPosRoundPos(vRN2, VRN1)) Then
                            'Если это одиночка
                            If myGlobalData.f2.fCourseIsResolved(VRN1, 1) Then
                                myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = VRN1
                                'Подсчет комбинации
                                For j = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik4(j)
                                    If myGlobalData.f2.fPosRoundPos(myGlobalData.vPos1_1, VRN1) Then
                                        myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 1) += 1
                                    End If
                                Next
                                '-------
                            Else
                                myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = -1
                            End If
                        End If
                        '------------
                    Next
                    vGenerPoz += 1
                Loop Until vGenerPoz > 1

                'СОРТИРУЕМ ПОЗИЦИИ ПО ВЕЛИЧИНЕ
                For i = 0 To myGlobalData.vNumPozicProtivnik30 * 2 - 1
                    'Игрок
                    If myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                        ' This is the same first-wins maximum, now over all 2n rows, so a
                        ' candidate from column 1 beats one from column 2 with an equal score.
                        If vRN1Pos > -1 Then
                            If myGlobalData.vPozicProtivnik6(i, 1) > vRN1Km Then
                                vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                                vRN1Pos = i
                            End If
                        End If
                        If vRN1Pos = -1 Then
                            vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                            vRN1Pos = i
                        End If
                    End If
                Next

                '-Направление хода
                VCount = 0 : VR1 = 0 : vIs = -1
                vNewHodSTR = myGlobalData.Protivnik
                'Устанавливаем
                For i = 0 To myGlobalData.vNumPozicProtivnik30 * 2 - 1
                    'Сортировка по length
                    If vRN1Km = myGlobalData.vPozicProtivnik6(i, 1) And myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                        VR1 = myGlobalData.f2.fCountSymbolsInRadius(myGlobalData.vPozicProtivnik6(i, 0), 2, vNewHodSTR)

                        'Лучший в радиусе
                        If VCount <= VR1 Then
                            VCount = VR1 : vIs = i
                        End If
                        'Сохраняем счетчики
                        myGlobalData.vPozicProtivnik6(i, 2) = VR1
                    End If
                Next
                ' Commits the best-rated row of this stage; the cell can come from either extra
                ' column of vPozicProtivnik30.
                If myGlobalData.vNumPozicProtivnik30 > 0 And vIs >= 0 Then
                    myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(vIs, 0)
                    vFlag3 = 1
                Else

                    '--------Поиск упорной одиночки за Крестика в зоне7,когда прямые_одиночка находятся в зоне!--------
                    vRN1Pos = -1
                    vRN1Km = -1

                    ' Final stage: the same two passes and table, but only candidates that
                    ' fPosRoundPos does relate to the start qualify, and each is further filtered
                    ' by the cell six steps beyond it.
                    myGlobalData.vPozicProtivnik6 = New Int32(myGlobalData.vNumPozicProtivnik30 * 2 - 1, 2) {}


                    vGenerPoz = 0
                    Do
                        For i = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                            '-------------
                            'Начальная позиция
                            VRN1 = myGlobalData.vPozicProtivnik30(i, vGenerPoz + 1)
                            vRN2 = myGlobalData.vPozicProtivnik30(i, 0)
                            'Устанавливаем
                            myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = -1
                            'Упорный камень
                            If ((myGlobalData.Igrok = "+" And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(VRN1))) Or myGlobalData.Igrok = "0") And myGlobalData.f2.fPosRoundPos(vRN2, VRN1) Then

                                '--Не одиночка в зоне7--------
                                myGlobalData.vFlagZona = 1 : myGlobalData.v3 = VRN1 + (vRN2 - VRN1) * 6
                                ' v3 moves six times the offset from candidate toward start:
                                ' candidate 40 and start 41 give 40 + 1 * 6 = 46. fRez_N receives
                                ' that position, and the cell is then read at vpole2(f.j, f.i).
                                myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v3)
                                ' vFlagZona drops to 0 when fZonaPole3 returns True for this
                                ' direction and distance. If fZonaPole3 returns False, it drops to
                                ' 0 only when the cell read below holds either side's symbol.
                                If myGlobalData.f2.fZonaPole3(VRN1, vRN2 - VRN1, 6, myGlobalData.vSizePole2) Then myGlobalData.vFlagZona = 0
                                If myGlobalData.vFlagZona = 1 Then
                                    myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)
                                    If myGlobalData.s = myGlobalData.Igrok Or myGlobalData.s = myGlobalData.Protivnik Then myGlobalData.vFlagZona = 0
                                End If

                                'Если это одиночка
                                If myGlobalData.f2.fCourseIsResolved(VRN1, 1) And myGlobalData.vFlagZona = 0 Then
                                    ' A candidate whose vFlagZona is still 1, meaning fZonaPole3
                                    ' was False and the far cell holds neither symbol, is marked
                                    ' -1 even if fCourseIsResolved accepts it.
                                    myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = VRN1
                                    'Подсчет комбинации
                                    For j = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik4(j)
                                        If myGlobalData.f2.fPosRoundPos(myGlobalData.vPos1_1, VRN1) Then
                                            myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 1) += 1
                                        End If
                                    Next
                                    '-------
                                Else
                                    myGlobalData.vPozicProtivnik6(vGenerPoz * myGlobalData.vNumPozicProtivnik30 + i, 0) = -1
                                End If
                                '---------------------------
                            End If
                            '------------
                        Next
                        vGenerPoz += 1
                    Loop Until vGenerPoz > 1

                    'СОРТИРУЕМ ПОЗИЦИИ ПО ВЕЛИЧИНЕ
                    For i = 0 To myGlobalData.vNumPozicProtivnik30 * 2 - 1
                        'Игрок
                        If myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                            ' Selection and the radius tie-break repeat those of the earlier
                            ' stages unchanged.
                            If vRN1Pos > -1 Then
                                If myGlobalData.vPozicProtivnik6(i, 1) > vRN1Km Then
                                    vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                                    vRN1Pos = i
                                End If
                            End If
                            If vRN1Pos = -1 Then
                                vRN1Km = myGlobalData.vPozicProtivnik6(i, 1)
                                vRN1Pos = i
                            End If
                        End If
                    Next

                    '-Направление хода
                    VCount = 0 : VR1 = 0 : vIs = -1
                    vNewHodSTR = myGlobalData.Protivnik
                    'Устанавливаем
                    For i = 0 To myGlobalData.vNumPozicProtivnik30 * 2 - 1
                        'Сортировка по length
                        If vRN1Km = myGlobalData.vPozicProtivnik6(i, 1) And myGlobalData.vPozicProtivnik6(i, 0) >= 0 Then
                            VR1 = myGlobalData.f2.fCountSymbolsInRadius(myGlobalData.vPozicProtivnik6(i, 0), 2, vNewHodSTR)

                            'Лучший в радиусе
                            If VCount <= VR1 Then
                                VCount = VR1 : vIs = i
                            End If
                            'Сохраняем счетчики
                            myGlobalData.vPozicProtivnik6(i, 2) = VR1
                        End If
                    Next
                    ' If this stage also finds nothing, the method returns without touching vFlag3
                    ' or vPozicIgrok. vPozicProtivnik6, vFlagZona, v3 and s keep the values this
                    ' stage left in them.
                    If myGlobalData.vNumPozicProtivnik30 > 0 And vIs >= 0 Then
                        myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(vIs, 0)
                        vFlag3 = 1
                    Else
                    End If
                End If
            End If
        End If
    End Sub

End Class

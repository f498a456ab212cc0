' Chooses the player's move by running a long, fixed priority list of pattern checks and stopping
' at the first one that reports a result. The calls share two class members: vFlag3, which the
' code tests after each call and treats as 1 once a move is decided, and vPozicIgrok, which holds
' the chosen position. fPravilniyHod1 drives the search: it clears vFlag3 first, runs the checks
' in order, mixes in a few direct picks from stored position lists, and hands one block of
' argument-1 checks to f4ZProtivnik. Because the first check that sets vFlag3 wins, the call order
' is the priority order, and moving a call changes which move is played when several checks apply.
Partial Public Class myPriv1

#Region "Variables"
#End Region


    ''' <summary>
    ''' Runs a fixed sequence of fCombo checks, each with argument 1, and returns as soon as one
    ''' leaves vFlag3 at 1. It never clears vFlag3 itself. fPravilniyHod1 only reaches it with
    ''' vFlag3 at 0, because every earlier step there returns when the flag is 1.
    ''' </summary>
    Private Sub f4ZProtivnik()
        fCombo194(1)
        ' The empty Then branch is the success exit: when fCombo194 sets vFlag3, the Else chain is
        ' skipped and the flag stays 1 for the caller.
        If vFlag3 = 1 Then
        Else

            ' The order below is the priority among these checks. If fCombo193 succeeds, fCombo190
            ' and everything after it are never called, so fCombo193's result is the one kept.
            fCombo193(1)
            If vFlag3 = 1 Then Return


            fCombo190(1)
            If vFlag3 = 1 Then Return


            fCombo186(1)
            If vFlag3 = 1 Then Return


            fCombo185(1)
            If vFlag3 = 1 Then Return


            fCombo180(1)
            If vFlag3 = 1 Then Return


            fCombo177(1)
            If vFlag3 = 1 Then Return


            fCombo176(1)
            If vFlag3 = 1 Then Return


            fCombo173(1)
            If vFlag3 = 1 Then Return


            fCombo172(1)
            If vFlag3 = 1 Then Return


            fCombo170(1)
            If vFlag3 = 1 Then Return


            fCombo168(1)
            If vFlag3 = 1 Then Return


            fCombo163(1)
            If vFlag3 = 1 Then Return


            fCombo162(1)
            If vFlag3 = 1 Then Return


            fCombo160(1)
            If vFlag3 = 1 Then Return


            fCombo159(1)
            If vFlag3 = 1 Then Return


            fCombo154(1)
            If vFlag3 = 1 Then Return


            fCombo152(1)
            If vFlag3 = 1 Then Return


            fCombo148(1)
            If vFlag3 = 1 Then Return


            fCombo145(1)
            If vFlag3 = 1 Then Return


            fCombo144(1)
            If vFlag3 = 1 Then Return


            fCombo142(1)
            If vFlag3 = 1 Then Return


            fCombo139(1)
            If vFlag3 = 1 Then Return


            fCombo138(1)
            If vFlag3 = 1 Then Return


            fCombo136(1)
            If vFlag3 = 1 Then Return


            fCombo135(1)
            If vFlag3 = 1 Then Return


            ' The sequence leaves descending order here, dropping to fCombo70 and then climbing
            ' again. The listed position, not the number, sets precedence.
            fCombo70(1)
            If vFlag3 = 1 Then Return


            fCombo73(1)
            If vFlag3 = 1 Then Return


            fCombo106(1)
            If vFlag3 = 1 Then Return


            fCombo107(1)
            If vFlag3 = 1 Then Return


            fCombo108(1)
            If vFlag3 = 1 Then Return


            fCombo109(1)
            If vFlag3 = 1 Then Return


            fCombo110(1)
            If vFlag3 = 1 Then Return


            fCombo123(1)
            If vFlag3 = 1 Then Return


            fCombo111(1)
            If vFlag3 = 1 Then Return


            fCombo114(1)
            If vFlag3 = 1 Then Return


            fCombo115(1)
            If vFlag3 = 1 Then Return


            fCombo116(1)
            If vFlag3 = 1 Then Return


            fCombo117(1)
            If vFlag3 = 1 Then Return


            fCombo125(1)
            If vFlag3 = 1 Then Return


            fCombo128(1)
            If vFlag3 = 1 Then Return


            fCombo131(1)
            If vFlag3 = 1 Then Return


            ' Last check of the chain. Whatever vFlag3 it leaves, 0 or 1, is what the caller tests
            ' next.
            fCombo133(1)
            If vFlag3 = 1 Then
            End If
        End If

    End Sub


    ''' <summary>
    ''' Picks the player's move by trying checks in priority order. On return, vFlag3 = 1 means a
    ''' move was chosen and vPozicIgrok holds it. vFlag3 = 0 means no check produced one. Several
    ''' early exits below return with the flag still 0, so callers must test it rather than assume a
    ''' move.
    ''' </summary>
    Private Sub fPravilniyHod1()

        ' Hod is true

        vFlag3 = 0

        ' This step runs with argument 9 only when vNumPozicProtivnik30 is positive or protection
        ' mode is already on. With both at zero it is skipped entirely.
        If vNumPozicProtivnik30 > 0 Or vFlagProtection = 1 Then

            fCourse_FineTuning(9)
            If vFlag3 = 1 Then Exit Sub
        End If

        ' The same check runs again later with argument 1. The Mass35 shortcut and a protection
        ' check sit between the two passes, so an argument-2 result outranks both.
        fClosedCageCrosses_Zero4Z(2)
        If vFlag3 = 1 Then Exit Sub


        ' Mass35 - Варианты для игрока, при каждом из которых обеспечена победа
        If vNumPozicIgrok35 > 0 Then
            ' Takes the first stored variant only. With vNumPozicIgrok35 = 3, vPozicIgrok becomes
            ' vPozicIgrok35(0) and entries 1 and 2 are ignored. This shortcut outranks every check
            ' after it.
            vPozicIgrok = vPozicIgrok35(0)
            vFlag3 = 1
            Exit Sub
        End If


        fProtection_ClosedCageCrosses_Zero4Z_Plus_Mass40_4()
        If vFlag3 = 1 Then Exit Sub

        fClosedCageCrosses_Zero4Z(1)
        If vFlag3 = 1 Then Exit Sub


        f2BBPlusB(2) ' Проверка "Мультипликации для достижения Форматной ситуации"
        If vFlag3 = 1 Then Exit Sub

        fMass26_Type_C_F4_C_F5_Mass40(2)
        If vFlag3 = 1 Then Exit Sub


        f1BBBPlusB(2)
        If vFlag3 = 1 Then Exit Sub

        'vNumPozicProtivnik30>0 - Значит Про. дает победы как Игроку так и Про.
        If vNumPozicProtivnik30 = 0 And vFlagProtection = 0 Then

            ' This block needs both vNumPozicProtivnik30 = 0 and vFlagProtection = 0, the exact
            ' opposite of the condition that guards the argument-9 step at the top.
            fFineTuning2_4Z(2)
            If vFlag3 = 1 Then Exit Sub


            fFineTuning2_3(2)
            If vFlag3 = 1 Then
                ' A success of fFineTuning2_3 is held back. vFlag3 is cleared so that a success of
                ' the following argument-1 check can be told apart from the earlier one.
                vFlag3 = 0
                fMass26_Type_C_F4_C_F5_Mass40(1) ' -> Защита
                If vFlag3 = 1 Then Exit Sub
                ' If the argument-1 check found nothing, the flag is restored to 1 so the caller
                ' still sees a chosen move, with whatever vPozicIgrok now holds.
                vFlag3 = 1
                Exit Sub

                ' Проверка "Опасных клеток при Кинжале"
            End If

        End If

        ' Both dagger checks are skipped whenever vNumPozicProtivnik30 is positive, whatever the
        ' value of vFlagProtection.
        If vNumPozicProtivnik30 = 0 Then
            fDaggerClosedCageCrossesZero3(2)
            If vFlag3 = 1 Then Exit Sub

            fDangerousCagesAtDagger_Zero4Z(2)
            If vFlag3 = 1 Then Exit Sub
        End If


        ' f4ZIgrok runs here whenever this point is reached. f4ZProtivnik runs much later and only
        ' under the Protivnik condition.
        f4ZIgrok()
        If vFlag3 = 1 Then Exit Sub

        fMass20_Mass16(2)
        If vFlag3 = 1 Then Exit Sub


        fMass24_Mass40(2)
        If vFlag3 = 1 Then Exit Sub


        ' Both exits leave with vFlag3 = 0, since every earlier step already returned when it was
        ' 1. In these modes the method ends without a move once the checks above fail.
        If vNumPozicProtivnik30 > 0 Then Exit Sub
        If vFlagProtection = 1 Then Exit Sub


        If vFlagProtection = 0 Then
            ' A success here is not used as a move. The flag is cleared and protection mode is
            ' switched on, so the search continues and later stops at the vFlagProtection test
            ' below.
            fFineTuning2_4Z(1)
            If vFlag3 = 1 Then
                vFlag3 = 0
                ' vFlagProtection is not reset anywhere in this method. Once set, it also changes
                ' which branches the next call takes, such as the argument-9 step at the top.
                vFlagProtection = 1
            End If
        End If

        If vFlagProtection2 = 1 Then
        End If


        '-------------------------------------------------------------
        fMass26_Type_C_F4_C_F5_Mass40(1)
        If vFlag3 = 1 Then Exit Sub

        ' Runs ahead of f4ZProtivnik, so a result here takes precedence over that whole chain.
        fCombo174(1) ' ComboINTER
        If vFlag3 = 1 Then Exit Sub


        ' With Protivnik = "0" and at least one vNumPozicProtivnik33 entry, the f4ZProtivnik chain
        ' is skipped. Otherwise it runs here.
        If Protivnik = "0" And vNumPozicProtivnik33 > 0 Then
            ' Никакой защиты не нужно
        Else
            f4ZProtivnik()
            If vFlag3 = 1 Then Exit Sub
        End If

        ' Reached with vFlag3 = 0. This exit fires only when fFineTuning2_4Z(1) switched
        ' protection on above, so everything after it runs only when protection mode is off.
        If vFlagProtection = 1 Then Exit Sub


        ' Поиск безопасного хода
        If Igrok = "0" Then
            ' Мы дойдем до поиска безоп. ходов если защиты у Про нет
            For vvi = 0 To vNumPozicIgrok4 - 1
                ' Scans from index 0 up to vNumPozicIgrok4 - 1. With a count of 0 the body never
                ' runs and the search goes on.
                vvL = vPozicIgrok4(vvi)
                f.fRez_N(vSizePole2, vvL)
                ' Смотрим содержимое клетки
                s = vpole10(f.j, f.i)
                ' The cell is read at f.j, f.i after the f.fRez_N call, and the first entry whose
                ' cell is not "R" is taken. Example: with three entries where the first cell holds
                ' "R" and the second does not, vPozicIgrok becomes vPozicIgrok4(1) and the third
                ' is never looked at.
                If s <> "R" Then
                    ' Мы нашли безопасный ход
                    vPozicIgrok = vvL
                    vFlag3 = 1
                    Exit Sub
                End If
            Next
        End If


        ' Reached only when Igrok is not "0" or the scan above found no cell other than "R".
        fCombo129(1) ' ComboINTER
        If vFlag3 = 1 Then Exit Sub


        fCombo74(2) ' ComboINTER
        If vFlag3 = 1 Then Exit Sub


        fMass29_Mass41_Dagger(2)
        If vFlag3 = 1 Then Exit Sub

        fMass29_Mass41_Dagger(1)
        If vFlag3 = 1 Then Exit Sub

        fCourseForZeroClosedCageZero3() ' COURSE
        If vFlag3 = 1 Then Exit Sub

        f3_Course_Double_FineTuning()
        If vFlag3 = 1 Then Exit Sub


        fMass29_Mass24(2)
        If vFlag3 = 1 Then Exit Sub

        fMass29_Mass26_Type_C_F4_C_F5(2)
        If vFlag3 = 1 Then Exit Sub


        fMass45_Mass24(2)
        If vFlag3 = 1 Then Exit Sub

        ' Mass44, Mass37
        If Igrok = "+" And vNumPozicIgrok44 > 0 Then
        End If

        If vNumHod <= 13 Then
            ' В первых хода не нужно
        End If

        fFineTuning2_4Z(2) ' FineTuning
        If vFlag3 = 1 Then Exit Sub

        fFineTuning2_3(2)  ' FineTuning
        If vFlag3 = 1 Then Exit Sub

        fFineTuning_4Z(2)  ' FineTuning
        If vFlag3 = 1 Then Exit Sub

        fFineTuning_3(2)   ' FineTuning
        If vFlag3 = 1 Then Exit Sub

        f1B_2_3(2)  ' FineTuning
        If vFlag3 = 1 Then Exit Sub


        If Igrok = "+" And vFlagProtection = 0 Then
            ' Составление композиции при свободной позиции
            fCopyMass1_2DInMass2_1D(vPozicIgrok29, 0, vPozicIgrok11, vNumPozicIgrok29)
            ' The 11 arrays are filled from the 29 lists, and their counts are set to match,
            ' before the composition call uses them.
            vNumPozicIgrok11 = vNumPozicIgrok29

            fCopyMass1_2DInMass2_1D(vPozicProtivnik29, 0, vPozicProtivnik11, vNumPozicProtivnik29)
            vNumPozicProtivnik11 = vNumPozicProtivnik29

            ' vFlag3 is always 0 here, since every earlier step returned on 1, so the composition
            ' call always runs. Its result replaces vPozicIgrok.
            If vFlag3 = 0 Then
                ' Поиск #3 у Игрока
                vPozicIgrok = f2.fComposition2(vPozicIgrok11, vPozicProtivnik11, 2, vFlag3)
            End If
            ' The composition result is kept only when fCourseIsResolved_2 accepts vPozicIgrok and
            ' vFlag3 is 1. In any other case vFlag3 is forced back to 0, dropping the candidate,
            ' and the two 11 arrays are cleared before the combination checks continue.
            ' vPozicIgrok keeps the dropped value until something overwrites it.
            If f2.fCourseIsResolved_2(vPozicIgrok, 2) = True Then
                If vFlag3 = 1 Then Exit Sub
            End If
            vFlag3 = 0
            fToCleanMass2D(vPozicIgrok11, vNumPozicIgrok11)
            fToCleanMass2D(vPozicProtivnik11, vNumPozicProtivnik11)
        End If

        ' A long run of fCombo checks with argument 2 starts here, mostly in descending number
        ' order. The first to set vFlag3 decides the move, so a new check gets its priority from
        ' where it is inserted.
        fCombo192(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo191(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo184(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo183(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo182(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo181(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo179(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo178(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo175(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo171(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo169(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo167(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo166(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo165(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo164(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        ' fCombo158 runs before fCombo161 here, breaking the descending order. It is also called
        ' again with argument 1 as the final step.
        fCombo158(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo161(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo157(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo156(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo155(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo153(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo151(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo150(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo149(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo147(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo146(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo143(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo141(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo140(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo134(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo132(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo130(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo126(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo124(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo122(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo121(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo120(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo119(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo118(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo113(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo105(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo102(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo101(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo100(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo98(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo97(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo96(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo95(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo94(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo93(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo92(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo90(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo89(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo88(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo86(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo82(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo75(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo72(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo69(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo68(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo67(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo66(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo65(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo64(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo63(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo62(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo61(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo60(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo59(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo58(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo56(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo55(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo54(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo53(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo52(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo50(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo49(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo48(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo47(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo46(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo45(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo44(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo43(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo42(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo39(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo38(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo37(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo36(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo35(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo33(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo32(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo31(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo30(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo29(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo27(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo26(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo25(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo24(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo22(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo21(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo20(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo19(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo17(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo16(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo15(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo12(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo11(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo10(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo8(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo9(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo6(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo5(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        ' After the numbered combinations, shape checks with argument 2 are interleaved with the
        ' remaining low-numbered ones; fCombo3 sits between them.
        fFigure_3_3_2_2(2)
        If vFlag3 = 1 Then Exit Sub

        f3Z_3_4Z_General_Symbol_4Z_3(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo3(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        f3Z_2_3(2)
        If vFlag3 = 1 Then Exit Sub


        f2_2_3_K3B(2)
        If vFlag3 = 1 Then Exit Sub


        f2_3_3(2)
        If vFlag3 = 1 Then Exit Sub

        '-------------------------------------------------
        f2_4Z_and_3(2)
        If vFlag3 = 1 Then Exit Sub
        '-------------------------------------------------

        f3Z_2B_3_or_FineTuning(2)
        If vFlag3 = 1 Then Exit Sub

        ' Another direct pick, for Igrok = "0". If vNumPozicIgrok22 has any entries, the first
        ' one, vPozicIgrok22(0), is taken. This ranks below every check above and above those that
        ' follow.
        If Igrok = "0" Then
            If vNumPozicIgrok22 > 0 Then
                vFlag3 = 1
                If vFlag3 = 1 Then
                    vPozicIgrok = vPozicIgrok22(0)
                    Exit Sub
                End If
            End If
        End If



        f1_2_4Z_and_3(2)
        If vFlag3 = 1 Then Exit Sub


        fCombo18(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub


        ' Called without an argument, but its success is tested through vFlag3 like every other
        ' step.
        fProtection_Against_Double_FineTuning_Protivnik_3()
        If vFlag3 = 1 Then Exit Sub


        fCombo112(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub


        fIdentical_2F_ButDifferentTypes_4Z(2)
        If vFlag3 = 1 Then Exit Sub


        ' Переходим к проблеме симметрии Игрока, с уходом от Форматной Ситуации
        f2F_4_F2_or_4_4_or_F2_F2_or_F_4_or_F_F2(2)
        If vFlag3 = 1 Then Exit Sub


        '--------------------------------------------------------------------------
        fCombo77(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo76(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo80(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub
        '--------------------------------------------------------------------------


        fDagger1B_4Z_3_Plus_4Z_Advantage_prize(2) ' FINETUNING - Кинжал
        If vFlag3 = 1 Then Exit Sub

        fCombo103(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub


        fCombo189(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo188(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub

        fCombo187(2) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub


        ' The last two checks use argument 1 instead of 2. fCombo158 already ran with argument 2
        ' in the long chain above.
        fCombo127(1) ' CHECK + FINETUNING
        If vFlag3 = 1 Then Exit Sub


        ' Final step. Whatever vFlag3 it leaves, 0 or 1, is what the caller sees, since nothing
        ' after it changes the flag.
        fCombo158(1) ' CHECK + FINETUNING
        If vFlag3 = 1 Then
        End If


    End Sub ' Конец PravilniyHod 1

End Class 'myPriv1

Partial Public Class myPriv1


    ''' <summary>
    ''' Picks a move for the side in Igrok by trying patterns in a fixed priority order, returning
    ''' at the first one that leaves vFlag3 = 1. The whole search runs only when
    ''' vNumPozicProtivnik30 is not above 0 and vFlagProtection is not 1; otherwise the method
    ''' returns at once with vFlag3 unchanged.
    ''' </summary>
    Private Sub fPravilniyHod2()
        If myGlobalData.vNumPozicProtivnik30 > 0 Then

            '2. Правильный ход
        Else
            ' vFlagProtection is checked only when vNumPozicProtivnik30 is 0 or less. A value of 1
            ' ends the method before vFlag3 is reset, so vFlag3 keeps whatever value it held
            ' before this call.
            If myGlobalData.vFlagProtection = 1 Then
                Exit Sub
            End If
            ' The flag is cleared before the first pattern. Every step below returns as soon as
            ' vFlag3 is 1, so a value left from an earlier call would end the search before any
            ' pattern ran.
            vFlag3 = 0
            ' This runs for both sides, ahead of every other pattern and before the
            ' vPozicProtivnik4 gate, so a match here stands even when that list has entries.
            ' fPravilniyHod3 opens with the same call and the same argument.
            fCourse_Double_FineTuning(1)
            If vFlag3 = 1 Then
                Exit Sub
            End If
            ' Any entry in vPozicProtivnik4 ends the method here with vFlag3 still 0, so none of
            ' the later patterns are tried for either side.
            If myGlobalData.vNumPozicProtivnik4 > 0 Then
                Exit Sub
            End If
            ' Only the "+" side tries the vPozicIgrok29 entries at this point.
            If myGlobalData.Igrok = "+" Then
                If myGlobalData.vNumPozicIgrok29 > 0 Then
                    ' Column 0 of vPozicIgrok29 is flattened into vPozicIgrok11, the same copy
                    ' step used in fPravilniyHod3 and fProtection3. fComposition2 then matches the
                    ' copy against vPozicProtivnik2 and reports success through vFlag3.
                    fCopyMass1_2DInMass2_1D(myGlobalData.vPozicIgrok29, 0, myGlobalData.vPozicIgrok11, myGlobalData.vNumPozicIgrok29)
                    ' fToCleanMass2D below takes vNumPozicIgrok11 as its length, so the count has
                    ' to match what was just copied.
                    myGlobalData.vNumPozicIgrok11 = myGlobalData.vNumPozicIgrok29
                    ' vPozicIgrok takes the fComposition2 result whenever this call runs, whatever
                    ' vFlag3 ends as. Only vFlag3 = 1 makes that result final by ending the
                    ' search.
                    If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicIgrok11, myGlobalData.vPozicProtivnik2, 2, vFlag3)
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                    ' The copied entries are cleaned only when no move came from them. On a match
                    ' the method returns with vPozicIgrok11 still filled.
                    fToCleanMass2D(myGlobalData.vPozicIgrok11, myGlobalData.vNumPozicIgrok11)
                End If
            End If
            ' A match here does not end the search. The flag is cleared so the patterns below
            ' still run, and vFlagF records the match; later, vFlagF cuts off the lowest-priority
            ' steps of either side.
            fCourse_FineTuning(-1)
            If vFlag3 = 1 Then
                vFlag3 = 0
                ' This method only ever sets vFlagF to 1 and never clears it. fPravilniyHod3 reads
                ' the same field to decide whether fCourse_Double_FineTuning(0) runs early.
                vFlagF = 1
            End If
            '33'- прирост. Процедура №1'
            If vNumHod < 30 And myGlobalData.Igrok = "+" Then
                ' This is the first "+" pattern and is tried only before move 30. It comes ahead
                ' of the move-10 combo check, so a match here wins over fCombo34(2).
                f33_K3_Advantage_prize()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' Example: at vNumHod = 10 with 11 entries in vPozicProtivnik24, the block runs.
                ' With 12 entries, or at move 11, it is skipped and the search goes on to the
                ' f4Z_2_Overlapping_2 check.
                If vNumHod <= 10 And myGlobalData.vNumPozicProtivnik24 < 12 Then
                    Dim vNumRazr As Integer
                    vNumRazr = 0
                    Dim vFlagPustoKletkaF21 As Integer = 0
                    ' vNumRazr starts at 0 and is read after f3Protivnik_2Protivnik. Together with
                    ' vFlagPustoKletkaF21 it decides whether fCombo34(2) is tried.
                    f3Protivnik_2Protivnik(vNumRazr)
                    ' A match from fDaggerClosedCageCrossesZero3 does not end the search. The flag
                    ' is cleared and the match is only remembered in vFlagPustoKletkaF21.
                    fDaggerClosedCageCrossesZero3(1)
                    If vFlag3 = 1 Then
                        vFlag3 = 0
                        vFlagPustoKletkaF21 = 1
                    End If

                    ' Example: with vNumRazr = 0, fCombo34(2) runs at any move up to 10. With
                    ' vNumRazr = 3, it runs only at move 10 and only if the dagger check above
                    ' found nothing.
                    If vNumRazr = 0 Or (vNumHod = 10 And vFlagPustoKletkaF21 = 0) Then
                        ' Argument 2 is used here. fProtection3 calls the same pattern with
                        ' argument 1, and only at move 5.
                        fCombo34(2)
                        If vFlag3 = 1 Then
                            Exit Sub
                        End If
                    End If
                End If

                '36'
                If vNumHod <= 8 And myGlobalData.vNumPozicIgrok24 = 4 Then
                    f4Z_2_Overlapping_2()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                End If

                ' With no vPozicIgrok24 entries up to move 7, f4Z_Advantage_prize is tried here,
                ' well ahead of its regular place. It is tried again below for any move under 26.
                If vNumHod <= 7 And myGlobalData.vNumPozicIgrok24 = 0 Then
                    f4Z_Advantage_prize()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                    ' Here vPozicProtivnik2 is combined with itself, not with a second list.
                    If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik2, myGlobalData.vPozicProtivnik2, 2, vFlag3)
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                End If
                ' The numbered f3_Advantage_prize steps run in a fixed order that is not numeric.
                ' That order is their priority, so moving a call changes which pattern wins when
                ' several match.
                fCourse_Double_FineTuning_2()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' From here the "+" order is 20, 19, 22, 26, 17, 16, 15, 23, 24. For example, if
                ' both _19 and _15 would match, the _19 move is kept because the search stops
                ' there.
                f3_Advantage_prize_20()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_19()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_22()
                If vFlag3 = 1 Then
                    Exit Sub
                End If


                f3_Advantage_prize_26()
                If vFlag3 = 1 Then
                    Exit Sub
                End If

                f3_Advantage_prize_17()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_16()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_15()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_23()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_24()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' The same four fine-tuning calls appear in the "0" block, in the same order and
                ' with argument 1. fProtection3 runs the first two early in its chain and the last
                ' two near its end.
                fFineTuning_4Z(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning_3(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning2_4Z(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning2_3(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '37"- прирост. процедура №1"
                If vNumHod < 16 And (myGlobalData.Protivnik = "+" Or (myGlobalData.vNumPozicProtivnik33 = 0 And myGlobalData.Protivnik = "0")) Then
                    f3_2_2_CrossingClosing()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                End If

                ' f3_Advantage_prize_13 is tried on every "+" move under 30, unlike the crossing
                ' check just before it.
                f3_Advantage_prize_13()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '38'- прирост. Процедура №1'
                f3_Advantage_prize()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_4()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' Here f4Z_Advantage_prize_2 comes before f4Z_Advantage_prize. The "0" block calls
                ' only the _2 variant, and only after its advantage-prize series.
                If vNumHod < 26 Then
                    f4Z_Advantage_prize_2()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                    f4Z_Advantage_prize()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                End If

                '42'
                If vFlagF = 1 Then
                    Exit Sub
                End If
                ' This is the last "+" pattern. If it finds nothing, the "0" block is skipped
                ' because its test needs Igrok = "0", and the method ends with vFlag3 = 0.
                f3_Overlapping_2()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
            End If
            '39'
            If vNumHod < 30 And myGlobalData.Igrok = "0" Then
                fCourse_Double_FineTuning_2()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '40'
                If vNumHod <= 5 Then
                    ' This is tried only in the first five moves, before any advantage-prize call
                    ' for "0".
                    f4ZProtivnik_2Igrok_Overlapping()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If

                End If
                If vNumHod <= 6 Then
                    ' f3_Advantage_prize_14 is limited to moves up to 6 and is tried only by "0".
                    f3_Advantage_prize_14()
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If
                End If
                f3_Advantage_prize_6()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_21()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '41'
                If vNumHod = 5 And myGlobalData.vNumPozicProtivnik24 <= 10 Then
                    fCourse_FineTuning(7)
                    If vFlag3 = 1 Then
                        Exit Sub
                    End If

                End If
                f3_2_2Z_Overlapping()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning_4Z(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning_3(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning2_4Z(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                fFineTuning2_3(1)
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' These two closing patterns are tried only by "0", after the fine tuning and
                ' before the vFlagF gate. They therefore still run when the -1 fine-tuning call
                ' matched.
                f3_3Z_Plus_3Z_2_Plus_3_2_Closing()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f12_22_32_Plus_12_4Z_Plus_22_4Z_CrossingClosing()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '43'
                If vFlagF = 1 Then
                    Exit Sub
                End If
                ' _15 also appears in the "+" block, but there it runs whether or not vFlagF is
                ' set.
                f3_Advantage_prize_15()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_5()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_3()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_7()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_8()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_12()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_11()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f3_Advantage_prize_9()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '44'
                f3_Advantage_prize_18()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                ' For "0" this call has no move limit. The "+" call to the same pattern needs
                ' vNumHod < 26.
                f4Z_Advantage_prize_2()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '46'
                f32Protivnik_3Igrok_Overlapping()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '47'
                f3_Overlapping()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                f4Z_Overlapping()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
                '48'
                f3_Advantage_prize_10()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tries a long chain of patterns, all given argument 1, and returns at the first one that
    ''' leaves vFlag3 = 1. The combo numbers mostly descend but not strictly: fCombo87 comes early,
    ''' fCombo137 sits among the 150s, fCombo8 precedes fCombo9, and fCombo18, 112, 76, 80, 103 and
    ''' 189 to 187 come last. The order decides which pattern wins when several match, so keep it.
    ''' If nothing matches, the method returns with vFlag3 = 0.
    ''' </summary>
    Private Sub fProtection3()
        ' This method has no opening gate on vFlagProtection or vNumPozicProtivnik30 and does not
        ' use vFlagF, so the chain is tried on every call. Only fCombo34 depends on the move
        ' number.
        vFlag3 = 0
        ' fCombo161 and fCombo184 outrank even the fine-tuning calls.
        fCombo161(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo184(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' fFineTuning_4Z and fFineTuning_3 run this early. fFineTuning2_4Z and fFineTuning2_3 wait
        ' until after the vPozicProtivnik22 shortcut near the end.
        fFineTuning_4Z(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fFineTuning_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f2BBPlusB(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f1BBBPlusB(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '184.1.'
        fCombo87(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo41(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo40(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo51(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        If myGlobalData.vNumPozicProtivnik40 > 0 Then
            ' This follows the vPozicIgrok29 step in fPravilniyHod2. Entries are copied into
            ' vPozicProtivnik11 and combined with vPozicProtivnik1, and the copy is cleaned only
            ' when no move came from it.
            fCopyMass1_2DInMass2_1D(myGlobalData.vPozicProtivnik40, 0, myGlobalData.vPozicProtivnik11, myGlobalData.vNumPozicProtivnik40)
            myGlobalData.vNumPozicProtivnik11 = myGlobalData.vNumPozicProtivnik40
            ' As in fPravilniyHod2, the copied list is passed first, whereas fPravilniyHod3 passes
            ' it second. vPozicIgrok takes the result whether or not a match is found, and only
            ' vFlag3 = 1 keeps it.
            If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik11, myGlobalData.vPozicProtivnik1, 2, vFlag3)
            If vFlag3 = 1 Then
                Exit Sub
            End If
            fToCleanMass2D(myGlobalData.vPozicProtivnik11, myGlobalData.vNumPozicProtivnik11)
        End If
        ' The fMass steps and the two dagger steps form a group that is tried before fCombo192 and
        ' the descending combo chain.
        fMass20_Mass16(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fMass24_Mass40(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' In fPravilniyHod2 a match from this same call is cleared and only remembered. Here it
        ' ends the search, and its move stands.
        fDaggerClosedCageCrossesZero3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fDangerousCagesAtDagger_Zero4Z(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fMass29_Mass24(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fMass29_Mass26_Type_C_F4_C_F5(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fMass45_Mass24(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' This is the only step in the chain called with no argument.
        fMass24Igrok_Mass45Protivnik_Loss()
        If vFlag3 = 1 Then
            Exit Sub
        End If
        If myGlobalData.Protivnik = "+" And myGlobalData.vNumPozicProtivnik44 > 0 Then
            '181 Virtual Double'
        End If

        ' The long, mostly descending combo chain starts here. Each call follows the same
        ' stop-on-vFlag3 pattern, so a new combo's position in the list decides its priority.
        fCombo192(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo191(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo183(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo182(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo181(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo179(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo178(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo175(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo171(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo169(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo167(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo166(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo165(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo164(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo137(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo157(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo156(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo155(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo153(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo151(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo150(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo149(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo147(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo146(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo143(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo141(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo140(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo134(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo132(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo130(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo126(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo124(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo122(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo121(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo120(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo119(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo118(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo113(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo105(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo102(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo101(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo100(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo98(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo97(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo96(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo95(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo94(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo93(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo92(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo90(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo89(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo88(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo86(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo82(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo75(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo74(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo72(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo69(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo68(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo67(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo66(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo65(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo64(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo63(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo62(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo61(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo60(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo59(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo58(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo56(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo55(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo54(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo53(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo52(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo50(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo49(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo48(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' f2_3_3 sits between fCombo48 and fCombo47, so it outranks fCombo47 and the lower combos
        ' of this run.
        f2_3_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo47(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo46(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo45(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo44(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo43(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo42(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo39(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo38(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo37(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo36(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo35(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '\/67.\/
        If vNumHod = 5 Then
            fCombo34(1)
            If vFlag3 = 1 Then
                Exit Sub
            End If
            '67.2. Правильный ход
        End If
        fCombo33(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo32(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo31(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo30(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo29(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo27(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo26(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo25(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo24(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo22(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo21(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo20(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo19(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo17(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo16(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo15(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo12(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo11(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo10(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo8(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo9(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo6(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo5(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' After fCombo5 the chain switches to figure patterns, with fCombo3 placed among them.
        fFigure_3_3_2_2(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f3Z_3_4Z_General_Symbol_4Z_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f3Z_2_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f2_2_3_K3B(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f2_4Z_and_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f3Z_2B_3_or_FineTuning(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' If vPozicProtivnik22 has any entry, its first entry becomes the move with no further
        ' check. Everything below is tried only when that list is empty.
        If myGlobalData.vNumPozicProtivnik22 > 0 Then
            vFlag3 = 1
            If vFlag3 = 1 Then
                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik22(0)
                Exit Sub
            End If
        End If
        ' This is reached only when vPozicProtivnik22 is empty. Every step from here to the end
        ' keeps the same stop-on-match pattern.
        f1B_2_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        ' These second-stage fine-tuning calls are also tried in both side blocks of
        ' fPravilniyHod2, with the same argument.
        fFineTuning2_4Z(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fFineTuning2_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f1_4Z_and_3_and_FineTuning_or_2_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f1_2_4Z_and_3(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo18(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo112(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '2F,4Z не идентичные(2)'
        fIdentical_2F_ButDifferentTypes_4Z(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        f2F_4_F2_or_4_4_or_F2_F2_or_F_4_or_F_F2(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '76.1'
        fCombo76(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '80.1'
        fCombo80(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' The dagger pattern runs between fCombo80 and fCombo103, so combos 76 and 80 outrank it.
        fDagger1B_4Z_3_Plus_4Z_Advantage_prize(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo103(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        '189.'
        fCombo189(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo188(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo187(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If

    End Sub
End Class

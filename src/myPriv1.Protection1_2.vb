' Chooses the player's answer position, vPozicIgrok, from candidate lists held in myGlobalData,
' with vFlag3 as the shared "decided" flag. fProtection1 clears the flag and runs a long, ordered
' chain of pattern routines, testing vFlag3 after each; a routine that sets it to 1 normally ends
' the search, so call order is priority order. fProtection2 first tries an attack routine, then
' ranks the vPozicProtivnik4 candidates by how often they occur in vPozicProtivnik5, falling back
' to a count of "." characters. Both return without choosing when the vPozicProtivnik4 count is
' zero or less.
Option Explicit On
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs the pattern routines in a fixed order, so moving a call up or down changes which
    ''' pattern wins when several match. On return, vFlag3 = 1 means a choice was made and 0 means
    ''' nothing matched.
    ''' </summary>
    Private Sub fProtection1()
        ' Cleared before the count test, so on the early exit below the caller sees 0 rather than
        ' a value left over from an earlier call.
        vFlag3 = 0
        ' With an empty vPozicProtivnik4 list none of the routines runs.
        If myGlobalData.vNumPozicProtivnik4 <= 0 Then Exit Sub
        ' Each call below is followed by the same test: a routine reports success by setting
        ' vFlag3 to 1, and every later routine is then skipped.
        fProtection_44_4()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_12_Plus_12_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4Protivnik_4ZIgrok()
        If vFlag3 = 1 Then Exit Sub

        fProtection_37Mass_4ZIgrok()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_2BBPlusB()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Mass37_Type1_3Z_3_And_3_Igrok()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_34Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo165()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo61()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo54()
        If vFlag3 = 1 Then Exit Sub

        fProtection_K4_Combo79()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo52()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_2_Plus_2_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo48()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_2_Plus_2_4Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo46()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo27()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo26()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo74()
        If vFlag3 = 1 Then Exit Sub

        fProtection_K4_Combo78()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo81()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_Mass35()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_3_Mass35()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Mass22()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Mass37_Type1_Mass35_3_Plus_3_2_Plus_2_F2()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Mass37_Type1()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Mass37_Type1_4Z_3Z_Plus_3Z_DangerousCagesAtDagger()
        If vFlag3 = 1 Then Exit Sub

        fProtection_2_F2_4Z_Plus_4Z_4()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_3Z_Plus_3Z_2_Plus_2_4Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo84()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Combo93()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Mass37_Type1_Mass33()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_14Z_13_K23_Plus_23_13_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_12_Plus_12_22_Plus_22_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_12_Plus_12_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_13_11_Plus_11_13Z_23_Plus_11_12_Plus_13Z_23_12_Plus_13Z_22_Plus_22_23Z_Plus_12_23Z_33()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_13_Plus_13_23_Plus_23_12_Plus_12_33()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_11B_Plus_11B_24Z_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_13_Plus_13_13Z_Plus_13Z_12_Plus_13Z_22_Plus_12_22_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_13_Plus_13_23_Plus_23_24Z()
        If vFlag3 = 1 Then Exit Sub

        ' vPozicProtivnik35 is consulted only after all the routines above have failed, and only
        ' its first entry is used.
        If myGlobalData.vNumPozicProtivnik35 > 0 Then
            ' The first entry is taken outright unless Igrok is "+" and
            ' fCheck_DangerousCagesAtDagger returns true for that entry. VB's Or and And do not
            ' short-circuit, so the check is made whatever Igrok holds.
            If (myGlobalData.Igrok = "0") Or (Not (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(myGlobalData.vPozicProtivnik35(0)))) Then
                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik35(0)
                vFlag3 = 1
                Exit Sub
            Else
                ' With the first entry rejected, fMass37_NotMass50 gets its turn; if it leaves
                ' vFlag3 at 0, the chain goes on below.
                fMass37_NotMass50()

                If vFlag3 = 1 Then Exit Sub
            End If
        End If

        ' Reached only when vPozicProtivnik35 is empty, or when its first entry was rejected and
        ' fMass37_NotMass50 did not decide.
        fProtection_4_Course_Double_FineTuning()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_11B_12_Plus_11B_22_Plus_11B_13_Plus_13_23_Plus_22_23_33()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_FineTuning_4Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_FineTuning_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_Plus_4Z_1B_Plus_1B_13_11_2_Plus_11_23_2()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_Mass47_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Mass30_Mass29()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_13Z_Plus_13Z_23Z_Plus_23Z_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_13Z_Plus_13Z_23()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_12_Plus_12_22_Plus_22_32_Plus_32_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_12_Plus_12_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_11B_11_Plus_11B_13Z_12_Plus_12_22_Plus_22_24Z_11_Plus_13Z_22()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_12_22_Plus_12_24Z_Plus_22_34Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_12_Plus_12_13Z_23Z_Plus_23Z_22_Plus_13Z_22()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_12_Plus_12_22_Plus_22_13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_12_Plus_12_13Z_Plus_13Z_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_22_34Z_14_Plus_12_32_Plus_22_32()
        If vFlag3 = 1 Then Exit Sub

        ' fProtection_Attack is called with 0 here and again with 0 after the next batch of
        ' routines; the third call, further down, passes 1.
        fProtection_Attack(0)
        If vFlag3 = 1 Then Exit Sub

        fProtection_4Z_4_2_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4ZIgrok_4ZProtivnik_3Protivnik()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo19()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo18()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo16()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Combo13()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_FineTuning()
        If vFlag3 = 1 Then Exit Sub

        fProtection_1_4_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_34Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_14Z_Plus_1B_14Z_3_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_3Z_4_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_2_3_3Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_1_4Z_2_2_3_2()
        If vFlag3 = 1 Then Exit Sub

        fProtection_1_3B()
        If vFlag3 = 1 Then Exit Sub

        fProtection_14Z_14_13Z_Plus_13Z_12_Plus_12_23Z_Plus_23Z_24Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_4Z_Plus_1B_3_3()
        If vFlag3 = 1 Then Exit Sub

        fProtection_4_3_4Z()
        If vFlag3 = 1 Then Exit Sub

        fProtection_Attack(0)
        If vFlag3 = 1 Then Exit Sub

        ' A non-empty vPozicProtivnik39 list ends the search at once: its first entry is chosen,
        ' vFlag3 is set, and none of the routines in the Else part run.
        If myGlobalData.vNumPozicProtivnik39 > 0 Then               'это не асе положения
            myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik39(0)
            vFlag3 = 1
        Else

            ' Reached only when vPozicProtivnik39 is empty; the same first-match order applies to
            ' this second chain.
            fProtection_4_FineTuning_8()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_FineTuning2_8()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_FineTuning2_8_2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Combo83()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Combo99()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_4Z_1B_Plus_1B_13_23()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_4Z_Plus_2_14Z_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_22_Plus_12_13_Plus_13Z_22()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_4Z_1B_13Z_Plus_1B_43Z_33Z_Plus_43Z_23Z_Plus_13Z_23Z_33Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_4Z_13Z_Plus_2_13Z_23Z_Plus_23Z_3()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_11_22_Plus_11B_12_Plus_11_13Z_Plus_12_13_Plus_22_13Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_12Z_Plus_12Z_12_22_Plus_22_32_Plus_12Z_32_Plus_12_13_Plus_13_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_12_Plus_12_22_Plus_22_13Z_Plus_13Z_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_12_11_Plus_11B_13Z_13_Plus_13Z_11_Plus_11_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_11B_12_Plus_12_13_Plus_11B_13_23()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_11B_12_Plus_11B_24Z_Plus_11B_22_Plus_12_22_13Z_Plus_22_13Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_11B_12_Plus_11B_22_Plus_11B_32_Plus_12_22_24Z_Plus_32_34Z_Plus_34Z_11_Plus_11B_11_Plus_12_11_Plus_32_11()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_Plus_14Z_12_Plus_12_13_N2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_13_Plus_11B_13Z_Plus_13Z_23_Plus_11B_33_12_Plus_13_12()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_12Z_Plus_11B_13Z_22Z_Plus_22Z_13_11_Plus_22Z_12_Plus_12_24Z_11_Plus_12Z_13Z_11_Plus_12Z_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_23_Plus_K23_33()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_13_Plus_13_34Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_11_Plus_11B_24Z_Plus_11B_13Z_Plus_13Z_11_Plus_11_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_12Z_Plus_12Z_24Z_Plus_12Z_34Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_12Z_Plus_12Z_24Z_Plus_12Z_12_Plus_12_34Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_12_Plus_12_22_Plus_13_24Z_22()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_11_Plus_11B_12_Plus_12_13_Plus_11B_22_Plus_22_11_Plus_11_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_23Z_Plus_11B_24Z_Plus_12_24Z_Plus_13Z_23Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_Plus_14Z_12_Plus_12_13_N3()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_13Z_Plus_13Z_12_Plus_12_23Z_Plus_23Z_22_Plus_22_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_34Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_12Z_Plus_11B_24Z_12_13Z_Plus_12_13Z_22_Plus_12Z_22_Plus_12Z_12()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_13_12_Plus_13_24Z_Plus_12_13Z_Plus_13Z_23()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_13Z_Plus_13Z_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_Plus_14Z_11B_Plus_11B_12_Plus_11B_22_Plus_12_22_Plus_12_32_13_Plus_32_11_Plus_11_24Z_Plus_13_24Z()
            If vFlag3 = 1 Then Exit Sub
            fProtection_14Z_14_12_Plus_12_12Z_Plus_12Z_24Z_Plus_12Z_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_12_Plus_11B_22_Plus_22_24Z_Plus_11B_34Z_11_Plus_12_11_13Z_Plus_11_23Z_Plus_13Z_23Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_11_Plus_11B_13Z_Plus_11B_23Z_Plus_11_24Z_12_Plus_13Z_12_Plus_23Z_11()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_12_Plus_11B_24Z_Plus_11B_13Z_Plus_12_23Z_Plus_13Z_23Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_34Z_N2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_13Z_Plus_13Z_23Z_Plus_23Z_33Z_Plus_33Z_23()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_22_Plus_13Z_12_Plus_22_24Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_13Z_12_Plus_12_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_12_Plus_12_24Z_Plus_12_22_Plus_22_34Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_13()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_6()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_7()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_3()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_4()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_5()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_1_Plus_1_3Igrok_3Protivnik()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Advantage_prize_2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_1B()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_3Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_2_2()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4()
            ' When fProtection_4 has succeeded and vPozicProtivnik35 is not empty,
            ' fProtection_4Z_Mass35 is also run before the exit, with vFlag3 already 1.
            If vFlag3 = 1 And myGlobalData.vNumPozicProtivnik35 > 0 Then fProtection_4Z_Mass35()
            If vFlag3 = 1 Then Exit Sub

            fAttackToProtection_3_4Z()
            If vFlag3 = 1 Then Exit Sub

            fProtection_Attack(1)
            If vFlag3 = 1 Then Exit Sub

            fProtection_Mass33_Mass47()
            If vFlag3 = 1 Then Exit Sub

            fProtection_33_K3_4Z_or_3_or_FineTuning()
            If vFlag3 = 1 Then Exit Sub

            fProtection_3Z_2B_FineTuning()
            If vFlag3 = 1 Then Exit Sub

            fProtection_3Z_2B_3_or_FineTuning()
            If vFlag3 = 1 Then Exit Sub

            fProtection_4_Combo85()
            If vFlag3 = 1 Then Exit Sub

            fProtection_FineTuning()
            If vFlag3 = 1 Then Exit Sub

            fProtection_Mass37_Type2_Mass26_Type_C_F4_C_F5_Or_3KKProtection()
            If vFlag3 = 1 Then Exit Sub

            ' Last resorts: fComposition2 pairs the vPozicProtivnik4 list with vPozicProtivnik25,
            ' then with vPozicProtivnik7; vFlag3 is handed to each call and tested right after it.
            ' If both leave it at 0, the method ends with no choice made.
            If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik4, myGlobalData.vPozicProtivnik25, 1, vFlag3)
            If vFlag3 = 1 Then Exit Sub

            If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik4, myGlobalData.vPozicProtivnik7, 1, vFlag3)
            If vFlag3 = 1 Then Exit Sub

        End If


    End Sub

    ''' <summary>
    ''' Обрабока позиции 2
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub fProtection2()

        ' This test comes before vFlag3 is cleared, so on this early exit the flag keeps whatever
        ' value it had.
        If myGlobalData.vNumPozicProtivnik4 <= 0 Then Exit Sub

        vFlag3 = 0
        ' An attack chosen by fProtection_Attack(2) takes precedence over all the ranking below.
        fProtection_Attack(2)
        If vFlag3 = 1 Then Exit Sub

        ' rPozMaxCount = -1 means no best candidate recorded yet; both ranking loops below share
        ' these two variables.
        Dim rMaxCount, rPozMaxCount As Integer
        rMaxCount = 0
        rPozMaxCount = -1

        ' Two or more candidates are ranked; a single candidate is handled in the Else part.
        If myGlobalData.vNumPozicProtivnik4 > 1 Then
            ' vPozicProtivnik6 becomes an N-by-2 table, column 0 the candidate and column 1 its
            ' score; ReDim without Preserve discards old contents, so scores start from the
            ' element default.
            ReDim myGlobalData.vPozicProtivnik6(myGlobalData.vNumPozicProtivnik4 - 1, 1)
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 0) = myGlobalData.vPozicProtivnik4(myGlobalData.vvi)
                ' The score is how many times the candidate appears in vPozicProtivnik5, each
                ' duplicate counted; a candidate found twice there scores 2.
                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik5 - 1
                    If myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 0) = myGlobalData.vPozicProtivnik5(myGlobalData.vvj) Then
                        myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1) += 1
                    End If
                Next
            Next
            ' Picks the first candidate with the highest score: index 0 seeds the maximum and a
            ' later row replaces it only with a strictly greater score. Scores 2, 3, 3 give
            ' rPozMaxCount = 1.
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                ' Skipped on the first pass, while nothing has been recorded yet.
                If rPozMaxCount > -1 Then
                    If myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1) > rMaxCount Then
                        rMaxCount = myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1)
                        rPozMaxCount = myGlobalData.vvi
                    End If
                End If
                If rPozMaxCount = -1 Then
                    rMaxCount = myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1)
                    rPozMaxCount = myGlobalData.vvi
                End If
            Next

            'нужно убедиться, что выбранная позиция подходит
            If myGlobalData.vNumPozicProtivnik20 > 0 Then

                ' vFlag3 is still 0 here, because a successful attack would have exited; the
                ' result of combining vPozicProtivnik7 with vPozicProtivnik3 lands in vPozicIgrok.
                If vFlag3 = 0 Then myGlobalData.vPozicIgrok = myGlobalData.f2.fComposition2(myGlobalData.vPozicProtivnik7, myGlobalData.vPozicProtivnik3, 1, vFlag3)
                If vFlag3 = 1 Then
                    ' vPos1 keeps the fComposition2 result; vPos2 is filled only if
                    ' fDetermPosInMass2D succeeds.
                    myGlobalData.vPos1 = -1
                    myGlobalData.vPos2 = -1
                    myGlobalData.vPos1 = myGlobalData.vPozicIgrok


                    ' vPozicIgrok is read again right after this call as vPos2, the value compared
                    ' with vPos1.
                    If fDetermPosInMass2D(myGlobalData.vPozicProtivnik20, 0, 1, myGlobalData.vNumPozicProtivnik20) Then
                        myGlobalData.vPos2 = myGlobalData.vPozicIgrok

                        ' Only when the two positions differ by at most 21 is the current
                        ' vPozicIgrok looked up among the candidates: 40 and 58 differ by 18 and
                        ' pass, 40 and 70 do not.
                        If Math.Abs(myGlobalData.vPos1 - myGlobalData.vPos2) <= 21 Then


                            'если выбранное положение как раз лежит в списке, то ничего не меняем
                            For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik6(myGlobalData.vvj, 0)
                                ' A match jumps to l1, keeping vPozicIgrok and skipping the
                                ' score-based choice; with no match, or too large a difference,
                                ' the ranking below overwrites vPozicIgrok.
                                If myGlobalData.vPozicIgrok = myGlobalData.vPos1_1 Then GoTo l1

                            Next


                        End If


                    Else
                        ' Nothing found in vPozicProtivnik20: the composition result is dropped
                        ' and the flag cleared, leaving the choice to the ranking.
                        myGlobalData.vPozicIgrok = -1
                        vFlag3 = 0
                    End If

                End If


            End If


            ' A positive best score means at least one candidate occurs in vPozicProtivnik5; the
            ' earliest top-scoring one is chosen.
            If rMaxCount > 0 Then
                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(rPozMaxCount, 0)
            Else
                ' Every score was zero, so column 1 is refilled with the number of "." characters
                ' in each candidate.
                For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                    myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 0) = myGlobalData.vPozicProtivnik4(myGlobalData.vvi)
                    myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1) = fCountSymbols(myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 0), ".")
                Next

                ' rMaxCount is 0 and rPozMaxCount is 0 from the first loop, so the seed branch
                ' never runs again: a row wins only with a strictly larger count, the earliest of
                ' equal counts is kept, and if every count is 0 the first candidate stays chosen.
                ' Counts 0, 2, 1 give index 1.
                For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                    If rPozMaxCount > -1 Then
                        If myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1) > rMaxCount Then
                            rMaxCount = myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1)
                            rPozMaxCount = myGlobalData.vvi
                        End If
                    End If
                    If rPozMaxCount = -1 Then
                        rMaxCount = myGlobalData.vPozicProtivnik6(myGlobalData.vvi, 1)
                        rPozMaxCount = myGlobalData.vvi
                    End If
                Next

                ' rPozMaxCount cannot be -1 here, since the first loop always seeded it with index
                ' 0.
                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik6(rPozMaxCount, 0)

            End If
l1:

            ' Reached both after the ranking and by the GoTo; in either case vPozicProtivnik is
            ' cleared and the choice marked as made.
            myGlobalData.vPozicProtivnik = -1
            vFlag3 = 1

        Else
            If myGlobalData.vNumPozicProtivnik4 = 1 Then

                ' A lone candidate is taken only if fCourseIsResolved_2 accepts it with argument
                ' 2; otherwise vFlag3 stays 0 from the reset above and vPozicIgrok is left as it
                ' was.
                If myGlobalData.f2.fCourseIsResolved_2(myGlobalData.vPozicProtivnik4(0), 2) Then
                    myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik4(0)
                    myGlobalData.vPozicProtivnik = -1
                    vFlag3 = 1
                End If
            End If
        End If

    End Sub


End Class

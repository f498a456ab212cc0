Public Class myFunction2

    'Dvojnaja pozicija fine tuning'a
    Public Function fCheck_Double_FineTuning(ByVal vPos As Int32, ByVal n As Int32) As Boolean
        ' Returns True when vPos is the column-0 value shared by two different rows of one 26
        ' table that satisfy one of thirteen pair rules. n = 1 scans vPozicIgrok26 and n = 2 scans
        ' vPozicProtivnik26; any other n, or an empty table, gives False. The first row of a pair
        ' supplies columns 1, 2, 3 and 6 into vPos2_1, vPos3_2, vPos3_1 and vType2_2, and the
        ' second row supplies the same columns into vPos2_2, vType3_2, vPos3_3 and vType2_3, so
        ' the variable names do not follow the column numbers.
        Dim vType2_1 As Int32
        Dim vPos2_1 As Int32
        Dim vPos2_2 As Int32
        Dim vType2_2 As Int32
        Dim vType2_3 As Int32
        Dim vPos3_1 As Int32
        Dim vPos3_3 As Int32
        Dim vType3_1 As Int32
        Dim vPos3_2 As Int32
        Dim vType3_2 As Int32
        Dim flag2 As Int32

        Dim i As Int32, j As Int32
        Dim vi As Int32, vj As Int32
        Dim vvType1 As Int32, vvType2 As Int32

        If n = 1 Then
            If myGlobalData.vNumPozicIgrok26 <= 0 Then
                Return False
            End If

            ' vvType1 only selects which of the rules below may set flag2 on this pass. Because
            ' the method returns just True or False, trying the rules in order 0 to 12 changes
            ' which pair is found first but not the final answer: the result is True exactly when
            ' some pair meets some rule with column 0 equal to vPos.
            For vvType1 = 0 To 12
                For vi = 0 To myGlobalData.vNumPozicIgrok26 - 1
                    vType2_1 = myGlobalData.vPozicIgrok26(vi, 0)
                    vPos2_1 = myGlobalData.vPozicIgrok26(vi, 1)
                    vType2_2 = myGlobalData.vPozicIgrok26(vi, 6)
                    vPos3_1 = myGlobalData.vPozicIgrok26(vi, 3)
                    vPos3_2 = myGlobalData.vPozicIgrok26(vi, 2)

                    For vj = 0 To myGlobalData.vNumPozicIgrok26 - 1
                        vType3_1 = myGlobalData.vPozicIgrok26(vj, 0)
                        vPos2_2 = myGlobalData.vPozicIgrok26(vj, 1)
                        vType2_3 = myGlobalData.vPozicIgrok26(vj, 6)
                        vPos3_3 = myGlobalData.vPozicIgrok26(vj, 3)
                        vType3_2 = myGlobalData.vPozicIgrok26(vj, 2)

                        ' A pair qualifies only with distinct rows that share column 0 and either
                        ' have different column-1 values or have a first row whose column 2 is 11.
                        ' The 11 case lets rule 12, which asks for a first row coded 11, match
                        ' even when both rows hold the same column 1.
                        If vi <> vj And vType2_1 = vType3_1 And (vPos2_1 <> vPos2_2 Or vPos3_2 = 11) Then
                            flag2 = 0
                            If vType2_1 = 94 And vvType1 = 7 Then
                                myGlobalData.v1 = myGlobalData.v1
                            End If
                            ' Rules 1 to 6 and 8 to 10 test only column 2 of both rows: the first
                            ' row's code must be C_F4 or C_F5, 4, 2 or 13, and the second row's
                            ' code the listed value. For example, with vvType1 = 1, rows (40, 41,
                            ' C_F4, …) and (40, 42, 4, …) share column 0 = 40 and differ in column
                            ' 1, so flag2 becomes 1 and a call with vPos = 40 returns True. Rule
                            ' 12 instead accepts any second row whose column 2 is not 11.
                            If (vvType1 = 1 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 4) Or _
                                (vvType1 = 2 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 2) Or _
                                (vvType1 = 3 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 1) Or _
                                (vvType1 = 4 And vPos3_2 = 4 And vType3_2 = 2) Or _
                                (vvType1 = 5 And vPos3_2 = 4 And vType3_2 = 1) Or _
                                (vvType1 = 6 And vPos3_2 = 2 And vType3_2 = 1) Or _
                                (vvType1 = 8 And vPos3_2 = 13 And (vType3_2 = C_F4 Or vType3_2 = C_F5)) Or _
                                (vvType1 = 9 And vPos3_2 = 13 And vType3_2 = 4) Or _
                                (vvType1 = 10 And vPos3_2 = 13 And vType3_2 = 2) Or _
                                (vvType1 = 12 And vPos3_2 = 11 And vType3_2 <> 11) Then
                                flag2 = 1
                            End If

                            ' Rule 0 needs both rows coded C_F4 or C_F5 and also cross-checks
                            ' them: the second row's column 3 must differ from the first row's
                            ' column 1, and the first row's column 3 must differ from the second
                            ' row's column 1.
                            If vvType1 = 0 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And (vType3_2 = C_F4 Or vType3_2 = C_F5) And vPos3_3 <> vPos2_1 And vPos3_1 <> vPos2_2 Then
                                flag2 = 1
                            End If

                            ' Rule 7 pairs two rows coded 1 whose column-6 values differ; rule 11
                            ' pairs a first row coded 13 with a second row coded 1 whose column 6
                            ' differs from the first row's column 3.
                            If vvType1 = 7 And vPos3_2 = 1 And vType3_2 = 1 And vType2_3 <> vType2_2 Then
                                flag2 = 1
                            End If
                            If vvType1 = 11 And vPos3_2 = 13 And vType3_2 = 1 And vType2_3 <> vPos3_1 Then
                                flag2 = 1
                            End If

                            ' flag2 is reset for every qualifying pair, so a match from an earlier
                            ' pair never carries over. The column-0 test against vPos comes last,
                            ' so pairs on other positions are evaluated in full before being
                            ' discarded.
                            If flag2 = 1 Then
                                If vPos = vType2_1 Then
                                    Return True
                                End If
                            End If

                        End If
                    Next vj
                Next vi
            Next vvType1
        End If

        If n = 2 Then
            ' The n = 2 branch repeats the n = 1 logic line for line on vPozicProtivnik26 with
            ' loop counters i and j, so any change to a rule must be made in both branches to keep
            ' them equal.
            If myGlobalData.vNumPozicProtivnik26 <= 0 Then
                Return False
            End If

            For vvType2 = 0 To 12
                For i = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                    vType2_1 = myGlobalData.vPozicProtivnik26(i, 0)
                    vPos2_1 = myGlobalData.vPozicProtivnik26(i, 1)
                    vType2_2 = myGlobalData.vPozicProtivnik26(i, 6)
                    vPos3_1 = myGlobalData.vPozicProtivnik26(i, 3)
                    vPos3_2 = myGlobalData.vPozicProtivnik26(i, 2)

                    For j = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                        vType3_1 = myGlobalData.vPozicProtivnik26(j, 0)
                        vPos2_2 = myGlobalData.vPozicProtivnik26(j, 1)
                        vType2_3 = myGlobalData.vPozicProtivnik26(j, 6)
                        vPos3_3 = myGlobalData.vPozicProtivnik26(j, 3)
                        vType3_2 = myGlobalData.vPozicProtivnik26(j, 2)

                        If i <> j And vType2_1 = vType3_1 And (vPos2_1 <> vPos2_2 Or vPos3_2 = 11) Then
                            flag2 = 0
                            If vType2_1 = 94 And vvType2 = 7 Then
                                myGlobalData.v1 = myGlobalData.v1
                            End If
                            If (vvType2 = 1 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 4) Or _
                                (vvType2 = 2 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 2) Or _
                                (vvType2 = 3 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And vType3_2 = 1) Or _
                                (vvType2 = 4 And vPos3_2 = 4 And vType3_2 = 2) Or _
                                (vvType2 = 5 And vPos3_2 = 4 And vType3_2 = 1) Or _
                                (vvType2 = 6 And vPos3_2 = 2 And vType3_2 = 1) Or _
                                (vvType2 = 8 And vPos3_2 = 13 And (vType3_2 = C_F4 Or vType3_2 = C_F5)) Or _
                                (vvType2 = 9 And vPos3_2 = 13 And vType3_2 = 4) Or _
                                (vvType2 = 10 And vPos3_2 = 13 And vType3_2 = 2) Or _
                                (vvType2 = 12 And vPos3_2 = 11 And vType3_2 <> 11) Then
                                flag2 = 1
                            End If

                            If vvType2 = 0 And (vPos3_2 = C_F4 Or vPos3_2 = C_F5) And (vType3_2 = C_F4 Or vType3_2 = C_F5) And vPos3_3 <> vPos2_1 And vPos3_1 <> vPos2_2 Then
                                flag2 = 1
                            End If

                            If vvType2 = 7 And vPos3_2 = 1 And vType3_2 = 1 And vType2_3 <> vType2_2 Then
                                flag2 = 1
                            End If
                            If vvType2 = 11 And vPos3_2 = 13 And vType3_2 = 1 And vType2_3 <> vPos3_1 Then
                                flag2 = 1
                            End If

                            If flag2 = 1 Then
                                If vPos = vType2_1 Then
                                    Return True
                                End If
                            End If

                        End If
                    Next j

                Next i
            Next vvType2
        End If

        ' Reached when n is neither 1 nor 2, or when no pair on vPos meets any rule.
        Return False

    End Function



    'Проверяем, не закрывают ли предметы фишку 2-го уровня
    Public Function fCheck_2F6(ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        ' Returns True when the pair vPos1, vPos2 appears in a 51 table row: column 0 must equal
        ' vPos1, and vPos2 must equal column 1 or column 2. Both positions must lie in 0 to
        ' vSizePole2² − 1, otherwise the answer is False without scanning. For example, a row (12,
        ' 13, 22) matches (12, 22) and (12, 13) but not (13, 12).
        Dim vPos1_2 As Int32, vPos2_2 As Int32, vPos3_2 As Int32
        Dim v1 As Int32
        Dim vv1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False
        If vPos2 < 0 Or vPos2 >= (vSizePole2 ^ 2) Then Return False

        ' The two flag tests are independent. When Igrok is "0", vPozicProtivnik51 is scanned, and
        ' when myGlobalData.Protivnik is "0", vPozicIgrok51 is scanned. When both hold, both
        ' tables are searched, and when neither holds the result is False.
        If Igrok = "0" Then
            For v1 = 0 To vNumPozicProtivnik51 - 1
                vPos1_2 = vPozicProtivnik51(v1, 0)
                vPos2_2 = vPozicProtivnik51(v1, 1)
                vPos3_2 = vPozicProtivnik51(v1, 2)

                If (vPos1 = vPos1_2) Then
                    vv1 = vPos2
                    If ((vv1 = vPos2_2) Or (vv1 = vPos3_2)) Then
                        Return True
                    End If
                End If
            Next v1
        End If

        If myGlobalData.Protivnik = "0" Then
            For v1 = 0 To myGlobalData.vNumPozicIgrok51 - 1
                vPos1_2 = myGlobalData.vPozicIgrok51(v1, 0)
                vPos2_2 = myGlobalData.vPozicIgrok51(v1, 1)
                vPos3_2 = myGlobalData.vPozicIgrok51(v1, 2)
                If (vPos1 = vPos1_2) Then
                    vv1 = vPos2
                    If ((vv1 = vPos2_2) Or (vv1 = vPos3_2)) Then
                        Return True
                    End If
                End If
            Next v1
        End If

        Return False
    End Function

    'Проверяем предметы из массива
    Public Function fCheck_Mass29(ByVal vPos1 As Int32, ByVal n As Int32, ByVal vPos2 As Int32) As Boolean
        ' Looks vPos1 up in a 29 table: n = 2 searches vPozicIgrok29 and n = 1 searches
        ' vPozicProtivnik29, the reverse of the n mapping in fCheck_Double_FineTuning. Passing
        ' vPos2 = -1 turns the column-2 comparison off, since vPos2_2 is then forced to -1 and
        ' always equals vPos2; any other vPos2 must equal column 2 of the same row. vPos2 itself
        ' is not range-checked.
        Dim vPos1_2 As Int32, vPos2_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        If n = 2 Then
            For v1 = 0 To vNumPozicIgrok29 - 1
                vPos1_2 = vPozicIgrok29(v1, 0)
                If vPos2 = -1 Then
                    vPos2_2 = -1
                Else
                    vPos2_2 = vPozicIgrok29(v1, 2)
                End If
                If vPos1 = vPos1_2 And vPos2 = vPos2_2 Then Return True
            Next
        End If

        If n = 1 Then
            For v1 = 0 To vNumPozicProtivnik29 - 1
                vPos1_2 = vPozicProtivnik29(v1, 0)
                If vPos2 = -1 Then
                    vPos2_2 = -1
                Else
                    vPos2_2 = vPozicProtivnik29(v1, 2)
                End If
                If vPos1 = vPos1_2 And vPos2 = vPos2_2 Then Return True
            Next
        End If

        Return False
    End Function

    'Опасные клетки для кинжала
    Public Function fCheck_DangerousCagesAtDagger(ByVal vPos1 As Int32) As Boolean
        ' Returns True when vPos1 is listed in a 50 table. The table follows the flags, not an
        ' argument: Igrok = "0" selects vPozicProtivnik50 and Protivnik = "0" selects
        ' vPozicIgrok50. Both can apply in one call, and with neither the result is False.
        Dim v50_1 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        If Igrok = "0" Then
            For v1 = 0 To vNumPozicProtivnik50 - 1
                v50_1 = vPozicProtivnik50(v1)
                If vPos1 = v50_1 Then Return True
            Next
        End If

        If Protivnik = "0" Then
            For v1 = 0 To vNumPozicIgrok50 - 1
                v50_1 = vPozicIgrok50(v1)
                If vPos1 = v50_1 Then Return True
            Next
        End If

        Return False
    End Function

    'Эти клетки наносят тонкую обработку фишке
    Public Function fCheck_7Z(ByVal vPos1 As Int32) As Boolean
        ' Plain membership test of vPos1 in the one-dimensional vPozicProtivnik39 list, after the
        ' board range check. No Igrok counterpart of this test is kept in this class.
        Dim vPos1_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicProtivnik39 - 1
            vPos1_2 = vPozicProtivnik39(v1)
            If vPos1 = vPos1_2 Then Return True
        Next
        Return False
    End Function

    'Проверяем предметы из массива
    Public Function fCheck_Mass59(ByVal vPos1 As Int32, ByVal vPos2 As Int32, ByVal vPos3 As Int32) As Boolean
        ' Returns True only when one vPozicProtivnik59 row equals the triple vPos1, vPos2, vPos3
        ' column for column. Order matters, so (5, 6, 7) does not match a row (5, 7, 6). Only
        ' vPos1 is range-checked.
        Dim vPos1_2 As Int32, vPos2_2 As Int32, vPos3_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicProtivnik59 - 1
            vPos1_2 = vPozicProtivnik59(v1, 0)
            vPos2_2 = vPozicProtivnik59(v1, 1)
            vPos3_2 = vPozicProtivnik59(v1, 2)
            If vPos1 = vPos1_2 And vPos2 = vPos2_2 And vPos3 = vPos3_2 Then Return True
        Next

        Return False
    End Function


    'Мертвые зоны 2-го уровня
    Public Function fCheck_2(ByVal vPos1 As Int32) As Boolean
        ' This fCheck_2 takes one position and tests membership in vPozicProtivnik5. The
        ' three-argument overload further down tests pairs in the 15 tables instead, so the
        ' argument count decides which rule is used.
        Dim vPos_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicProtivnik5 - 1
            vPos_2 = vPozicProtivnik5(v1)
            If vPos1 = vPos_2 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Membership of vPos1 in the one-dimensional vPozicProtivnik2 list, after the board range
    ''' check.
    ''' </summary>
    Public Function fCheck_3(ByVal vPos1 As Int32) As Boolean
        Dim vPos_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicProtivnik2 - 1
            vPos_2 = vPozicProtivnik2(v1)
            If vPos1 = vPos_2 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test as fCheck_3, run on the one-dimensional vPozicIgrok2 list.
    ''' </summary>
    Public Function fCheck_3Igrok(ByVal vPos1 As Int32) As Boolean
        Dim vPos_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicIgrok2 - 1
            vPos_2 = vPozicIgrok2(v1)
            If vPos1 = vPos_2 Then Return True
        Next
        Return False
    End Function

    'Проверяем след кинжала 33-й фишки
    Public Function fCheck_Mass33Dagger(ByVal vPos1 As Int32) As Boolean
        ' Returns True only while Igrok is "+" and vPos1 is in vPozicIgrok33; with any other Igrok
        ' value the table is not read and the answer is False.
        Dim vPos_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        If Igrok = "+" Then
            For v1 = 0 To vNumPozicIgrok33 - 1
                vPos_2 = vPozicIgrok33(v1)
                If vPos1 = vPos_2 Then Return True
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Mirror of fCheck_Mass33Dagger: only while Protivnik is "+" is vPozicProtivnik33 searched for
    ''' vPos1.
    ''' </summary>
    Public Function fCheck_Mass33DaggerProtivnik(ByVal vPos1 As Int32) As Boolean
        Dim vPos_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False

        If Protivnik = "+" Then
            For v1 = 0 To vNumPozicProtivnik33 - 1
                vPos_2 = vPozicProtivnik33(v1)
                If vPos1 = vPos_2 Then Return True
            Next
        End If

        Return False
    End Function

    'Проверяем 4Z
    Public Function fCheck_4Z(ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        ' Tests the ordered pair vPos1, vPos2 against columns 0 and 1 of vPozicProtivnik20, and
        ' both positions must be on the board. Reversed order does not match: a row (8, 9) answers
        ' True for (8, 9) and False for (9, 8).
        Dim v1 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False
        If vPos2 < 0 Or vPos2 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicProtivnik20 - 1
            vPos1_2 = vPozicProtivnik20(v1, 0)
            vPos2_2 = vPozicProtivnik20(v1, 1)
            If vPos1 = vPos1_2 And vPos2 = vPos2_2 Then Return True
        Next
        Return False
    End Function

    'зрывает противниа
    Public Function fCheck_ClosingCagesPlugDagger(ByVal vPos1 As Int32) As Boolean
        ' Membership of vPos1 in the one-dimensional vPozicProtivnik55 list after the board range
        ' check.
        Dim vPos1_2 As Int32
        Dim v1 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False
        For v1 = 0 To vNumPozicProtivnik55 - 1
            vPos1_2 = vPozicProtivnik55(v1)
            If vPos1 = vPos1_2 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same ordered-pair test as fCheck_4Z, over columns 0 and 1 of vPozicIgrok20.
    ''' </summary>
    Public Function fCheck_4ZIgrok(ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        Dim v1 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32

        If vPos1 < 0 Or vPos1 >= (vSizePole2 ^ 2) Then Return False
        If vPos2 < 0 Or vPos2 >= (vSizePole2 ^ 2) Then Return False

        For v1 = 0 To vNumPozicIgrok20 - 1
            vPos1_2 = vPozicIgrok20(v1, 0)
            vPos2_2 = vPozicIgrok20(v1, 1)
            If vPos1 = vPos1_2 And vPos2 = vPos2_2 Then Return True
        Next
        Return False
    End Function

    'Опасные клетки фишки Е для дула 1-го уровня
    Public Function fCheck_FineTuning_Type_C_F4_C_F5_Protivnik(ByVal vPos1 As Int32) As Boolean
        ' Returns True when some vPozicProtivnik26 row coded C_F4 or C_F5 in column 2 has vPos1 in
        ' column 0. There is no range check, so an off-board vPos1 simply finds no row.
        Dim vType1_2 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32
        For vvi = 0 To vNumPozicProtivnik26 - 1
            vType1_2 = vPozicProtivnik26(vvi, 2)
            Select Case vType1_2
                Case C_F4, C_F5
                    vPos2_2 = vPozicProtivnik26(vvi, 1)
                    vPos1_2 = vPozicProtivnik26(vvi, 0)
                    If vPos1 = vPos1_2 Then Return True
                Case Else
            End Select
        Next vvi
        Return False
    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning(ByVal vPos1 As Int32, ByVal vType1 As Int32, ByVal n As Int32) As Boolean
        ' Returns True when a 26 table row has column 2 equal to vType1 and column 0 equal to
        ' vPos1; n = 2 searches vPozicIgrok26 and n = 1 searches vPozicProtivnik26. Unlike
        ' fCheck_FineTuning_Type_C_F4_C_F5_Igrok, the code to match is passed in, so a call with
        ' vType1 = C_F4 covers only part of what that method tests.
        Dim vvType1_2_igr As Int32, vvPos1_2_igr As Int32, vvPos2_2_igr As Int32
        Dim vvType1_2_prot As Int32

        If n = 2 Then
            For vvi = 0 To vNumPozicIgrok26 - 1
                vvType1_2_igr = vPozicIgrok26(vvi, 2)
                If vvType1_2_igr = vType1 Then
                    vvPos1_2_igr = vPozicIgrok26(vvi, 1)
                    vvPos2_2_igr = vPozicIgrok26(vvi, 0)
                    If vPos1 = vvPos2_2_igr Then Return True
                End If
            Next
        End If

        If n = 1 Then
            For vvi = 0 To vNumPozicProtivnik26 - 1
                vvType1_2_prot = vPozicProtivnik26(vvi, 2)
                If vvType1_2_prot = vType1 Then
                    vvPos1_2_igr = vPozicProtivnik26(vvi, 1)
                    vvPos2_2_igr = vPozicProtivnik26(vvi, 0)
                    If vPos1 = vvPos2_2_igr Then Return True
                End If
            Next
        End If

        Return False

    End Function

    'Опасные клетки фишки Е для дула 1-го уровня
    Public Function fCheck_FineTuning_Type_C_F4_C_F5_Igrok(ByVal vPos1 As Int32) As Boolean
        ' Igrok counterpart of fCheck_FineTuning_Type_C_F4_C_F5_Protivnik: a vPozicIgrok26 row
        ' with column 2 of C_F4 or C_F5 and column 0 equal to vPos1 gives True, with no board
        ' range check.
        Dim vType1_2 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32
        For vvi = 0 To vNumPozicIgrok26 - 1
            vType1_2 = vPozicIgrok26(vvi, 2)
            Select Case vType1_2
                Case C_F4, C_F5
                    vPos2_2 = vPozicIgrok26(vvi, 1)
                    vPos1_2 = vPozicIgrok26(vvi, 0)
                    If vPos1 = vPos1_2 Then Return True
                Case Else
            End Select
        Next vvi
        Return False
    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning2(ByVal vPos1 As Int32, ByVal n As Int32) As Boolean
        ' Membership of vPos1 in column 0 of a 47 table, with n = 2 choosing vPozicIgrok47 and n =
        ' 1 choosing vPozicProtivnik47; other n values give False. fNotToLoseAdvantage and
        ' fAdvantage_prize call a method of this name through f2, with n = 2 and n = 1
        ' respectively.
        Dim vvPos_2_igr As Int32
        Dim vvPos_2_prot As Int32
        Dim v1_igr As Int32
        Dim v1_prot As Int32

        If n = 2 Then
            For v1_igr = 0 To vNumPozicIgrok47 - 1
                vvPos_2_igr = vPozicIgrok47(v1_igr, 0)
                If vvPos_2_igr = vPos1 Then Return True
            Next
        End If

        If n = 1 Then
            For v1_prot = 0 To vNumPozicProtivnik47 - 1
                vvPos_2_prot = vPozicProtivnik47(v1_prot, 0)
                If vvPos_2_prot = vPos1 Then Return True
            Next
        End If

        Return False

    End Function

    'Опасные клетки 4-й фишки и т.д.
    Public Function fCheck_4(ByVal vPos1 As Int32, ByVal n As Int32) As Boolean
        ' Same shape as fCheck_FineTuning2 on the 30 tables: n = 2 looks in column 0 of
        ' vPozicIgrok30 and n = 1 in vPozicProtivnik30. No range check is made on vPos1.
        Dim vvPos_2_igr As Int32
        Dim vvPos_2_prot As Int32
        Dim v1_igr As Int32
        Dim v1_prot As Int32

        If n = 2 Then
            For v1_igr = 0 To vNumPozicIgrok30 - 1
                vvPos_2_igr = vPozicIgrok30(v1_igr, 0)
                If vvPos_2_igr = vPos1 Then Return True
            Next
        End If

        If n = 1 Then
            For v1_prot = 0 To vNumPozicProtivnik30 - 1
                vvPos_2_prot = vPozicProtivnik30(v1_prot, 0)
                If vvPos_2_prot = vPos1 Then Return True
            Next
        End If

        Return False

    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning3(ByVal vPos1 As Int32, ByVal n As Int32) As Boolean
        ' Same shape again on the one-dimensional 57 lists, with n = 2 for vPozicIgrok57 and n = 1
        ' for vPozicProtivnik57.
        Dim vvPos_2_igr As Int32
        Dim vvPos_2_prot As Int32
        Dim v1_igr As Int32
        Dim v1_prot As Int32

        If n = 2 Then
            For v1_igr = 0 To vNumPozicIgrok57 - 1
                vvPos_2_igr = vPozicIgrok57(v1_igr)
                If vvPos_2_igr = vPos1 Then Return True
            Next
        End If

        If n = 1 Then
            For v1_prot = 0 To vNumPozicProtivnik57 - 1
                vvPos_2_prot = vPozicProtivnik57(v1_prot)
                If vvPos_2_prot = vPos1 Then Return True
            Next
        End If

        Return False

    End Function


    'Опасные клетки фишки Е для дула 1-го уровня
    Public Function fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre_2(ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        ' Returns True when a vPozicProtivnik26 row coded C_F4 or C_F5 has column 1 equal to vPos1
        ' and column 0 equal to vPos2, and vPozicProtivnik24 also has a row whose column 0 is that
        ' same position. The answer depends only on finding such a 24 row, so the first one ends
        ' the search. The _Centre variant below differs only in requiring column 0 to differ from
        ' vPos2.
        Dim vType2_2 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32
        Dim i1 As Int32, i2 As Int32, i3 As Int32, i4 As Int32
        Dim k2 As Int32, k3 As Int32


        For vvi = 0 To vNumPozicProtivnik26 - 1
            vType2_2 = vPozicProtivnik26(vvi, 2)
            Select Case vType2_2
                Case C_F4, C_F5
                    vPos1_2 = vPozicProtivnik26(vvi, 1)
                    vPos2_2 = vPozicProtivnik26(vvi, 0)

                    If vPos1 = vPos1_2 And vPos2 = vPos2_2 Then
                        For vvj = 0 To vNumPozicProtivnik24 - 1
                            i1 = vPozicProtivnik24(vvj, 0)
                            If i1 = vPos2_2 Then
                                If True Then
                                    i2 = vPozicProtivnik24(vvj, 1)
                                    i3 = vPozicProtivnik24(vvj, 4)
                                    i4 = vPozicProtivnik24(vvj, 5)
                                    k2 = vPozicProtivnik24(vvj, 2)
                                    k3 = vPozicProtivnik24(vvj, 3)
                                    If True Then Return True
                                End If
                            End If
                        Next vvj
                    End If
                Case Else
            End Select
        Next vvi
        Return False
    End Function

    'Опасные клетки фишки Е для дула 1-го уровня
    Public Function fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre(ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        ' Accepts a C_F4 or C_F5 row of vPozicProtivnik26 whose column 1 is vPos1 and whose column
        ' 0 is any position other than vPos2, then needs a vPozicProtivnik24 row keyed by that
        ' column 0. For example, a 26 row (30, 17, C_F4) and a 24 row starting with 30 give True
        ' for (17, 25) but False for (17, 30), which is the case the _Centre_2 variant accepts.
        Dim vType2_2 As Int32
        Dim vPos1_2 As Int32, vPos2_2 As Int32
        Dim i1 As Int32, i2 As Int32, i3 As Int32, i4 As Int32
        Dim k2 As Int32, k3 As Int32


        For vvi = 0 To vNumPozicProtivnik26 - 1
            vType2_2 = vPozicProtivnik26(vvi, 2)
            Select Case vType2_2
                Case C_F4, C_F5
                    vPos1_2 = vPozicProtivnik26(vvi, 1)
                    vPos2_2 = vPozicProtivnik26(vvi, 0)

                    If vPos1 = vPos1_2 And vPos2 <> vPos2_2 Then
                        For vvj = 0 To vNumPozicProtivnik24 - 1
                            i1 = vPozicProtivnik24(vvj, 0)
                            If i1 = vPos2_2 Then
                                If True Then
                                    i2 = vPozicProtivnik24(vvj, 1)
                                    i3 = vPozicProtivnik24(vvj, 4)
                                    i4 = vPozicProtivnik24(vvj, 5)
                                    k2 = vPozicProtivnik24(vvj, 2)
                                    k3 = vPozicProtivnik24(vvj, 3)
                                    If True Then Return True

                                End If
                            End If
                        Next vvj
                    End If
                Case Else
            End Select
        Next vvi
        Return False
    End Function


    'Тонкая настройка
    Public Function fCheck_FineTuning2_3_Protivnik(ByVal vPos As Int32) As Boolean
        ' Returns True when vPos is in column 0 of vPozicProtivnik47 and a vPozicProtivnik24 row
        ' keyed by vPos has none of its columns 1, 4 and 5 reported True by
        ' f2.fAdvantage_prize_4Z. Each 24 row is judged on its own, so one row with three clear
        ' cells is enough even if other rows for vPos fail.
        Dim vvType1_2_prot As Int32
        Dim vvType2_2_prot As Int32
        Dim vvPos_47_prot As Int32
        Dim vvPos1_24_prot As Int32
        Dim vvPos2_24_prot As Int32
        Dim vvPos3_24_prot As Int32

        For vvi = 0 To vNumPozicProtivnik47 - 1
            ' When vPos occurs more than once in the 47 list, the inner scan of the 24 table runs
            ' again for each occurrence with the same outcome, since only vPos is compared.
            vPos1 = vPozicProtivnik47(vvi, 0)
            If vPos = vPos1 Then
                For vvj = 0 To vNumPozicProtivnik24 - 1
                    vvPos_47_prot = vPozicProtivnik24(vvj, 0)
                    If vvPos_47_prot = vPos1 Then
                        If True Then
                            vvPos1_24_prot = vPozicProtivnik24(vvj, 1)
                            vvPos2_24_prot = vPozicProtivnik24(vvj, 4)
                            vvPos3_24_prot = vPozicProtivnik24(vvj, 5)
                            vvType1_2_prot = vPozicProtivnik24(vvj, 2)
                            vvType2_2_prot = vPozicProtivnik24(vvj, 3)
                            If Not f2.fAdvantage_prize_4Z(vvPos1_24_prot) And Not f2.fAdvantage_prize_4Z(vvPos2_24_prot) And Not f2.fAdvantage_prize_4Z(vvPos3_24_prot) Then Return True
                        End If
                    End If
                Next vvj
            End If
        Next vvi
        Return False
    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning2_3_Igrok(ByVal vPos As Int32) As Boolean
        ' Igrok mirror of fCheck_FineTuning2_3_Protivnik: vPos must be in column 0 of
        ' vPozicIgrok47, and some vPozicIgrok24 row keyed by vPos must have columns 1, 4 and 5 all
        ' reported False by f2.fAdvantage_loss.
        Dim vvType1_2_igr As Int32
        Dim vvType2_2_igr As Int32
        Dim vvPos_47_igr As Int32
        Dim vvPos1_24_igr As Int32
        Dim vvPos2_24_igr As Int32
        Dim vvPos3_24_igr As Int32

        For vvi = 0 To vNumPozicIgrok47 - 1
            vPos1 = vPozicIgrok47(vvi, 0)
            If vPos = vPos1 Then
                For vvj = 0 To vNumPozicIgrok24 - 1
                    vvPos_47_igr = vPozicIgrok24(vvj, 0)
                    If vvPos_47_igr = vPos1 Then
                        If True Then
                            vvPos1_24_igr = vPozicIgrok24(vvj, 1)
                            vvPos2_24_igr = vPozicIgrok24(vvj, 4)
                            vvPos3_24_igr = vPozicIgrok24(vvj, 5)
                            vvType1_2_igr = vPozicIgrok24(vvj, 2)
                            vvType2_2_igr = vPozicIgrok24(vvj, 3)
                            If Not f2.fAdvantage_loss(vvPos1_24_igr) And Not f2.fAdvantage_loss(vvPos2_24_igr) And Not f2.fAdvantage_loss(vvPos3_24_igr) Then Return True
                        End If
                    End If
                Next vvj
            End If
        Next vvi
        Return False
    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning_3_Protivnik(ByVal vPos As Int32) As Boolean
        ' Returns True when vPos is column 0 of a vPozicProtivnik26 row coded 1, 2, 4, 12 or 13,
        ' and some vPozicProtivnik24 row keyed by vPos passes two tests. Its columns 2 and 3 must
        ' both differ from the 26 row's column 6. Its cells in columns 1, 4 and 5 must all be
        ' reported False by f2.fAdvantage_prize, called with the 24 row's column 2 as vPosB,
        ' vPosB2 = -1 and vType = 2.
        Dim vvType1_2_prot As Int32
        Dim vvType2_2_prot As Int32
        Dim vvPos_26_prot As Int32
        Dim vvPos1_24_prot As Int32
        Dim vvPos2_24_prot As Int32
        Dim vvPos3_24_prot As Int32

        For vvi = 0 To vNumPozicProtivnik26 - 1
            vvType1_2_prot = vPozicProtivnik26(vvi, 2)
            ' Select Case evaluates vvType1_2_prot once, so reusing that variable for the 24 row's
            ' column 2 inside the case does not change which case runs. On the next vvi it is
            ' reloaded from the 26 table.
            Select Case vvType1_2_prot
                Case 1, 2, 4, 12, 13
                    vPos1 = vPozicProtivnik26(vvi, 0)
                    If vPos = vPos1 Then
                        For vvj = 0 To vNumPozicProtivnik24 - 1
                            vvPos_26_prot = vPozicProtivnik24(vvj, 0)
                            If vvPos_26_prot = vPos1 Then
                                ' A 24 row whose column 2 or column 3 equals the 26 row's column 6
                                ' is skipped. For example, with column 6 = 14, a 24 row (vPos, a,
                                ' 14, 9, b, c) is not judged, while (vPos, a, 8, 9, b, c) is.
                                If vPozicProtivnik24(vvj, 2) <> vPozicProtivnik26(vvi, 6) And vPozicProtivnik24(vvj, 3) <> vPozicProtivnik26(vvi, 6) Then
                                    vvPos1_24_prot = vPozicProtivnik24(vvj, 1)
                                    vvPos2_24_prot = vPozicProtivnik24(vvj, 4)
                                    vvPos3_24_prot = vPozicProtivnik24(vvj, 5)
                                    vvType1_2_prot = vPozicProtivnik24(vvj, 2)
                                    vvType2_2_prot = vPozicProtivnik24(vvj, 3)
                                    If Not f2.fAdvantage_prize(vvPos1_24_prot, vvType1_2_prot, -1, 2) And _
                                        Not f2.fAdvantage_prize(vvPos2_24_prot, vvType1_2_prot, -1, 2) And _
                                        Not f2.fAdvantage_prize(vvPos3_24_prot, vvType1_2_prot, -1, 2) Then Return True
                                End If
                            End If
                        Next vvj
                    End If
                Case Else
            End Select
        Next vvi
        Return False
    End Function

    'Тонкая настройка
    Public Function fCheck_FineTuning_3_Igrok(ByVal vPos As Int32) As Boolean
        ' Igrok mirror of fCheck_FineTuning_3_Protivnik using vPozicIgrok26 and vPozicIgrok24.
        ' Here the three cells must all be approved by f2.fNotToLoseAdvantage with vType 2, rather
        ' than all refused by fAdvantage_prize.
        Dim vvType1_2_igr As Int32
        Dim vvType2_2_igr As Int32
        Dim vvPos_26_igr As Int32
        Dim vvPos1_24_igr As Int32
        Dim vvPos2_24_igr As Int32
        Dim vvPos3_24_igr As Int32

        For vvi = 0 To vNumPozicIgrok26 - 1
            vvType1_2_igr = vPozicIgrok26(vvi, 2)
            Select Case vvType1_2_igr
                Case 1, 2, 4, 12, 13
                    vPos1 = vPozicIgrok26(vvi, 0)
                    If vPos = vPos1 Then
                        For vvj = 0 To vNumPozicIgrok24 - 1
                            vvPos_26_igr = vPozicIgrok24(vvj, 0)
                            If vvPos_26_igr = vPos1 Then
                                If vPozicIgrok24(vvj, 2) <> vPozicIgrok26(vvi, 6) And vPozicIgrok24(vvj, 3) <> vPozicIgrok26(vvi, 6) Then
                                    vvPos1_24_igr = vPozicIgrok24(vvj, 1)
                                    vvPos2_24_igr = vPozicIgrok24(vvj, 4)
                                    vvPos3_24_igr = vPozicIgrok24(vvj, 5)
                                    vvType1_2_igr = vPozicIgrok24(vvj, 2)
                                    vvType2_2_igr = vPozicIgrok24(vvj, 3)
                                    If f2.fNotToLoseAdvantage(vvPos1_24_igr, vvType1_2_igr, -1, 2) And _
                                        f2.fNotToLoseAdvantage(vvPos2_24_igr, vvType1_2_igr, -1, 2) And _
                                        f2.fNotToLoseAdvantage(vvPos3_24_igr, vvType1_2_igr, -1, 2) Then Return True
                                End If
                            End If
                        Next vvj
                    End If
                Case Else
            End Select
        Next vvi
        Return False
    End Function


    ''' <summary>
    ''' Counts vpole2 cells equal to vSymbol in the square of half-width r around vPos1, excluding
    ''' the centre. r 1 covers up to 8 cells and r 2 up to 24, while r 0 gives 0. Cells off the
    ''' board, or reached by wrapping round a side edge, are skipped.
    ''' </summary>
    Public Function fCountSymbolsInRadius(ByVal vPos1 As Int32, ByVal r As Int32, ByVal vSymbol As String) As Int32
        ' vv1 is the running count. The loops cover the (2r + 1)² offsets from −r to r in both
        ' directions and skip only the centre, so a negative r makes both loops empty and returns
        ' 0.
        Dim vv1 As Int32
        Dim v1, v2 As Int32

        vv1 = 0

        For v1 = -1 * r To 1 * r
            For v2 = -1 * r To 1 * r
                If (v1 = 0 And v2 = 0) Then Continue For

                ' vFStep is the linear offset for row step v1 and column step v2; with vSizePole2
                ' = 10, v1 = −1 and v2 = 2 it is −8. The bounds test below uses f.j + v1 and f.i +
                ' v2 as left by f.fRez_N for vPos1, not vvL, because a linear offset alone cannot
                ' tell a real neighbour from one that wraps onto the next row.
                myGlobalData.vFStep = vSizePole2 * v1 + v2
                myGlobalData.vvL = vPos1 + vFStep
                myGlobalData.f.fRez_N(vSizePole2, vPos1)
                ' With z = 1, fZonaPole applies only its range test on the two coordinates, so any
                ' step whose row or column falls outside 0 to vSizePole2 − 1 is skipped. The
                ' side-wrap tests, which need z = 0, are not used here.
                If myGlobalData.f2.fZonaPole(myGlobalData.f.j + v1, myGlobalData.f.i + v2, vFStep, 1, r) Then Continue For
                ' f.fRez_N is called again with vvL so that f.j and f.i index the neighbour cell.
                ' This overwrites the values used for the bounds test, which is why fRez_N is run
                ' on vPos1 again at the top of every step.
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                myGlobalData.s = vpole2(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s = vSymbol Then
                    vv1 += 1
                End If
            Next
        Next

        Return vv1

    End Function

    ''' <summary>
    ''' Same neighbourhood count as fCountSymbolsInRadius, but read from vpole4_1. The two must be
    ''' changed together if the stepping or bounds logic changes.
    ''' </summary>
    Public Function fCountSymbolsInRadius2(ByVal vPos1 As Int32, ByVal r As Int32, ByVal vSymbol As String) As Int32
        Dim vv1 As Int32
        Dim v1, v2 As Int32

        vv1 = 0

        For v1 = -1 * r To 1 * r
            For v2 = -1 * r To 1 * r
                If (v1 = 0 And v2 = 0) Then Continue For

                myGlobalData.vFStep = vSizePole2 * v1 + v2
                myGlobalData.vvL = vPos1 + vFStep
                myGlobalData.f.fRez_N(vSizePole2, vPos1)
                If myGlobalData.f2.fZonaPole(myGlobalData.f.j + v1, myGlobalData.f.i + v2, vFStep, 1, r) Then Continue For
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                myGlobalData.s = vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s = vSymbol Then
                    vv1 += 1
                End If
            Next
        Next

        Return vv1

    End Function

    ''' <summary>
    ''' Returns True when vPosition2 is one of the up to eight cells around vPosition1 that
    ''' fZonaPole3 accepts; both positions must be on the board. For example, with vSizePole2 = 10,
    ''' vPosition1 = 23 and vPosition2 = 34, the step vj = 1, vi = 1 gives vFStep = 11 and vvL = 34,
    ''' so the answer is True unless fZonaPole3 rejects that step.
    ''' </summary>
    Public Function fPosRoundPos(ByVal vPosition1 As Int32, ByVal vPosition2 As Int32) As Boolean
        If vPosition1 < 0 Or vPosition1 >= (vSizePole2 ^ 2) Then Return False
        If vPosition2 < 0 Or vPosition2 >= (vSizePole2 ^ 2) Then Return False

        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then Continue For
                myGlobalData.vFStep = vSizePole2 * vj + vi
                vvL = vPosition1 + vFStep
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                ' fZonaPole3 judges vPosition1 plus one vFStep with z = 1. A rejected step is
                ' skipped even when vvL equals vPosition2, so a cell across a side edge on the
                ' next row never counts as adjacent.
                If myGlobalData.f2.fZonaPole3(vPosition1, vFStep, 1, vSizePole2) Then Continue For
                If vvL = vPosition2 Then Return True
            Next vi
        Next vj
        Return False
    End Function

    'Проверяем клетки 2-го уровня
    Public Function fCheck_2(ByVal vPos1 As Int32, ByVal vPos2 As Int32, ByVal n As Int32) As Boolean
        ' Returns True when one 15 table row contains both vPos1 and vPos2 among columns 0, 1 and
        ' 2, in any order. Here n = 1 searches vPozicIgrok15 and n = 2 searches vPozicProtivnik15.
        ' If vPos1 equals vPos2, a single column holding it satisfies both tests. For example, a
        ' row (4, 9, 15) gives True for (15, 4) and False for (4, 5).
        Dim vPos1_2 As Int32, vPos2_2 As Int32, vPos3_2 As Int32
        Dim v1 As Int32
        Dim v1_2 As Int32, v2_2 As Int32

        If n = 1 Then
            For v1 = 0 To vNumPozicIgrok15 - 1
                vPos1_2 = vPozicIgrok15(v1, 0)
                vPos2_2 = vPozicIgrok15(v1, 1)
                vPos3_2 = vPozicIgrok15(v1, 2)

                ' v1_2 and v2_2 are reset for every row, so a vPos1 found in one row and a vPos2
                ' found in another never combine into True.
                v1_2 = 0
                If v1_2 = 0 Then
                    Select Case vPos1
                        Case vPos1_2, vPos2_2, vPos3_2
                            v1_2 = 1
                    End Select
                End If
                v2_2 = 0
                If v2_2 = 0 Then
                    Select Case vPos2
                        Case vPos1_2, vPos2_2, vPos3_2
                            v2_2 = 1
                    End Select
                End If
                If v1_2 = 1 And v2_2 = 1 Then Return True
            Next v1
        End If

        If n = 2 Then
            For v1 = 0 To vNumPozicProtivnik15 - 1
                vPos1_2 = vPozicProtivnik15(v1, 0)
                vPos2_2 = vPozicProtivnik15(v1, 1)
                vPos3_2 = vPozicProtivnik15(v1, 2)

                v1_2 = 0
                If v1_2 = 0 Then
                    Select Case vPos1
                        Case vPos1_2, vPos2_2, vPos3_2
                            v1_2 = 1
                    End Select
                End If
                v2_2 = 0
                If v2_2 = 0 Then
                    Select Case vPos2
                        Case vPos1_2, vPos2_2, vPos3_2
                            v2_2 = 1
                    End Select
                End If
                If v1_2 = 1 And v2_2 = 1 Then Return True
            Next v1
        End If

        Return False
    End Function


    'Проверяем 3Z
    Public Function fCheck_3Z(ByVal vPos1 As Int32, ByVal vPos2 As Int32, ByVal n As Int32) As Boolean
        ' Same pair-in-one-row test as the three-argument fCheck_2, over the 27 tables: n = 1
        ' searches vPozicIgrok27 and n = 2 searches vPozicProtivnik27.
        Dim vPos1_2 As Int32, vPos2_2 As Int32, vPos3_2 As Int32
        Dim v1 As Int32
        Dim v1_2 As Int32, v2_2 As Int32

        If n = 1 Then
            For v1 = 0 To vNumPozicIgrok27 - 1
                vPos1_2 = vPozicIgrok27(v1, 0)
                vPos2_2 = vPozicIgrok27(v1, 1)
                vPos3_2 = vPozicIgrok27(v1, 2)

                v1_2 = 0
                If v1_2 = 0 Then
                    Select Case vPos1
                        Case vPos1_2, vPos2_2, vPos3_2
                            v1_2 = 1
                    End Select
                End If
                v2_2 = 0
                If v2_2 = 0 Then
                    Select Case vPos2
                        Case vPos1_2, vPos2_2, vPos3_2
                            v2_2 = 1
                    End Select
                End If
                If v1_2 = 1 And v2_2 = 1 Then Return True
            Next v1
        End If

        If n = 2 Then
            For v1 = 0 To vNumPozicProtivnik27 - 1
                vPos1_2 = vPozicProtivnik27(v1, 0)
                vPos2_2 = vPozicProtivnik27(v1, 1)
                vPos3_2 = vPozicProtivnik27(v1, 2)

                v1_2 = 0
                If v1_2 = 0 Then
                    Select Case vPos1
                        Case vPos1_2, vPos2_2, vPos3_2
                            v1_2 = 1
                    End Select
                End If
                v2_2 = 0
                If v2_2 = 0 Then
                    Select Case vPos2
                        Case vPos1_2, vPos2_2, vPos3_2
                            v2_2 = 1
                    End Select
                End If
                If v1_2 = 1 And v2_2 = 1 Then Return True
            Next v1
        End If

        Return False
    End Function

    ''' <summary>
    ''' Generic ordered-pair lookup in the first vNumElInMass rows of any two-column table. A count
    ''' of zero or less returns False without reading vMass.
    ''' </summary>
    Public Function fCheck2PosInMass41(ByRef vMass(,) As Int32, ByVal vNumElInMass As Int32, ByVal vPos1 As Int32, ByVal vPos2 As Int32) As Boolean
        Dim vv1 As Int32
        For vv1 = 0 To vNumElInMass - 1
            If vMass(vv1, 0) = vPos1 And vMass(vv1, 1) = vPos2 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads vpole12 at vPos and returns the cell unless it holds "." or is empty, in which case
    ''' Nothing, the default Char, is returned. There is no range check, so vPos must already be on
    ''' the board.
    ''' </summary>
    Public Function fNumClosedCages(ByVal vPos As Int32) As Char
        myGlobalData.vvL = vPos
        myGlobalData.f.fRez_N(vSizePole2, vvL)
        myGlobalData.s2 = vpole12(myGlobalData.f.j, myGlobalData.f.i)
        If (myGlobalData.s2 <> ".") And (myGlobalData.s2 <> "") Then Return myGlobalData.s2
        Return Nothing
    End Function

    ''' <summary>
    ''' Only n = 2 while Igrok is "0" can refuse a position: then a vpole13 value of 1 gives False
    ''' and anything else gives True. Every other n or Igrok value gives True, and an off-board vPos
    ''' returns Nothing, which a Boolean function turns into False.
    ''' </summary>
    Public Function fCourseIsPossible(ByVal vPos As Int32, ByVal n As Int32) As Boolean
        Dim a As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return Nothing

        If n = 2 Then
            If myGlobalData.Igrok = "0" Then
                vvL = vPos
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                a = vpole13(myGlobalData.f.j, myGlobalData.f.i)
                If a = 1 Then
                    fCourseIsPossible = False
                Else
                    fCourseIsPossible = True
                End If
            Else
                fCourseIsPossible = True
            End If
        Else
            fCourseIsPossible = True
        End If
    End Function

    'Проверяем может ли Карета пройти по этой клетке
    Public Function fCourseIsResolved_2(ByVal vPos As Int32, ByVal n As Int32) As Boolean

        ' Refuses a position marked "R". With n = 2 while Igrok is "+", the vpole10 cell is
        ' checked; with n = 1 while Protivnik is "+" or "0", the vpole11 cell is checked. In every
        ' other case the answer is True, and an off-board vPos yields Nothing, that is False.
        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return Nothing

        If n = 2 Then
            If myGlobalData.Igrok = "+" Then
                vvL = vPos
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                s2 = vpole10(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s2 = "R" Then
                    fCourseIsResolved_2 = False
                    Exit Function
                End If
            End If
        End If

        If n = 1 Then
            If myGlobalData.Protivnik = "+" Or myGlobalData.Protivnik = "0" Then
                vvL = vPos
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s2 = "R" Then
                    fCourseIsResolved_2 = False
                    Exit Function
                End If
            End If
        End If

        fCourseIsResolved_2 = True
    End Function

    ''' <summary>
    ''' Returns True when a 49 table row keyed by vPos in column 0 shares none of its columns 1 to 4
    ''' with the five given positions vPos2_2 to vPos6_2; all twenty comparisons must be unequal. n
    ''' = 2 searches vPozicIgrok49 and n = 1 searches vPozicProtivnik49. For example, with vPos = 7
    ''' and the five positions 2 to 6, a row (7, 8, 9, 10, 11) answers True. A row (7, 8, 3, 10, 11)
    ''' does not, and the search moves on to other rows keyed by 7.
    ''' </summary>
    Public Function fCheck_5Z(ByVal vPos As Int32, ByVal n As Int32, ByVal vPos2_2 As Int32, ByVal vPos3_2 As Int32, ByVal vPos4_2 As Int32, ByVal vPos5_2 As Int32, ByVal vPos6_2 As Int32) As Boolean
        Dim v1 As Int32
        Dim v49_1 As Int32, v49_2 As Int32, v49_3 As Int32, v49_4 As Int32, v49_5 As Int32

        If n = 2 Then
            For v1 = 0 To vNumPozicIgrok49 - 1
                v49_1 = vPozicIgrok49(v1, 0)
                If v49_1 = vPos Then
                    v49_2 = vPozicIgrok49(v1, 1)
                    v49_3 = vPozicIgrok49(v1, 2)
                    v49_4 = vPozicIgrok49(v1, 3)
                    v49_5 = vPozicIgrok49(v1, 4)

                    If (Not (v49_2 = vPos2_2) And _
                        Not (v49_2 = vPos3_2) And _
                        Not (v49_2 = vPos4_2) And _
                        Not (v49_2 = vPos5_2) And _
                        Not (v49_2 = vPos6_2) And _
                        Not (v49_3 = vPos2_2) And _
                        Not (v49_3 = vPos3_2) And _
                        Not (v49_3 = vPos4_2) And _
                        Not (v49_3 = vPos5_2) And _
                        Not (v49_3 = vPos6_2) And _
                        Not (v49_4 = vPos2_2) And _
                        Not (v49_4 = vPos3_2) And _
                        Not (v49_4 = vPos4_2) And _
                        Not (v49_4 = vPos5_2) And _
                        Not (v49_4 = vPos6_2) And _
                        Not (v49_5 = vPos2_2) And _
                        Not (v49_5 = vPos3_2) And _
                        Not (v49_5 = vPos4_2) And _
                        Not (v49_5 = vPos5_2) And _
                        Not (v49_5 = vPos6_2) _
                        ) Then
                        Return True
                    End If
                End If
            Next v1
        End If

        If n = 1 Then
            For v1 = 0 To vNumPozicProtivnik49 - 1
                v49_1 = vPozicProtivnik49(v1, 0)
                If v49_1 = vPos Then
                    v49_2 = vPozicProtivnik49(v1, 1)
                    v49_3 = vPozicProtivnik49(v1, 2)
                    v49_4 = vPozicProtivnik49(v1, 3)
                    v49_5 = vPozicProtivnik49(v1, 4)

                    If (Not (v49_2 = vPos2_2) And _
                        Not (v49_2 = vPos3_2) And _
                        Not (v49_2 = vPos4_2) And _
                        Not (v49_2 = vPos5_2) And _
                        Not (v49_2 = vPos6_2) And _
                        Not (v49_3 = vPos2_2) And _
                        Not (v49_3 = vPos3_2) And _
                        Not (v49_3 = vPos4_2) And _
                        Not (v49_3 = vPos5_2) And _
                        Not (v49_3 = vPos6_2) And _
                        Not (v49_4 = vPos2_2) And _
                        Not (v49_4 = vPos3_2) And _
                        Not (v49_4 = vPos4_2) And _
                        Not (v49_4 = vPos5_2) And _
                        Not (v49_4 = vPos6_2) And _
                        Not (v49_5 = vPos2_2) And _
                        Not (v49_5 = vPos3_2) And _
                        Not (v49_5 = vPos4_2) And _
                        Not (v49_5 = vPos5_2) And _
                        Not (v49_5 = vPos6_2) _
                        ) Then
                        Return True
                    End If
                End If
            Next v1
        End If

        Return False
    End Function

    'Проверяем 5Z
    Public Function fCheck_5Z_2(ByVal vPos As Int32, ByVal vPos2_2 As Int32, ByVal vPos3_2 As Int32, ByVal vPos4_2 As Int32, ByVal vPos5_2 As Int32, ByVal vPos6_2 As Int32) As Boolean
        ' Same twenty-way disjointness test as fCheck_5Z, on the single table myGlobal2.vPozic5Z
        ' with no n argument. Any row keyed by vPos whose columns 1 to 4 avoid all five given
        ' positions gives True.
        Dim v1 As Int32
        Dim v5Z_1 As Int32, v5Z_2 As Int32, v5Z_3 As Int32, v5Z_4 As Int32, v5Z_5 As Int32
        For v1 = 0 To myGlobal2.vNumPozic5Z - 1
            v5Z_1 = myGlobal2.vPozic5Z(v1, 0)
            If v5Z_1 = vPos Then
                v5Z_2 = myGlobal2.vPozic5Z(v1, 1)
                v5Z_3 = myGlobal2.vPozic5Z(v1, 2)
                v5Z_4 = myGlobal2.vPozic5Z(v1, 3)
                v5Z_5 = myGlobal2.vPozic5Z(v1, 4)

                If (Not (v5Z_2 = vPos2_2) And _
                    Not (v5Z_2 = vPos3_2) And _
                    Not (v5Z_2 = vPos4_2) And _
                    Not (v5Z_2 = vPos5_2) And _
                    Not (v5Z_2 = vPos6_2) And _
                    Not (v5Z_3 = vPos2_2) And _
                    Not (v5Z_3 = vPos3_2) And _
                    Not (v5Z_3 = vPos4_2) And _
                    Not (v5Z_3 = vPos5_2) And _
                    Not (v5Z_3 = vPos6_2) And _
                    Not (v5Z_4 = vPos2_2) And _
                    Not (v5Z_4 = vPos3_2) And _
                    Not (v5Z_4 = vPos4_2) And _
                    Not (v5Z_4 = vPos5_2) And _
                    Not (v5Z_4 = vPos6_2) And _
                    Not (v5Z_5 = vPos2_2) And _
                    Not (v5Z_5 = vPos3_2) And _
                    Not (v5Z_5 = vPos4_2) And _
                    Not (v5Z_5 = vPos5_2) And _
                    Not (v5Z_5 = vPos6_2) _
                    ) Then
                    Return True
                End If
            End If
        Next v1

        Return False

    End Function

    ''' <summary>
    ''' Extends fCourseIsResolved_2: after the same "R" checks on vpole10 or vpole11, a position
    ''' listed in column 0 of the 41 table for the same n is refused. The 41 scan runs whatever
    ''' Igrok or Protivnik holds, with n = 2 using vPozicIgrok41 and n = 1 using vPozicProtivnik41.
    ''' Any other n, or a position that passes, gives True, and an off-board position gives Nothing,
    ''' that is False.
    ''' </summary>
    Public Function fCourseIsResolved(ByVal vPos As Int32, ByVal n As Int32) As Boolean
        Dim v41_1 As Int32
        Dim v1 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return Nothing

        If n = 2 Then
            If myGlobalData.Igrok = "+" Then
                vvL = vPos
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                s2 = vpole10(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s2 = "R" Then
                    fCourseIsResolved = False
                    Exit Function
                End If
            End If

            For v1 = 0 To vNumPozicIgrok41 - 1
                v41_1 = myGlobalData.vPozicIgrok41(v1, 0)
                If v41_1 = vPos Then
                    fCourseIsResolved = False
                    Exit Function
                End If
            Next

        End If

        If n = 1 Then
            If myGlobalData.Protivnik = "+" Or myGlobalData.Protivnik = "0" Then
                vvL = vPos
                myGlobalData.f.fRez_N(vSizePole2, vvL)
                myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
                If myGlobalData.s2 = "R" Then
                    fCourseIsResolved = False
                    Exit Function
                End If
            End If
            For v1 = 0 To vNumPozicProtivnik41 - 1
                v41_1 = myGlobalData.vPozicProtivnik41(v1, 0)
                If v41_1 = vPos Then
                    fCourseIsResolved = False
                    Exit Function
                End If
            Next

        End If

        fCourseIsResolved = True

    End Function

    ''' <summary>
    ''' Returns True when the pair (v3, vvL) is a row of the 38 table, with n = 2 choosing
    ''' vPozicIgrok38 and n = 1 choosing vPozicProtivnik38. The parameter vvL hides the shared vvL
    ''' inside this method, so this method neither reads nor changes that field.
    ''' </summary>
    Public Function fCheck_ClosedCages_FineTuning(ByVal v3 As Int32, ByVal vvL As Int32, ByVal n As Int32) As Boolean
        Dim v38_1 As Int32, v38_2 As Int32
        Dim v1 As Int32

        If n = 2 Then
            For v1 = 0 To vNumPozicIgrok38 - 1
                v38_1 = vPozicIgrok38(v1, 0)

                If v38_1 = v3 Then
                    v38_2 = vPozicIgrok38(v1, 1)
                    If v38_2 = vvL Then Return True
                End If
            Next
        End If

        If n = 1 Then
            For v1 = 0 To vNumPozicProtivnik38 - 1
                v38_1 = vPozicProtivnik38(v1, 0)

                If v38_1 = v3 Then
                    v38_2 = vPozicProtivnik38(v1, 1)
                    If v38_2 = vvL Then Return True
                End If
            Next
        End If

        Return False
    End Function

    'Проверяем 3Z
    Public Function fCheck_3Z_Protivnik(ByVal vPos As Int32) As Boolean
        ' Membership of vPos in column 0 of vPozicProtivnik27. Unlike fCheck_3Z, only one position
        ' is needed and columns 1 and 2 are ignored.
        Dim v27_1 As Int32
        Dim v1 As Int32

        For v1 = 0 To vNumPozicProtivnik27 - 1
            v27_1 = vPozicProtivnik27(v1, 0)
            If v27_1 = vPos Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Same single-position test as fCheck_3Z_Protivnik, run on column 0 of vPozicIgrok27.
    ''' </summary>
    Public Function fCheck_3Z_Igrok(ByVal vPos As Int32) As Boolean
        Dim v27_1 As Int32
        Dim v1 As Int32

        For v1 = 0 To vNumPozicIgrok27 - 1
            v27_1 = vPozicIgrok27(v1, 0)
            If v27_1 = vPos Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True when vPos passes every applicable rule and False on the first rule it breaks.
    ''' The Protivnik tables supply the rules, and vType switches whole groups of them off or on.
    ''' vPosB and vPosB2 act as exemptions: a 24 row naming vPosB in column 2 or 3 is ignored, and
    ''' several rules accept a row that names vPosB2. Because the checks run in a fixed order, an
    ''' early return hides the later checks. fAdvantage_prize mirrors this on the Igrok tables with
    ''' the meanings of True and False exchanged.
    ''' </summary>
    Public Function fNotToLoseAdvantage(ByVal vPos As Int32, Optional ByVal vPosB As Int32 = -1, Optional ByVal vPosB2 As Int32 = -1, Optional ByVal vType As Int32 = 0) As Boolean
        Dim v41_1 As Int32
        Dim v1 As Int32, v2_ As Int32
        Dim v20_1 As Int32, v20_2 As Int32, v22_1 As Int32
        Dim v40_1 As Int32, v29_1 As Int32, v56_1 As Int32, v28_1 As Int32
        Dim v24_1 As Int32, v24_2 As Int32, v24_3 As Int32, v24_4 As Int32
        Dim v52_1 As Int32, v52_2 As Int32, v52_3 As Int32
        Dim v26_1 As Int32, v26_2 As Int32
        Dim v11_1 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return Nothing

        ' While Igrok is "0", a vpole13 value of 1 refuses vPos at once. After that, a vpole11 "R"
        ' accepts it at once and skips every table rule below. The order of these two tests
        ' decides the case where both marks are present.
        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            v41_1 = vpole13(myGlobalData.f.j, myGlobalData.f.i)
            If v41_1 = 1 Then
                fNotToLoseAdvantage = False
                Exit Function
            End If
        End If

        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
            If myGlobalData.s2 = "R" Then
                fNotToLoseAdvantage = True : Exit Function
            End If
        End If

        ' A vpole10 "R" refuses vPos whatever Igrok holds. This test runs after the vpole11
        ' acceptance, so under Igrok = "0" a cell marked "R" in both grids is accepted.
        vvL = vPos
        myGlobalData.f.fRez_N(vSizePole2, vvL)
        myGlobalData.s2 = vpole10(myGlobalData.f.j, myGlobalData.f.i)
        If myGlobalData.s2 = "R" Then
            fNotToLoseAdvantage = False
            Exit Function
        End If

        ' vType 5 skips the whole 20, 40, 29, 56, 28 and 24 group. This keeps the call from
        ' fAdvantage_prize with vType 5 from calling back into fAdvantage_prize, so the two
        ' methods recurse at most one level through this path.
        If vType <> 5 Then
            For v1 = 0 To vNumPozicProtivnik20 - 1
                v20_1 = vPozicProtivnik20(v1, 0)
                ' For each 20 row keyed by vPos, the cell in column 1 is checked. With vType 6 it
                ' must be reported True by fAdvantage_prize with vType 2; otherwise
                ' f2.fCheck_FineTuning2 with n = 2 must report it. A cell that fails is still
                ' tolerated when it equals vPosB2. For example, with the default vPosB2 of -1, a
                ' row (vPos, 31) whose 31 fails the check refuses vPos.
                If v20_1 = vPos Then
                    v22_1 = vPozicProtivnik20(v1, 1)

                    If vType = 6 Then
                        If Not fAdvantage_prize(v22_1, -1, -1, 2) Then
                            If v22_1 <> vPosB2 Then
                                fNotToLoseAdvantage = False
                                Exit Function
                            End If
                        End If

                    Else
                        If Not f2.fCheck_FineTuning2(v22_1, 2) Then
                            If v22_1 <> vPosB2 Then
                                fNotToLoseAdvantage = False
                                Exit Function
                            End If
                        End If
                    End If

                End If
            Next v1

            ' Any listing of vPos in column 0 of the 40 table, in column 0 of the 29 table unless
            ' vType is 8, in the 56 list, or in columns 4, 5 or 6 of a 28 row refuses it outright,
            ' with no exemption from vPosB or vPosB2.
            For v1 = 0 To vNumPozicProtivnik40 - 1
                v40_1 = vPozicProtivnik40(v1, 0)
                If v40_1 = vPos Then
                    fNotToLoseAdvantage = False
                    Exit Function
                End If
            Next v1

            If vType <> 8 Then
                For v1 = 0 To vNumPozicProtivnik29 - 1
                    v29_1 = vPozicProtivnik29(v1, 0)
                    If v29_1 = vPos Then
                        fNotToLoseAdvantage = False
                        Exit Function
                    End If
                Next v1
            End If

            For v1 = 0 To vNumPozicProtivnik56 - 1
                v56_1 = vPozicProtivnik56(v1)
                If v56_1 = vPos Then
                    fNotToLoseAdvantage = False
                    Exit Function
                End If
            Next v1

            For v1 = 0 To vNumPozicProtivnik28 - 1
                v28_1 = vPozicProtivnik28(v1, 4)
                If v28_1 = vPos Then
                    fNotToLoseAdvantage = False
                    Exit Function
                End If
                v28_1 = vPozicProtivnik28(v1, 5)
                If v28_1 = vPos Then
                    fNotToLoseAdvantage = False
                    Exit Function
                End If
                v28_1 = vPozicProtivnik28(v1, 6)
                If v28_1 = vPos Then
                    fNotToLoseAdvantage = False
                    Exit Function
                End If
            Next v1

            ' vType 7 skips the 24 rule. For each 24 row keyed by vPos, the row is let through
            ' when a 52 row keyed by the same position lists the 24 row's column 1 in its column 1
            ' or 2, or when the 24 row names vPosB in column 2 or 3. Otherwise vPos is refused
            ' unless vPosB2 is one of the row's cells in columns 1, 4 and 5.
            If vType <> 7 Then
                For v1 = 0 To vNumPozicProtivnik24 - 1
                    v24_1 = vPozicProtivnik24(v1, 0)
                    If v24_1 = vPos Then
                        v24_2 = vPozicProtivnik24(v1, 1)
                        v24_3 = vPozicProtivnik24(v1, 0)
                        For v2_ = 0 To vNumPozicProtivnik52 - 1
                            v52_1 = vPozicProtivnik52(v2_, 0)
                            If v52_1 = v24_3 Then
                                v52_2 = vPozicProtivnik52(v2_, 1)
                                v52_3 = vPozicProtivnik52(v2_, 2)

                                If v24_2 = v52_2 Or v24_2 = v52_3 Then
                                    ' The jump to maz4567 leaves both the 52 scan and the
                                    ' remaining tests for this 24 row, continuing with the next 24
                                    ' row. It relies on the label sitting at the end of the If
                                    ' body inside the outer loop.
                                    GoTo maz4567
                                End If

                            End If
                        Next
                        ' Example with vPosB = 6 and vPosB2 = -1, assuming no 52 row lets the rows
                        ' through. A 24 row (vPos, 20, 6, 3, 21, 22) is exempt through column 2. A
                        ' row (vPos, 20, 5, 3, 21, 22) refuses vPos, because -1 matches none of
                        ' 20, 21 and 22.
                        If vPozicProtivnik24(v1, 2) = vPosB Or _
                            vPozicProtivnik24(v1, 3) = vPosB Then

                        Else
                            If vPozicProtivnik24(v1, 1) <> vPosB2 And _
                             vPozicProtivnik24(v1, 4) <> vPosB2 And _
                             vPozicProtivnik24(v1, 5) <> vPosB2 Then
                                fNotToLoseAdvantage = False
                                Exit Function
                            End If
                        End If
maz4567:
                    End If
                Next v1

            End If

        End If

        ' The 26 rules run for vType 0, 1, 8 and 9 and judge each row keyed by vPos by its
        ' column-2 code, tested in this order. Codes 1 and 3 are ignored for vType 1 and 9, and
        ' for vType 0 and 8 they need vPosB2 to be one of columns 3, 4 and 5. Code 5 needs vPosB2
        ' equal to column 3, and codes C_F4 and C_F5 need a non-negative vPosB2 equal to column 6.
        ' Code 10 is accepted for vType 9, and any other code refuses vPos.
        If vType = 0 Or vType = 1 Or vType = 8 Or vType = 9 Then
            For v1 = 0 To vNumPozicProtivnik26 - 1
                v26_1 = vPozicProtivnik26(v1, 0)
                If v26_1 = vPos Then
                    v26_2 = vPozicProtivnik26(v1, 2)
                    If (vType = 1 Or vType = 9) And (v26_2 = 1 Or v26_2 = 3) Then

                    Else
                        If v26_2 = 1 Or v26_2 = 3 Then ' Guard
                            v24_2 = vPozicProtivnik26(v1, 3)
                            v24_3 = vPozicProtivnik26(v1, 4)
                            v24_4 = vPozicProtivnik26(v1, 5)
                            ' A negative vPosB2, including the default -1, refuses vPos as soon as
                            ' a row coded 1 or 3 is reached here, because no cell can match it.
                            If vPosB2 >= 0 Then
                                v24_1 = vPosB2
                                If v24_1 = v24_2 Or v24_1 = v24_3 Or v24_1 = v24_4 Then
                                Else
                                    fNotToLoseAdvantage = False
                                    Exit Function
                                End If
                            Else
                                fNotToLoseAdvantage = False
                                Exit Function
                            End If
                        Else
                            If v26_2 = 5 Then
                                v24_2 = vPozicProtivnik26(v1, 3)
                                ' For code 5 there is no non-negative test on vPosB2, so a column
                                ' 3 holding -1 matches the default vPosB2 of -1 and lets the row
                                ' pass.
                                If vPosB2 = v24_2 Then
                                Else
                                    fNotToLoseAdvantage = False
                                    Exit Function
                                End If
                            Else
                                v20_2 = vPozicProtivnik26(v1, 6)
                                If v26_2 = C_F4 Or v26_2 = C_F5 Then ' Scorps
                                    If vPosB2 >= 0 Then
                                        v24_1 = vPosB2
                                        If v24_1 = v20_2 Then
                                        Else
                                            fNotToLoseAdvantage = False
                                            Exit Function
                                        End If
                                    Else
                                        fNotToLoseAdvantage = False
                                        Exit Function
                                    End If
                                Else
                                    If vType = 9 And v26_2 = 10 Then
                                        v41_1 = v41_1
                                    Else
                                        fNotToLoseAdvantage = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next v1
        End If

        ' For vType 4 and 5, every 26 row keyed by vPos must carry the same column 1. The first
        ' row's column 1 is kept in v11_1, and a different value in a later row refuses vPos, so
        ' rows (vPos, 9, …) and (vPos, 12, …) give False. A column 1 of -1 cannot be told apart
        ' from the empty marker, so the next row's value is then taken as the reference.
        If vType = 4 Or vType = 5 Then
            v11_1 = -1
            For v1 = 0 To vNumPozicProtivnik26 - 1
                v26_1 = vPozicProtivnik26(v1, 0)
                If v26_1 = vPos Then
                    v26_2 = vPozicProtivnik26(v1, 2)
                    If v11_1 = -1 Then
                        v11_1 = vPozicProtivnik26(v1, 1)
                    Else
                        If v11_1 <> vPozicProtivnik26(v1, 1) Then
                            fNotToLoseAdvantage = False
                            Exit Function
                        End If
                    End If
                End If
            Next v1

        End If

        ' Reached only when no rule refused vPos and no early acceptance happened.
        Return True
    End Function

    ''' <summary>
    ''' Mirror of fNotToLoseAdvantage over the Igrok tables. True here means some rule was hit, so
    ''' the early refusals there become early True returns, and the answer when nothing matches is
    ''' False. The same vType switches and vPosB and vPosB2 exemptions apply, with the differences
    ''' noted below.
    ''' </summary>
    Public Function fAdvantage_prize(ByVal vPos As Int32, Optional ByVal vPosB As Int32 = -1, Optional ByVal vPosB2 As Int32 = -1, Optional ByVal vType As Int32 = 0) As Boolean
        Dim v41_1 As Int32
        Dim v1 As Int32, v2_ As Int32
        Dim v20_1 As Int32, v20_2 As Int32, v22_1 As Int32
        Dim v40_1 As Int32, v29_1 As Int32, v56_1 As Int32
        Dim v24_1 As Int32, v24_2 As Int32, v24_3 As Int32, v24_4 As Int32
        Dim v52_1 As Int32, v52_2 As Int32, v52_3 As Int32
        Dim v11_1 As Int32
        Dim v26_2 As Int32
        Dim v28_1 As Int32
        Dim v26_1 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return Nothing

        ' While Igrok is "0", a vpole13 value of 1 or a vpole11 "R" each return True at once. A
        ' vpole10 "R" then returns False, which stops every table rule from applying to that cell.
        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            v41_1 = vpole13(myGlobalData.f.j, myGlobalData.f.i)
            If v41_1 = 1 Then
                fAdvantage_prize = True
                Exit Function
            End If
        End If

        If myGlobalData.Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
            If myGlobalData.s2 = "R" Then
                fAdvantage_prize = True
                Exit Function
            End If
        End If

        vvL = vPos
        myGlobalData.f.fRez_N(vSizePole2, vvL)
        myGlobalData.s2 = vpole10(myGlobalData.f.j, myGlobalData.f.i)
        If myGlobalData.s2 = "R" Then
            fAdvantage_prize = False
            Exit Function
        End If


        If vType <> 5 Then
            For v1 = 0 To vNumPozicIgrok20 - 1
                v20_1 = vPozicIgrok20(v1, 0)
                If v20_1 = vPos Then
                    v22_1 = vPozicIgrok20(v1, 1)

                    ' With vType 6, the column-1 cell of a 20 row is first put to
                    ' fNotToLoseAdvantage with vType 5, and a refusal returns True. A cell that
                    ' passes still returns True unless it equals vPosB2, so with the default
                    ' vPosB2 of -1 any 20 row keyed by vPos ends the search with True. Other vType
                    ' values use f2.fCheck_FineTuning2 with n = 1 and the usual vPosB2 exemption.
                    If vType = 6 Then
                        If Not fNotToLoseAdvantage(v22_1, -1, -1, 5) Then fAdvantage_prize = True : Exit Function
                        If v22_1 <> vPosB2 Then fAdvantage_prize = True : Exit Function
                    Else

                        If Not f2.fCheck_FineTuning2(v22_1, 1) Then
                            If v22_1 <> vPosB2 Then
                                fAdvantage_prize = True
                                Exit Function
                            End If
                        End If

                    End If
                End If
            Next v1

            ' Listings in column 0 of 40, in column 0 of 29 unless vType is 8, in the 56 list, or
            ' in columns 4 to 6 of a 28 row return True at once, matching the refusals in
            ' fNotToLoseAdvantage.
            For v1 = 0 To vNumPozicIgrok40 - 1
                v40_1 = vPozicIgrok40(v1, 0)
                If v40_1 = vPos Then
                    fAdvantage_prize = True
                    Exit Function
                End If
            Next v1

            If vType <> 8 Then
                For v1 = 0 To vNumPozicIgrok29 - 1
                    v29_1 = vPozicIgrok29(v1, 0)
                    If v29_1 = vPos Then
                        fAdvantage_prize = True
                        Exit Function
                    End If
                Next v1
            End If

            For v1 = 0 To vNumPozicIgrok56 - 1
                v56_1 = vPozicIgrok56(v1)
                If v56_1 = vPos Then
                    fAdvantage_prize = True
                    Exit Function
                End If
            Next v1

            For v1 = 0 To vNumPozicIgrok28 - 1
                v28_1 = vPozicIgrok28(v1, 4)
                If v28_1 = vPos Then
                    fAdvantage_prize = True
                    Exit Function
                End If
                v28_1 = vPozicIgrok28(v1, 5)
                If v28_1 = vPos Then
                    fAdvantage_prize = True
                    Exit Function
                End If
                v28_1 = vPozicIgrok28(v1, 6)
                If v28_1 = vPos Then
                    fAdvantage_prize = True
                    Exit Function
                End If
            Next v1

            ' The 24 rule mirrors fNotToLoseAdvantage. A 24 row is let through when a 52 row keyed
            ' by vPos lists its column 1, or when it names vPosB in column 2 or 3. Otherwise it
            ' returns True unless vPosB2 is one of its cells in columns 1, 4 and 5.
            If vType <> 7 Then
                For v1 = 0 To vNumPozicIgrok24 - 1
                    v24_1 = vPozicIgrok24(v1, 0)
                    If v24_1 = vPos Then
                        v24_2 = vPozicIgrok24(v1, 1)
                        v24_3 = vPozicIgrok24(v1, 0)
                        For v2_ = 0 To vNumPozicIgrok52 - 1
                            v52_1 = vPozicIgrok52(v2_, 0)
                            If v52_1 = v24_3 Then
                                v52_2 = vPozicIgrok52(v2_, 1)
                                v52_3 = vPozicIgrok52(v2_, 2)

                                If v24_2 = v52_2 Or v24_2 = v52_3 Then
                                    GoTo maz4567
                                End If

                            End If
                        Next
                        If vPozicIgrok24(v1, 2) = vPosB Or _
                            vPozicIgrok24(v1, 3) = vPosB Then

                        Else
                            If vPozicIgrok24(v1, 1) <> vPosB2 And _
                             vPozicIgrok24(v1, 4) <> vPosB2 And _
                             vPozicIgrok24(v1, 5) <> vPosB2 Then
                                fAdvantage_prize = True
                                Exit Function
                            End If
                        End If
maz4567:
                    End If
                Next v1

            End If
        End If

        ' The 26 rules mirror those of fNotToLoseAdvantage, but with no separate branch for code
        ' 5. A row with that code goes to the C_F4/C_F5 test and, failing that, returns True
        ' unless vType is 9 with code 10.
        If vType = 0 Or vType = 1 Or vType = 8 Or vType = 9 Then
            For v1 = 0 To vNumPozicIgrok26 - 1
                v26_1 = vPozicIgrok26(v1, 0)
                If v26_1 = vPos Then
                    v26_2 = vPozicIgrok26(v1, 2)
                    If (vType = 1 Or vType = 9) And (v26_2 = 1 Or v26_2 = 3) Then

                    Else
                        If v26_2 = 1 Or v26_2 = 3 Then ' Guard
                            v24_2 = vPozicIgrok26(v1, 3)
                            v24_3 = vPozicIgrok26(v1, 4)
                            v24_4 = vPozicIgrok26(v1, 5)
                            If vPosB2 >= 0 Then
                                v24_1 = vPosB2
                                If v24_1 = v24_2 Or v24_1 = v24_3 Or v24_1 = v24_4 Then
                                Else
                                    fAdvantage_prize = True
                                    Exit Function
                                End If
                            Else
                                fAdvantage_prize = True
                                Exit Function
                            End If
                        Else
                            v20_2 = vPozicIgrok26(v1, 6)
                            If v26_2 = C_F4 Or v26_2 = C_F5 Then ' Scorps
                                If vPosB2 >= 0 Then
                                    v24_1 = vPosB2
                                    If v24_1 = v20_2 Then
                                    Else
                                        fAdvantage_prize = True
                                        Exit Function
                                    End If
                                Else
                                    fAdvantage_prize = True
                                    Exit Function
                                End If
                            Else
                                If vType = 9 And v26_2 = 10 Then
                                Else
                                    fAdvantage_prize = True
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            Next v1
        End If

        ' For vType 4 and 5, 26 rows keyed by vPos with differing column-1 values return True, the
        ' mirror of the refusal in fNotToLoseAdvantage.
        If vType = 4 Or vType = 5 Then
            v11_1 = -1
            For v1 = 0 To vNumPozicIgrok26 - 1
                v26_1 = vPozicIgrok26(v1, 0)
                If v26_1 = vPos Then
                    v26_2 = vPozicIgrok26(v1, 2)
                    If v11_1 = -1 Then
                        v11_1 = vPozicIgrok26(v1, 1)
                    Else
                        If v11_1 <> vPozicIgrok26(v1, 1) Then
                            fAdvantage_prize = True
                            Exit Function
                        End If
                    End If
                End If
            Next v1
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns True when some 24 row keyed by vPos has all three cells in columns 1, 4 and 5
    ''' acceptable, judging each with the row's column 2 as vPosB, vPosB2 = -1 and vType 2. n = 2
    ''' uses vPozicIgrok24 and needs f2.fNotToLoseAdvantage to approve each cell. n = 1 uses
    ''' vPozicProtivnik24 and needs f2.fAdvantage_prize to refuse each cell.
    ''' </summary>
    Public Function fAccessoryPosMass24(ByVal vPos As Int32, ByVal n As Int32) As Boolean
        Dim v24_1, v24_2, v24_3, v24_4 As Int32
        Dim v24_5 As Int32, v24_6 As Int32
        Dim v1 As Int32


        If n = 2 Then
            For v1 = 0 To vNumPozicIgrok24 - 1
                v24_1 = vPozicIgrok24(v1, 0)
                If vPos = v24_1 Then
                    v24_2 = vPozicIgrok24(v1, 1)
                    v24_3 = vPozicIgrok24(v1, 4)
                    v24_4 = vPozicIgrok24(v1, 5)
                    v24_5 = vPozicIgrok24(v1, 2)
                    v24_6 = vPozicIgrok24(v1, 3)
                    ' All three calls run even after one fails, because And in Visual Basic does
                    ' not short-circuit. Each call may rewrite the shared vvL and s2.
                    If f2.fNotToLoseAdvantage(v24_2, v24_5, -1, 2) And _
                        f2.fNotToLoseAdvantage(v24_3, v24_5, -1, 2) And _
                        f2.fNotToLoseAdvantage(v24_4, v24_5, -1, 2) _
                      Then
                        Return True
                    End If
                End If
            Next v1
        End If

        If n = 1 Then
            For v1 = 0 To vNumPozicProtivnik24 - 1
                v24_1 = vPozicProtivnik24(v1, 0)
                If vPos = v24_1 Then
                    v24_2 = vPozicProtivnik24(v1, 1)
                    v24_3 = vPozicProtivnik24(v1, 4)
                    v24_4 = vPozicProtivnik24(v1, 5)
                    v24_5 = vPozicProtivnik24(v1, 2)
                    v24_6 = vPozicProtivnik24(v1, 3)
                    If Not f2.fAdvantage_prize(v24_2, v24_5, -1, 2) And _
                        Not f2.fAdvantage_prize(v24_3, v24_5, -1, 2) And _
                        Not f2.fAdvantage_prize(v24_4, v24_5, -1, 2) _
                      Then
                        Return True
                    End If
                End If
            Next v1
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns True when vPos is named by one of five Protivnik sources, checked in this order: the
    ''' 1 list, column 0 of 40, column 0 of 29, column 0 of a 26 row coded 12, and column 0 of 47.
    ''' Off-board positions give False. While Igrok is "0", a vpole11 "R" cell also gives False
    ''' before any table is read.
    ''' </summary>
    Public Function fAdvantage_loss(ByVal vPos As Int32) As Boolean
        Dim v1 As Int32
        Dim v1_2 As Int32, v40_1 As Int32, v29_1 As Int32, v47_1 As Int32
        Dim v26_1 As Int32, v26_2 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return False

        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
            If myGlobalData.s2 = "R" Then
                fAdvantage_loss = False
                Exit Function
            End If
        End If

        For v1 = 0 To vNumPozicProtivnik1 - 1
            v1_2 = vPozicProtivnik1(v1)
            If vPos = v1_2 Then
                fAdvantage_loss = True
                Exit Function
            End If
        Next v1

        For v1 = 0 To vNumPozicProtivnik40 - 1
            v40_1 = vPozicProtivnik40(v1, 0)
            If vPos = v40_1 Then
                fAdvantage_loss = True
                Exit Function
            End If
        Next v1

        For v1 = 0 To vNumPozicProtivnik29 - 1
            v29_1 = vPozicProtivnik29(v1, 0)
            If vPos = v29_1 Then
                fAdvantage_loss = True
                Exit Function
            End If
        Next v1

        ' Only 26 rows coded 12 in column 2 count; rows with other codes at vPos are passed over.
        For v1 = 0 To vNumPozicProtivnik26 - 1
            v26_2 = vPozicProtivnik26(v1, 2)
            Select Case v26_2
                Case 12
                    v26_1 = vPozicProtivnik26(v1, 0)
                    If v26_1 = vPos Then
                        fAdvantage_loss = True
                        Exit Function
                    End If
                Case Else
            End Select
        Next v1

        For v1 = 0 To vNumPozicProtivnik47 - 1
            v47_1 = vPozicProtivnik47(v1, 0)
            If vPos = v47_1 Then
                fAdvantage_loss = True
                Exit Function
            End If
        Next v1

        Return False
    End Function


    ''' <summary>
    ''' Igrok counterpart of fAdvantage_loss over the same five sources in the same order. It has no
    ''' board range check and no vpole11 test, so marked cells are not exempt here.
    ''' </summary>
    Public Function fAdvantage_prize_4Z(ByVal vPos As Int32) As Boolean
        Dim v1 As Int32, v1_2 As Int32
        Dim v26_2 As Int32, v26_1 As Int32

        For v1 = 0 To vNumPozicIgrok1 - 1
            v1_2 = vPozicIgrok1(v1)
            If vPos = v1_2 Then
                Return True
            End If
        Next v1

        For v1 = 0 To vNumPozicIgrok40 - 1
            vPos1_1 = vPozicIgrok40(v1, 0)
            If vPos1_1 = vPos Then
                Return True
            End If
        Next v1

        For v1 = 0 To vNumPozicIgrok29 - 1
            vPos1_1 = vPozicIgrok29(v1, 0)
            If vPos1_1 = vPos Then
                Return True
            End If
        Next v1

        For v1 = 0 To vNumPozicIgrok26 - 1
            v26_2 = vPozicIgrok26(v1, 2)
            Select Case v26_2
                Case 12
                    v26_1 = vPozicIgrok26(v1, 0)
                    If v26_1 = vPos Then
                        Return True
                    End If
                Case Else
            End Select
        Next v1

        For v1 = 0 To vNumPozicIgrok47 - 1
            vPos1_1 = vPozicIgrok47(v1, 0)
            If vPos1_1 = vPos Then
                Return True
            End If
        Next v1

        Return False
    End Function

    ''' <summary>
    ''' Short form of fAdvantage_loss that looks only at the Protivnik 1 list and column 0 of the 40
    ''' table, keeping the range check and the vpole11 "R" exemption.
    ''' </summary>
    Public Function fAdvantage_loss_2(ByVal vPos As Int32) As Boolean
        Dim v1, v1_2 As Int32
        Dim v40_1 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return False

        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
            If myGlobalData.s2 = "R" Then
                fAdvantage_loss_2 = False
                Exit Function
            End If
        End If

        For v1 = 0 To vNumPozicProtivnik1 - 1
            v1_2 = vPozicProtivnik1(v1)
            If vPos = v1_2 Then
                fAdvantage_loss_2 = True
                Exit Function
            End If
        Next v1

        For v1 = 0 To vNumPozicProtivnik40 - 1
            v40_1 = vPozicProtivnik40(v1, 0)
            If vPos = v40_1 Then
                fAdvantage_loss_2 = True
                Exit Function
            End If
        Next v1

        Return False
    End Function


    ''' <summary>
    ''' Short form of fAdvantage_prize_4Z limited to the Igrok 1 list and column 0 of the 40 table.
    ''' It has no range check.
    ''' </summary>
    Public Function fAdvantage_prize_4Z_2(ByVal vPos As Int32) As Boolean
        Dim v1 As Int32, v1_2 As Int32

        For v1 = 0 To vNumPozicIgrok1 - 1
            v1_2 = vPozicIgrok1(v1)
            If vPos = v1_2 Then
                Return True
            End If
        Next v1

        For v1 = 0 To vNumPozicIgrok40 - 1
            vPos1_1 = vPozicIgrok40(v1, 0)
            If vPos1_1 = vPos Then
                Return True
            End If
        Next v1

        Return False
    End Function

    'Проверяем преимущество
    Public Function fAdvantage_loss_3(ByVal vPos As Int32) As Boolean
        ' Returns True when vPos is in column 0 of vPozicProtivnik40, or keys a vPozicProtivnik20
        ' row whose column-1 cell f2.fNotToLoseAdvantage approves with vType 0. The 20 rows are
        ' scanned first, so a 20 match returns before 40 is read. Off-board positions give False,
        ' and so do vpole11 "R" cells while Igrok is "0".
        Dim v1 As Int32
        Dim v20_1 As Int32, v22_1 As Int32, v40_1 As Int32

        If vPos < 0 Or vPos >= (vSizePole2 ^ 2) Then Return False

        If Igrok = "0" Then
            vvL = vPos
            myGlobalData.f.fRez_N(vSizePole2, vvL)
            myGlobalData.s2 = vpole11(myGlobalData.f.j, myGlobalData.f.i)
            If myGlobalData.s2 = "R" Then
                fAdvantage_loss_3 = False : Exit Function
            End If
        End If

        For v1 = 0 To vNumPozicProtivnik20 - 1
            v20_1 = vPozicProtivnik20(v1, 0)
            If vPos = v20_1 Then
                v22_1 = vPozicProtivnik20(v1, 1)
                If f2.fNotToLoseAdvantage(v22_1, -1, -1, 0) Then
                    Return True
                End If
            End If
        Next v1

        For v1 = 0 To vNumPozicProtivnik40 - 1
            v40_1 = vPozicProtivnik40(v1, 0)
            If vPos = v40_1 Then
                Return True
            End If
        Next v1

        Return False
    End Function

    'Проверяем преимущество
    Public Function fAdvantage_prize_4Z_3(ByVal vPos As Int32) As Boolean
        ' Igrok mirror of fAdvantage_loss_3 without the range and vpole11 tests. A vPozicIgrok20
        ' row keyed by vPos whose column-1 cell f2.fAdvantage_prize refuses with vType 0 gives
        ' True, as does any listing in column 0 of vPozicIgrok40.
        Dim v1 As Int32
        Dim v20_1 As Int32, v22_1 As Int32

        For v1 = 0 To vNumPozicIgrok20 - 1
            v20_1 = vPozicIgrok20(v1, 0)
            If vPos = v20_1 Then
                v22_1 = vPozicIgrok20(v1, 1)

                If Not f2.fAdvantage_prize(v22_1, -1, -1, 0) Then
                    Return True
                End If

            End If
        Next v1

        For v1 = 0 To vNumPozicIgrok40 - 1
            vPos1_1 = vPozicIgrok40(v1, 0)
            If vPos1_1 = vPos Then
                Return True
            End If
        Next v1

        Return False
    End Function

    Public Sub fAddElMass37(ByVal vPos1 As Int32, ByVal vType As Int32)
        ' Appends (vPos1, vType) to vPozicProtivnik37 with no duplicate check. The guard lets the
        ' count reach BLOCK_SIZE5 + 1, so the last row written is index BLOCK_SIZE5. While Igrok
        ' is "0", a position that fCourseIsResolved refuses for n = 1 is dropped; for any other
        ' Igrok value the position is added unchecked.
        If vNumPozicProtivnik37 > BLOCK_SIZE5 Then Exit Sub
        If Igrok = "0" Then
            If Not fCourseIsResolved(vPos1, 1) Then Exit Sub
        End If
        vPozicProtivnik37(vNumPozicProtivnik37, 0) = vPos1
        vPozicProtivnik37(vNumPozicProtivnik37, 1) = vType
        vNumPozicProtivnik37 = vNumPozicProtivnik37 + 1
    End Sub

    'Заполняем массив vPozicIgorok36 (Preimuwestwo-3)
    Public Sub fAddElMass36(ByVal vPos1 As Int32, ByVal n As Int32)
        ' Keeps a count per position: an existing row for vPos1 has its column 1 raised by one,
        ' and otherwise a new row (vPos1, 1) is appended, so adding 17 three times leaves one row
        ' (17, 3). n = 2 works on vPozicIgrok36 and n = 1 on vPozicProtivnik36. Positions that
        ' f2.fCourseIsResolved refuses for that n are not counted.
        Dim v1 As Int32
        Dim flag2 As Int32
        Dim vPos1_2 As Int32

        If Not f2.fCourseIsResolved(vPos1, n) Then Exit Sub

        If n = 2 Then

            flag2 = 0
            For v1 = 0 To vNumPozicIgrok36 - 1
                vPos1_2 = vPozicIgrok36(v1, 0)
                If vPos1_2 = vPos1 Then
                    vPozicIgrok36(v1, 1) += 1
                    flag2 = 1
                    ' Exit For stops at the first matching row, so each position keeps a single
                    ' row as long as only this method adds to the table.
                    Exit For
                End If
            Next
            If flag2 = 0 Then
                vPozicIgrok36(vNumPozicIgrok36, 0) = vPos1
                vPozicIgrok36(vNumPozicIgrok36, 1) = 1
                vNumPozicIgrok36 = vNumPozicIgrok36 + 1
            End If
        End If
        If n = 1 Then
            flag2 = 0
            For v1 = 0 To vNumPozicProtivnik36 - 1
                vPos1_2 = vPozicProtivnik36(v1, 0)
                If vPos1_2 = vPos1 Then
                    vPozicProtivnik36(v1, 1) += 1
                    flag2 = 1
                    Exit For
                End If
            Next
            If flag2 = 0 Then
                vPozicProtivnik36(vNumPozicProtivnik36, 0) = vPos1
                vPozicProtivnik36(vNumPozicProtivnik36, 1) = 1
                vNumPozicProtivnik36 = vNumPozicProtivnik36 + 1
            End If
        End If
    End Sub

    'Заполняем массив vPozicIgorok54 (Preimuwestwo-3)
    Public Sub fAddElMass54(ByVal vPos1 As Int32, ByVal n As Int32)
        ' Same counting insert as fAddElMass36, applied to the 54 tables with the same n mapping
        ' and the same fCourseIsResolved filter.
        Dim v1 As Int32
        Dim flag2 As Int32
        Dim vPos1_2 As Int32

        If Not f2.fCourseIsResolved(vPos1, n) Then Exit Sub

        If n = 2 Then
            flag2 = 0
            For v1 = 0 To vNumPozicIgrok54 - 1
                vPos1_2 = vPozicIgrok54(v1, 0)
                If vPos1_2 = vPos1 Then
                    vPozicIgrok54(v1, 1) += 1
                    flag2 = 1
                    Exit For
                End If
            Next
            If flag2 = 0 Then
                vPozicIgrok54(vNumPozicIgrok54, 0) = vPos1
                vPozicIgrok54(vNumPozicIgrok54, 1) = 1
                vNumPozicIgrok54 = vNumPozicIgrok54 + 1
            End If
        End If
        If n = 1 Then
            flag2 = 0
            For v1 = 0 To vNumPozicProtivnik54 - 1
                vPos1_2 = vPozicProtivnik54(v1, 0)
                If vPos1_2 = vPos1 Then
                    vPozicProtivnik54(v1, 1) += 1
                    flag2 = 1
                    Exit For
                End If
            Next
            If flag2 = 0 Then
                vPozicProtivnik54(vNumPozicProtivnik54, 0) = vPos1
                vPozicProtivnik54(vNumPozicProtivnik54, 1) = 1
                vNumPozicProtivnik54 = vNumPozicProtivnik54 + 1
            End If
        End If

    End Sub

    'Composition-функция - один из двух
    Public Function fComposition1(ByRef vMas1() As Int32, ByRef vMas2() As Int32, ByVal n As Int32, ByRef flag As Int32) As Int32
        ' tip 1 makes fComposition skip comparing entries at equal indices of the two lists;
        ' fComposition2 passes tip 2, which compares every pair.
        Return fComposition(vMas1, vMas2, n, flag, 1)
    End Function

    'Composition-функция - второй из двух
    Public Function fComposition2(ByRef vMas1() As Int32, ByRef vMas2() As Int32, ByVal n As Int32, ByRef flag As Int32) As Int32
        Return fComposition(vMas1, vMas2, n, flag, 2)
    End Function

    Private Function fComposition(ByRef vMas1() As Int32, ByRef vMas2() As Int32, ByVal n As Int32, ByRef flag As Int32, ByVal tip As Int32) As Int32

        If tip <= 0 And tip >= 3 Then Return -1

        ' vPozicSort is cleared to -1 in rows 0 to BLOCK_SIZE3 before each call, so rows not
        ' filled below keep -1 in both columns.
        For vvj = 0 To BLOCK_SIZE3
            vPozicSort(vvj, 0) = -1
            vPozicSort(vvj, 1) = -1
        Next

        vvNom = 0
        ' A full list has no -1, so both scans also stop at the end of their array.
        For vvj = 0 To Math.Min(999, vMas1.GetUpperBound(0))
            vPozic = vMas1(vvj)
            If vPozic = -1 Then Exit For

            vKol = 0
            ' The bound stops one short of the end because vMas2(vvi + 1) is read on each pass.
            ' vMas2 is treated as a list in which copies of one position sit next to each other. A
            ' run of equal values starting at the current entry is counted in vKol, which on the
            ' run's last entry is stored as the number of copies after the first.
            For vvi = 0 To Math.Min(999, vMas2.GetUpperBound(0) - 1)
                If vvj = vvi And tip = 1 Then Continue For
                vPozic1 = vMas2(vvi)
                vPozic2 = vMas2(vvi + 1)

                If vPozic1 = -1 Then Exit For
                ' Example: vMas1 = {5, -1} and vMas2 = {3, 5, 5, 5, 8, -1}. At vvi = 1, row 0 gets
                ' position 5 and vKol becomes 1, and at vvi = 2 it becomes 2. At vvi = 3 the next
                ' entry is 8, so row 0 becomes (5, 2) and vvNom becomes 1. A repeated value in
                ' vMas1 repeats the scan and adds another row.
                If vPozic = vPozic1 Then
                    ' Once vvNom passes BLOCK_SIZE3, further matches are ignored, so rows are
                    ' written only within the range cleared above.
                    If vvNom > BLOCK_SIZE3 Then Continue For

                    If vKol = 0 Then vPozicSort(vvNom, 0) = vPozic1

                    If vPozic1 = vPozic2 Then
                        vKol = vKol + 1
                    Else
                        vPozicSort(vvNom, 1) = vKol
                        vKol = 0
                        vvNom = vvNom + 1
                    End If
                End If
            Next
        Next

        ' The candidates are handed to f.fSort2M over rows 0 to vvNom − 2 and then taken in row
        ' order. The first position that both f2.fCourseIsPossible and f2.fCourseIsResolved_2
        ' accept for n is returned, and flag is set to 1. flag is never cleared here, so a caller
        ' must reset it before the call to learn whether a position was found; -1 means none was.
        If vvNom > 0 Then
            f.fSort2M(vPozicSort, 2, 0, vvNom - 2, 1, 1)
            For vvi = 0 To vvNom - 1
                vvL = vPozicSort(vvi, 0)
                If f2.fCourseIsPossible(vvL, n) And f2.fCourseIsResolved_2(vvL, n) Then
                    flag = 1
                    Return vvL
                End If
            Next

        End If

        Return -1
    End Function

    ''' <summary>
    ''' Picks one position from mas, read as rows of (position, count) in which equal positions sit
    ''' together. The scan ends at the first -1 in column 0 or after num rows, and -1 is returned
    ''' when mas has a single row or num is 0. The loop reads mas(z + 1, 1) even on its last pass,
    ''' so mas needs at least num + 1 rows.
    ''' </summary>
    Private Function fZero(ByRef mas(,) As Int32, ByVal num As Int32, ByVal n As Int32) As Int32
        Dim mas2(,) As Int32
        Dim vPozic2 As Int32, vPozic3 As Int32, vKol1 As Int32, vKol2 As Int32

        If mas.GetLength(0) = 1 Or num = 0 Then Return -1
        ' mas2 gets one row per distinct position with its neighbour counts from fCircle: column 1
        ' for the Protivnik symbol and column 2 for the Igrok symbol.
        ReDim Preserve mas2(num, 2)
        vPozic2 = 0
        For z = 0 To num - 1
            If mas(z, 0) = -1 Then Exit For

            If z < num - 1 Then
                vPozic3 = mas(z + 1, 0)
            Else
                vPozic3 = -1
            End If
            If mas(z, 0) <> vPozic3 Then
                mas2(vPozic2, 0) = mas(z, 0)
                mas2(vPozic2, 1) = fCircle(mas(z, 0), Protivnik)
                mas2(vPozic2, 2) = fCircle(mas(z, 0), Igrok)
                vPozic2 = vPozic2 + 1
            End If

            ' The count comparison decides early exits. While no distinct position has been
            ' recorded, a row whose count exceeds or equals the next row's returns mas(0, 0)
            ' directly. After that, the first drop in count ends the scan, so only positions up to
            ' that drop are ranked.
            vKol1 = mas(z, 1)
            vKol2 = mas(z + 1, 1)
            If vPozic2 = 0 And vKol1 > vKol2 Then
                Return mas(0, 0)
            ElseIf vKol1 > vKol2 Then
                Exit For
            ElseIf vPozic2 = 0 And vKol1 = vKol2 Then
                Return mas(0, 0)
            End If
        Next

        ' A single distinct position is returned as it is. With several, n = 1 passes rows 0 to
        ' vPozic2 − 1 to f.fSort2M, shortens the range to the first row whose column-1 count
        ' exceeds the next row's, and calls f.fSort2M again with a different last argument. n = 2
        ' makes only that second kind of call. Either way the answer is whatever then sits in
        ' mas2(0, 0), and other n values give -1.
        If vPozic2 = 1 Then
            Return mas2(0, 0)
        ElseIf vPozic2 > 1 Then
            If n = 1 Then
                f.fSort2M(mas2, 2, 0, vPozic2 - 1, 1, 1)
                For z = 0 To vPozic2 - 1
                    vKol1 = mas2(z, 1)
                    vKol2 = mas2(z + 1, 1)
                    If vKol1 > vKol2 Then
                        vPozic2 = z
                        Exit For
                    End If
                Next
                f.fSort2M(mas2, 2, 0, vPozic2 - 1, 1, 2)
                Return mas2(0, 0)
            ElseIf n = 2 Then
                f.fSort2M(mas2, 2, 0, vPozic2 - 1, 1, 2)
                Return mas2(0, 0)
            End If
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Counts how many of the up to eight cells around g hold simvol in vpole2. Example with
    ''' vSizePole2 = 10: for a g whose f.i is 0, fZonaPole with z = 0 and g = 1 rejects the steps 9,
    ''' −1 and −11, so cells across the left edge are not counted.
    ''' </summary>
    Private Function fCircle(ByVal g As Int32, ByVal simvol As Char) As Int32
        vKol = 0

        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then Continue For
                myGlobalData.vFStep = vj * vSizePole2 + vi
                myGlobalData.f.fRez_N(vSizePole2, g)
                ' fZonaPole gets f.j and f.i as left by f.fRez_N for g, so its side-wrap tests
                ' judge the step from g. The top and bottom edges are left to the range test on
                ' f.j and f.i after f.fRez_N runs on vvG.
                If myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, vFStep, 0, 1) Then Continue For
                vvG = g + vFStep
                myGlobalData.f.fRez_N(vSizePole2, vvG)
                If myGlobalData.f.j >= 0 And myGlobalData.f.j <= vSizePole2 - 1 And _
                    myGlobalData.f.i >= 0 And myGlobalData.f.i <= vSizePole2 - 1 Then
                    If vpole2(myGlobalData.f.j, myGlobalData.f.i) = simvol Then
                        vKol = vKol + 1
                    End If
                End If
            Next
        Next
        Return vKol
    End Function

    ''' <summary>
    ''' Returns a position present in both mas1 and mas2, choosing through f.fSort2M among the
    ''' common positions after each gets its count of Protivnik neighbours from fCircle; -1 means
    ''' the lists share nothing. Both lists end at their first -1, and mas2 must contain one because
    ''' its scan runs to mas2.GetLength(0). mas2 is rewritten in place, so the caller's array
    ''' changes.
    ''' </summary>
    Public Function fZeroZ(ByRef mas1() As Int32, ByRef mas2() As Int32) As Int32
        Dim mas4(,) As Int32
        Dim vSizeGlobalMas4 As Int32
        Dim vvG1 As Int32, vvG2 As Int32, vPozic2 As Int32

        vSizeGlobalMas4 = mas1.GetLength(0) - 1
        ReDim Preserve mas4(vSizeGlobalMas4, 1)

        For vvj = 0 To vSizeGlobalMas4
            mas4(vvj, 0) = -1
            mas4(vvj, 1) = -1
        Next

        vvG1 = -1
        vvj = 0
        vvi = 0
        ' Adjacent duplicates in mas2 are collapsed in place, keeping one copy per run, and a -1
        ' is written after the last kept entry. For example, {4, 4, 7, -1} becomes {4, 7, -1, -1}.
        Do While vvj >= 0
            If mas2(vvj) = -1 Then Exit Do
            vvG1 = mas2(vvj)
            If mas2(vvj + 1) <> vvG1 Then
                mas2(vvi) = mas2(vvj)
                vvi = vvi + 1
            End If
            vvj = vvj + 1
        Loop
        mas2(vvi) = -1

        vPozic2 = 0
        ' Each mas1 entry is compared with every kept mas2 entry, and a match appends it to mas4,
        ' so a value repeated in mas1 is appended once per repeat.
        For vvj = 0 To vSizeGlobalMas4
            If mas1(vvj) = -1 Then Exit For
            vvG1 = mas1(vvj)

            For vvi = 0 To mas2.GetLength(0)
                If mas2(vvi) = -1 Then Exit For
                vvG2 = mas2(vvi)
                If vvG1 = vvG2 Then
                    mas4(vPozic2, 0) = vvG1
                    vPozic2 = vPozic2 + 1
                End If
            Next
        Next

        vSizeGlobalMas4 = vPozic2 - 1
        For z = 0 To vSizeGlobalMas4
            If mas4(z, 0) = -1 Then Exit For
            mas4(z, 1) = fCircle(mas4(z, 0), Protivnik)

        Next

        ' mas4 rows 0 to vPozic2 − 2 are passed to f.fSort2M, and the position then in row 0 is
        ' returned. With a single match the range passed is 0 to −1.
        If vPozic2 >= 1 Then
            myGlobalData.f.fSort2M(mas4, 1, 0, vSizeGlobalMas4 - 1, 1, 1)
            Return mas4(0, 0)
        Else
            Return -1
        End If

    End Function

    'Прорверяет клетки на предмет выхода за границы доски
    Public Function fZonaPole(ByVal j As Int32, ByVal i As Int32, ByVal st As Int32, ByVal z As Int32, ByVal g As Int32) As Boolean
        ' True means the cell or step must be skipped, and coordinates outside 0 to vSizePole2 − 1
        ' always give True. With z = 0, steps that would wrap round a side are also rejected: for
        ' g = 1 and vSizePole2 = 10, a column index of 0 rejects st = 9, −1 and −11, and a column
        ' index of 9 rejects st = −9, 1 and 11. A larger g widens the rejected band, and any z
        ' other than 0 leaves only the range test.
        If i < 0 Or i > vSizePole2 - 1 Then Return True
        If j < 0 Or j > vSizePole2 - 1 Then Return True

        If i < g And z = 0 And st = vSizePole2 * 1 - 1 Then Return True
        If i < g And z = 0 And st = vSizePole2 * 0 - 1 Then Return True
        If i < g And z = 0 And st = vSizePole2 * -1 - 1 Then Return True

        If i > vSizePole2 - 1 - g And z = 0 And st = vSizePole2 * -1 + 1 Then Return True
        If i > vSizePole2 - 1 - g And z = 0 And st = vSizePole2 * 0 + 1 Then Return True
        If i > vSizePole2 - 1 - g And z = 0 And st = vSizePole2 * 1 + 1 Then Return True

        Return False
    End Function

    'Прорверяет клетки на предмет выхода за границы доски
    Public Function fZonaPole2(ByVal j As Int32, ByVal i As Int32, ByVal st As Int32, ByVal z As Int32, ByVal g As Int32) As Boolean
        ' Same rules as fZonaPole, with the board size taken from myGlobal2.vSizePole2_2 instead
        ' of vSizePole2, so the caller must pick the one that matches the grid being stepped over.
        If i < 0 Or i > myGlobal2.vSizePole2_2 - 1 Then Return True
        If j < 0 Or j > myGlobal2.vSizePole2_2 - 1 Then Return True

        If i < g And z = 0 And st = myGlobal2.vSizePole2_2 * 1 - 1 Then Return True
        If i < g And z = 0 And st = myGlobal2.vSizePole2_2 * 0 - 1 Then Return True
        If i < g And z = 0 And st = myGlobal2.vSizePole2_2 * -1 - 1 Then Return True

        If i > myGlobal2.vSizePole2_2 - 1 - g And z = 0 And st = myGlobal2.vSizePole2_2 * -1 + 1 Then Return True
        If i > myGlobal2.vSizePole2_2 - 1 - g And z = 0 And st = myGlobal2.vSizePole2_2 * 0 + 1 Then Return True
        If i > myGlobal2.vSizePole2_2 - 1 - g And z = 0 And st = myGlobal2.vSizePole2_2 * 1 + 1 Then Return True

        Return False
    End Function

    'Прорверяет клетки на предмет выхода за границы доски (2)
    Public Function fZonaPole3(ByVal vPos As Int32, ByVal st As Int32, ByVal z As Int32, ByVal vSizePole As Int32) As Boolean
        ' True means the step from vPos is rejected, and an off-board vPos is rejected first.
        ' Otherwise the i and j that f_2.fRez_N leaves for vPos and for r1 are added to form the
        ' target's pair, and the target is rejected when either part falls outside 0 to vSizePole
        ' − 1.
        Dim j1, j2, i1, i2, i3, j3 As Int32
        Dim r1 As Int32

        If vPos < 0 Or vPos >= (vSizePole ^ 2) Then Return True

        f_2.fRez_N(vSizePole, vPos)
        i1 = f_2.i
        j1 = f_2.j

        ' With z = 0, r1 is 0, so neither carry block runs and only the two sums decide.
        r1 = st * z
        f_2.fRez_N(vSizePole, r1)
        i2 = f_2.i
        j2 = f_2.j
        i3 = i1 + i2
        j3 = j1 + j2

        ' The carry adjustments apply only when st is vSizePole - 1 or its negative, one row and
        ' one column the other way. fRez_N splits such a st·z one row short, so the column part is
        ' always carried by one row. Other steps are judged by the plain sums.
        If r1 > 0 And (st = -1 * (vSizePole - 1) Or st = 1 * (vSizePole - 1)) Then
            i3 = i3 - vSizePole
            j3 = j3 + 1
        End If

        If r1 < 0 And (st = -1 * (vSizePole - 1) Or st = 1 * (vSizePole - 1)) Then
            i3 = i3 + vSizePole
            j3 = j3 - 1
        End If

        ' fPosRoundPos relies on these range tests to keep neighbours from wrapping across a side
        ' of the board.
        If i3 < 0 Or i3 > vSizePole - 1 Then Return True
        If j3 < 0 Or j3 > vSizePole - 1 Then Return True

        Return False

    End Function

End Class

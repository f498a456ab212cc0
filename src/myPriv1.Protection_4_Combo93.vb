' Three private routines search the class's filled position tables for a chain of rows linked by
' shared cells. The tables are two-dimensional Integer arrays such as vPozicProtivnik20,
' vPozicIgrok24 or vPozicIgrok26, and each is read only up to the row count in its vNumPozic
' field. One row is joined to the next by comparing its column 0 with a cell taken from the
' earlier row. Many links pick "the other cell" of a two- or three-cell group and pass it to one
' of the f2 checks. The first chain that passes every test writes its cell to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at once. No routine clears vFlag3 or
' vPozicIgrok when nothing is found, so values left by an earlier call survive, and every table
' must be filled before any routine runs.
Imports System.Math
Imports Microsoft.Win32
Imports Microsoft.VisualBasic


Partial Public Class myPriv1

#Region "ищем удаление свободной центральной тройки с 4Z  2I + 2I 3I 3P"

    ''' <summary>
    ''' Searches only when Igrok is "+" and walks five linked levels. It starts from a
    ''' vPozicProtivnik20 row and a vPozicIgrok15 row that starts at that row's column 1. Next comes
    ''' a vPozicIgrok24 row on one of two cells of the 15 row, then a vPozicProtivnik20 row on one
    ''' of two cells of the 24 row, then a vPozicProtivnik30 row with that same start. The dot count
    ''' around the first row's column 1 must also reach Limit12; only then is the last start cell
    ''' returned.
    ''' </summary>
    Private Sub fProtection_4_14ZP_2I_Plus_2I_3I_3P_Plus_K3I_24Z()
        Dim K_14_2 As Integer ' сопряженная
        Dim ОсновнаяСопряженная14_15 As Integer
        Dim ИщемСопряжение As Integer
        Dim ProverkaSopr15 As Integer
        Dim KolichestvoTochek As Integer
        ' Threshold for the f2.fCountSymbolsInRadius result at the deepest level: a count of 70
        ' passes and 64 does not.
        Dim Limit12 As Integer = 65
        Dim Kletka_3I_14 As Integer
        Dim Kletka_2I_15 As Integer
        Dim Kletka_2I_15_0 As Integer
        Dim Kletka_2I_14 As Integer 'анализируемая клетка
        Dim Kletka_2I_14_3 As Integer
        Dim Kletka_3I_20 As Integer
        Dim Kletka_3I_15 As Integer
        Dim Pos_2I_15_2 As Integer
        Dim Zvezd_2_I_14 As Integer
        Dim Zvezd_2_I_15 As Integer
        Dim Kletka_3I_20_1 As Integer
        Dim Kletka_3I_14_2 As Integer
        Dim Pos_3I_15 As Integer
        Dim Pos_2I_14_2 As Integer
        Dim Pos_2I_15_3 As Integer
        Dim Kletka_3I_20_3 As Integer
        Dim Kletka_3I_15_2 As Integer
        Dim ПозицияШестьВПраво15 As Integer
        Dim Kletka_3I_24_2 As Integer
        Dim Kletka_3I_15_3 As Integer
        Dim Kletka_3I_20_4 As Integer
        Dim Zvezd_3_I_15_2 As Integer
        Dim Kletka_2I_14_2 As Integer
        Dim Kletka_2I_15_2 As Integer
        Dim Kletka_2I_15_3 As Integer
        Dim Zvezd_3_I_20_5 As Integer
        Dim Kletka_2I_15_2_1 As Integer
        Dim Kletka8 As Integer
        Dim Kletka15 As Integer
        Dim PozRazd10 As Integer
        Dim PozRazd11 As Integer
        Dim PozRazd0631 As Integer
        Dim PozRazd12 As Integer
        Dim PozRazd2 As Integer
        Dim PozRazd1 As Integer

        ' For any other Igrok value the routine returns without changing myGlobalData.vPozicIgrok
        ' or vFlag3.
        If Igrok = "+" Then

            ' Outer loop over opponent rows. A row count of zero or below makes this loop, and
            ' every loop inside it, run no times.
            For PozRazd0631 = 0 To vNumPozicProtivnik20 - 1
                Kletka_3I_14 = vPozicProtivnik20(PozRazd0631, 0)
                Kletka_3I_15 = vPozicProtivnik20(PozRazd0631, 1)
                Kletka_3I_14_2 = vPozicProtivnik20(PozRazd0631, 3)
                Kletka_3I_15_2 = vPozicProtivnik20(PozRazd0631, 4)
                Zvezd_3_I_15_2 = vPozicProtivnik20(PozRazd0631, 5)

                ' The first two cells of the row go to f2.fPosRoundPos. A False result skips the
                ' row and everything below it.
                If f2.fPosRoundPos(Kletka_3I_14, Kletka_3I_15) Then

                    For PozRazd1 = 0 To vNumPozicIgrok15 - 1

                        ' Kletka_2I_15 is a scratch variable that four later loops reuse as their
                        ' loop cell, so its value changes at every level. Here it holds column 0
                        ' of the player row.
                        Kletka_2I_15 = vPozicIgrok15(PozRazd1, 0)
                        ' The Select Case has a single arm and works as an equality filter. Only
                        ' player rows whose column 0 equals column 1 of the current opponent row
                        ' go on.
                        Select Case Kletka_2I_15

                            Case Kletka_3I_15

                                ' найден 2i
                                Kletka_2I_15_0 = vPozicIgrok15(PozRazd1, 0)
                                ' Columns 1 and 2 of the matched row form the pair of cells on
                                ' which the vPozicIgrok24 search below must start.
                                Pos_2I_15_2 = vPozicIgrok15(PozRazd1, 1)
                                Pos_3I_15 = vPozicIgrok15(PozRazd1, 2)
                                ПозицияШестьВПраво15 = vPozicIgrok15(PozRazd1, 6)
                                Kletka_2I_14_2 = vPozicIgrok15(PozRazd1, 7)
                                ' Columns 6 and 7 are read here only for the two
                                ' f2.fAdvantage_loss_2 tests that follow. Both tests must return
                                ' False, or this player row is dropped.
                                Kletka_2I_15_2_1 = vPozicIgrok15(PozRazd1, 3)

                                'Так... а на сопряжении найти 2i
                                If Not f2.fAdvantage_loss_2(ПозицияШестьВПраво15) And Not f2.fAdvantage_loss_2(Kletka_2I_14_2) Then

                                    'первая часть

                                    If True Then

                                        ' Player rows in vPozicIgrok24 are tried in order. A row
                                        ' whose start equals both cells of the pair still takes
                                        ' only the first branch of the pairing below.
                                        For PozRazd2 = 0 To vNumPozicIgrok24 - 1

                                            Kletka_2I_15 = vPozicIgrok24(PozRazd2, 0)

                                            If Kletka_2I_15 = Pos_2I_15_2 Or Kletka_2I_15 = Pos_3I_15 Then

                                                ' Columns 4 and 5 of this row become the pair on
                                                ' which the fourth-level vPozicProtivnik20 search
                                                ' must start.
                                                Kletka_2I_14 = vPozicIgrok24(PozRazd2, 1)
                                                Zvezd_2_I_14 = vPozicIgrok24(PozRazd2, 4)
                                                Pos_2I_14_2 = vPozicIgrok24(PozRazd2, 5)
                                                Kletka_3I_24_2 = vPozicIgrok24(PozRazd2, 2) 'сопряж
                                                Kletka_2I_15_2 = vPozicIgrok24(PozRazd2, 3) 'сопряж

                                                ' Kletka8 keeps the start cell of this 24 row. The
                                                ' next loop overwrites Kletka_2I_15 before the
                                                ' opponent row is compared with that start.
                                                Kletka8 = vPozicIgrok24(PozRazd2, 0)

                                                ' Column 1 of the vPozicIgrok24 row gets the same
                                                ' f2.fAdvantage_loss_2 test. The linked cell K_14_2
                                                ' is checked with f2.fAdvantage_loss instead.
                                                If Not f2.fAdvantage_loss_2(Kletka_2I_14) Then

                                                    ИщемСопряжение = 0

                                                    ' ИщемСопряжение is reset to 0 for each row so that
                                                    ' the two branches decide afresh. The row already
                                                    ' matched one of the two cells, so one branch always
                                                    ' sets it to 1.
                                                    If ИщемСопряжение = 0 Then
                                                        ' The vPozicIgrok24 row started on one of two cells
                                                        ' from the vPozicIgrok15 row, and K_14_2 becomes the
                                                        ' other one. Example: with Pos_2I_15_2 = 40 and
                                                        ' Pos_3I_15 = 52, a row starting at 52 gives K_14_2
                                                        ' = 40. If both cells are equal, this first branch
                                                        ' wins and K_14_2 is that same cell.
                                                        If Kletka_2I_15 = Pos_2I_15_2 Then
                                                            K_14_2 = Pos_3I_15
                                                            ИщемСопряжение = 1
                                                        End If
                                                    End If

                                                    If ИщемСопряжение = 0 Then
                                                        If Kletka_2I_15 = Pos_3I_15 Then
                                                            K_14_2 = Pos_2I_15_2
                                                            ИщемСопряжение = 1
                                                        End If
                                                    End If

                                                    'ЯДРО
                                                    ' хозяин
                                                    If ИщемСопряжение = 1 Then
                                                        ' A True result drops this vPozicIgrok24 row, and
                                                        ' the loop moves on to the next candidate.
                                                        If Not f2.fAdvantage_loss(K_14_2) Then

                                                            ' This loop requires at least one opponent row in
                                                            ' vPozicProtivnik24 that has the same start cell as
                                                            ' the player's 24 row. The deeper search runs once
                                                            ' for each such row.
                                                            For PozRazd10 = 0 To vNumPozicProtivnik24 - 1
                                                                Kletka_2I_15 = vPozicProtivnik24(PozRazd10, 0)

                                                                If Kletka_2I_15 = Kletka8 Then

                                                                    Kletka_2I_14_3 = vPozicProtivnik24(PozRazd10, 1)
                                                                    Zvezd_2_I_15 = vPozicProtivnik24(PozRazd10, 4)
                                                                    Pos_2I_15_3 = vPozicProtivnik24(PozRazd10, 5)
                                                                    Kletka_3I_15_3 = vPozicProtivnik24(PozRazd10, 2)
                                                                    Kletka_2I_15_3 = vPozicProtivnik24(PozRazd10, 3)

                                                                    Kletka15 = vPozicProtivnik24(PozRazd10, 0)

                                                                    'второй блок проверок

                                                                    If True Then
                                                                        If True Then
                                                                            If True Then

                                                                                ' Fourth level: opponent rows in vPozicProtivnik20
                                                                                ' that start on either cell of the pair from columns
                                                                                ' 4 and 5 of the player's 24 row. Example: with
                                                                                ' Zvezd_2_I_14 = 30 and Pos_2I_14_2 = 31, rows
                                                                                ' starting at 30 or 31 go on and all others are
                                                                                ' skipped.
                                                                                For PozRazd11 = 0 To vNumPozicProtivnik20 - 1
                                                                                    Kletka_2I_15 = vPozicProtivnik20(PozRazd11, 0)

                                                                                    If Kletka_2I_15 = Zvezd_2_I_14 Or Kletka_2I_15 = Pos_2I_14_2 Then

                                                                                        ' Kletka_3I_20 keeps this row's start cell for the
                                                                                        ' vPozicProtivnik30 match below, because the next
                                                                                        ' loop reuses Kletka_2I_15.
                                                                                        Kletka_3I_20 = vPozicProtivnik20(PozRazd11, 0)
                                                                                        Kletka_3I_20_1 = vPozicProtivnik20(PozRazd11, 1)
                                                                                        Kletka_3I_20_3 = vPozicProtivnik20(PozRazd11, 3)
                                                                                        Kletka_3I_20_4 = vPozicProtivnik20(PozRazd11, 4)
                                                                                        Zvezd_3_I_20_5 = vPozicProtivnik20(PozRazd11, 5)

                                                                                        If True Then

                                                                                            'поиск сопряжения второго блока
                                                                                            ProverkaSopr15 = 0

                                                                                            If ProverkaSopr15 = 0 Then
                                                                                                ' This uses the same pairing as K_14_2. The
                                                                                                ' vPozicProtivnik20 row starts on column 4 or column
                                                                                                ' 5 of the vPozicIgrok24 row, and
                                                                                                ' ОсновнаяСопряженная14_15 takes the other of the
                                                                                                ' two. Only that other cell goes to
                                                                                                ' f2.fAdvantage_prize_4Z.
                                                                                                If Kletka_2I_15 = Zvezd_2_I_14 Then
                                                                                                    ОсновнаяСопряженная14_15 = Pos_2I_14_2
                                                                                                    ProverkaSopr15 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If ProverkaSopr15 = 0 Then
                                                                                                If Kletka_2I_15 = Pos_2I_14_2 Then
                                                                                                    ОсновнаяСопряженная14_15 = Zvezd_2_I_14
                                                                                                    ProverkaSopr15 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' The flag is always 1 at this point, because the
                                                                                            ' row was admitted only when its start equals one of
                                                                                            ' the two pair cells.
                                                                                            If ProverkaSopr15 = 1 Then

                                                                                                ' A True result from f2.fAdvantage_prize_4Z for the
                                                                                                ' paired cell rejects this vPozicProtivnik20 row
                                                                                                ' only, and the loop continues with the next row.
                                                                                                If Not f2.fAdvantage_prize_4Z(ОсновнаяСопряженная14_15) Then

                                                                                                    ' Last level: an opponent row in vPozicProtivnik30
                                                                                                    ' must start on the same cell as the fourth-level
                                                                                                    ' vPozicProtivnik20 row.
                                                                                                    For PozRazd12 = 0 To vNumPozicProtivnik30 - 1
                                                                                                        Kletka_2I_15 = vPozicProtivnik30(PozRazd12, 0)

                                                                                                        If Kletka_2I_15 = Kletka_3I_20 Then

                                                                                                            ' The count is taken around column 1 of the
                                                                                                            ' outermost opponent row, with radius 4 and symbol
                                                                                                            ' ".". It does not depend on the current
                                                                                                            ' vPozicProtivnik30 row, so repeated matches give
                                                                                                            ' the same count.
                                                                                                            KolichestvoTochek = f2.fCountSymbolsInRadius(Kletka_3I_15, 4, ".")

                                                                                                            ' If the count is below 65, the loop goes on, and
                                                                                                            ' other candidates at any level can still succeed.
                                                                                                            If KolichestvoTochek >= Limit12 Then
                                                                                                                ' Kletka_2I_15 equals Kletka_3I_20 here, so the cell
                                                                                                                ' written out is the start cell of the fourth-level
                                                                                                                ' opponent row.
                                                                                                                myGlobalData.vPozicIgrok = Kletka_2I_15
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If

                                                                                                        End If

                                                                                                    Next
                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                    End If

                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If

                                                                End If

                                                            Next
                                                        End If

                                                    End If

                                                End If

                                            End If

                                        Next
                                    End If

                                End If

                        End Select

                    Next

                End If

            Next

        End If

    End Sub

#End Region


#Region "243"

    ''' <summary>
    ''' Pairs rows of vPozicIgrok26 that share column 0 and tests their type codes from column 2 in
    ''' thirteen passes, PozRazd14 = 0 to 12. Each pass accepts one combination of first-row type
    ''' and second-row type. The passes run in that order, so a pair accepted in an earlier pass
    ''' wins over any later one. The first accepted pair whose common cell also starts a row of
    ''' vPozicProtivnik30 is returned through myGlobalData.vPozicIgrok, with vFlag3 set to 1.
    ''' </summary>
    Private Sub fProtection_4_Course_Double_FineTuning()
        Dim Seek1, Seek2 As Integer
        Dim PozRazd14, PozRazdel As Integer
        Dim i As Integer

        Dim Klet1_1, Klet1_2 As Integer
        Dim Klet2_1, Klet2_2 As Integer
        Dim P_k_12, P_k_22 As Integer
        Dim Klet1_4, Klet2_4 As Integer
        Dim Type1, Type2 As Integer

        ' With no rows there is nothing to pair, so the routine returns without touching any
        ' output.
        If vNumPozicIgrok26 <= 0 Then
            Exit Sub
        End If

        ' Every pass rescans each ordered pair of rows, so n rows cost 13 times n squared checks.
        ' For n = 20 that is 5,200 pair checks, not counting the vPozicProtivnik30 lookups.
        For PozRazd14 = 0 To 12
            For Seek1 = 0 To vNumPozicIgrok26 - 1
                Klet1_1 = vPozicIgrok26(Seek1, 0)
                Klet1_2 = vPozicIgrok26(Seek1, 1)

                ' Column 6 is used only by pass 7, and column 3 only by passes 0 and 11.
                P_k_12 = vPozicIgrok26(Seek1, 6)
                Klet1_4 = vPozicIgrok26(Seek1, 3)
                Type1 = vPozicIgrok26(Seek1, 2)

                ' Pairs are ordered, so both (a, b) and (b, a) are tried. Most passes are not
                ' symmetric: a 4-2 pair needs the type 4 row in the Seek1 position.
                For Seek2 = 0 To vNumPozicIgrok26 - 1

                    Klet2_1 = vPozicIgrok26(Seek2, 0)
                    Klet2_2 = vPozicIgrok26(Seek2, 1)

                    ' These are the same columns as for the first row, read from the partner row.
                    P_k_22 = vPozicIgrok26(Seek2, 6)
                    Klet2_4 = vPozicIgrok26(Seek2, 3)
                    Type2 = vPozicIgrok26(Seek2, 2)

                    ' A row is never paired with itself. Both rows must share column 0, and their
                    ' column 1 cells must differ unless the first row has type 11. That exception
                    ' lets rows with the same column 1 pair up.
                    If Seek1 <> Seek2 And Klet1_1 = Klet2_1 And (Klet1_2 <> Klet2_2 Or Type1 = 11) Then

                        ' i is reset for each candidate pair. Whichever pass condition matches
                        ' sets it to 1.
                        i = 0

                        If Klet1_1 = 94 And PozRazd14 = 7 Then

                            v1 = v1

                        End If

                        ' And binds tighter than Or in VB, so each line is one whole alternative:
                        ' a pass number together with both type codes. Example: Type1 = 4 and
                        ' Type2 = 2 pass only when PozRazd14 = 4. Passes 0, 7 and 11 are left out
                        ' here because they need extra cell checks, which follow below. The
                        ' trailing notes write the C_F4/C_F5 group as 12.
                        If PozRazd14 = 1 And (Type1 = C_F4 Or Type1 = C_F5) And Type2 = 4 Or  ' 12-4  1
                                PozRazd14 = 2 And (Type1 = C_F4 Or Type1 = C_F5) And Type2 = 2 Or  ' 12-2  2
                                PozRazd14 = 3 And (Type1 = C_F4 Or Type1 = C_F5) And Type2 = 1 Or  ' 12-1  3
                                PozRazd14 = 4 And Type1 = 4 And Type2 = 2 Or     ' 4-2   4
                                PozRazd14 = 5 And Type1 = 4 And Type2 = 1 Or     ' 4-1   5
                                PozRazd14 = 6 And Type1 = 2 And Type2 = 1 Or     ' 2-1   6
                                PozRazd14 = 8 And Type1 = 13 And (Type2 = C_F4 Or Type2 = C_F5) Or     ' 13-12 8
                                PozRazd14 = 9 And Type1 = 13 And Type2 = 4 Or    ' 13-4   9
                                PozRazd14 = 10 And Type1 = 13 And Type2 = 2 Or   ' 13-2   10
                                PozRazd14 = 12 And Type1 = 11 And Type2 <> 11 Then

                            i = 1
                        End If

                        ' последний блок проверки
                        If PozRazd14 = 0 And (Type1 = C_F4 Or Type1 = C_F5) And (Type2 = C_F4 Or Type2 = C_F5) And Not (Klet2_4 = Klet1_2) And Not (Klet1_4 = Klet2_2) Then    ' 12-12 0

                            ' Pass 0 takes two rows of the C_F4/C_F5 group only when neither row's
                            ' column 3 equals the other row's column 1. Example: Klet1_2 = 50 with
                            ' Klet2_4 = 50 rejects the pair.
                            i = 1
                        End If

                        If PozRazd14 = 7 And Type1 = 1 And Type2 = 1 And Not (P_k_22 = P_k_12) Then    ' 1-1  7

                            ' Pass 7 takes two type 1 rows only when their column 6 cells differ.
                            i = 1
                        End If

                        If PozRazd14 = 11 And Type1 = 13 And Type2 = 1 And Not (P_k_22 = Klet1_4) Then

                            ' Pass 11 takes a type 13 row with a type 1 partner only when the
                            ' partner's column 6 differs from the first row's column 3.
                            i = 1
                        End If

                        ' An accepted pair counts only if its shared cell Klet1_1 starts some row
                        ' of vPozicProtivnik30. Otherwise the scan continues with the next pair,
                        ' and then the next pass.
                        If i = 1 Then

                            For PozRazdel = 0 To vNumPozicProtivnik30 - 1

                                ' vPos1_1 is not a local of this routine, so the last cell read
                                ' here stays in that member after the routine returns, whether or
                                ' not a match was found.
                                vPos1_1 = vPozicProtivnik30(PozRazdel, 0)

                                If vPos1_1 = Klet1_1 Then 'Считаем клетки взятые в последовательнось и беретм самую последнюю
                                    ' The output is the column 0 cell that both rows share, so it
                                    ' does not matter which row of the pair it is taken from.
                                    myGlobalData.vPozicIgrok = Klet1_1

                                    ' The return ends all three loops at once, so later passes are
                                    ' never tried once one pair succeeds.
                                    vFlag3 = 1
                                    Exit Sub
                                End If

                            Next
                        End If
                    End If

                Next

            Next

        Next

    End Sub

#End Region

#Region "3-041"

    ''' <summary>
    ''' Follows a chain of opponent rows through the tables 20, 30, 13, 27, 15, 24, 24, 15 and 24,
    ''' with each row linked to the one before by a cell from it. f2.fAdvantage_prize_4Z must return
    ''' False for every side cell it gathers along the way. Unlike the first routine, it runs for
    ''' any Igrok value. When the whole chain holds, the returned cell is column 1 of the starting
    ''' vPozicProtivnik20 row, not a cell from the deepest row.
    ''' </summary>
    Private Sub fProtection_4_Combo93() '//93 5
        Dim Kletka_3 As Integer            'Здесь перебираем координаты группы от 3-4 клетки на основе 2
        Dim Kletka27_Sopr1 As Integer
        Dim Kletka15_Sopr As Integer
        Dim Kletka24_Sopr As Integer
        Dim Kletka24_Zvezd As Integer
        Dim Kletka24_Tr As Integer
        Dim Kletka_4_3 As Integer
        Dim Kletka27_Sopr2 As Integer
        Dim KletkaSvoprPoz_3 As Integer

        Dim ProverkaGr13, ProverkaGr27, ProverkaGr15, ProverkaGr24, ProverkaZvezd24, ProverkaTr24 As Integer

        ' Kletka is reused as the current row's column 0 at every level, so what it holds depends
        ' on the loop it sits in.
        Dim Kletka As Integer
        Dim Kletka20_0, Kletka20_1, Kletka20_3, Kletka20_4, Kletka20_5 As Integer
        Dim Kletka13_3, Kletka13_4, Kletka13_5 As Integer
        Dim Gr13_0, Gr13_3, Gr13_4, Gr13_5, Gr13_8, Gr13_9 As Integer
        Dim Gr27_0, Gr27_1, Gr27_2, Gr27_3, Gr27_4 As Integer
        Dim Gr15_0, Gr15_1, Gr15_2, Gr15_3, Gr15_6, Gr15_7 As Integer
        Dim Gr24_0, Gr24_1, Gr24_2, Gr24_3, Gr24_4, Gr24_5 As Integer
        Dim Vt24_0, Vt24_1, Vt24_2, Vt24_3, Vt24_4, Vt24_5 As Integer
        Dim Vt15_0, Vt15_1, Vt15_2, Vt15_3, Vt15_6, Vt15_7 As Integer
        Dim Tr24_0, Tr24_1, Tr24_2, Tr24_3, Tr24_4, Tr24_5 As Integer

        Dim PozRazd1 As Integer
        Dim PozRazdel1 As Integer
        Dim PozRazdel10 As Integer
        Dim PozRazdel11 As Integer
        Dim PozRazdel12 As Integer
        Dim PozRazdel13 As Integer
        Dim PozRazdel14 As Integer
        Dim PozRazdel15 As Integer
        Dim PozRazdel16 As Integer

        'Первый цикл перебора
        For PozRazd1 = 0 To vNumPozicProtivnik20 - 1

            Kletka20_0 = vPozicProtivnik20(PozRazd1, 0)
            Kletka20_1 = vPozicProtivnik20(PozRazd1, 1)
            Kletka20_3 = vPozicProtivnik20(PozRazd1, 3)
            Kletka20_4 = vPozicProtivnik20(PozRazd1, 4)
            Kletka20_5 = vPozicProtivnik20(PozRazd1, 5)

            ' The starting row must pass f2.fPosRoundPos on its first two cells. Its column 0 must
            ' also not be flagged by f2.fAdvantage_prize_4Z.
            If f2.fPosRoundPos(Kletka20_0, Kletka20_1) And Not f2.fAdvantage_prize_4Z(Kletka20_0) Then

                ' Requires that column 1 of the starting row also starts a row of
                ' vPozicProtivnik30. The rest of the chain is repeated for each such row.
                For PozRazdel10 = 0 To vNumPozicProtivnik30 - 1
                    Kletka = vPozicProtivnik30(PozRazdel10, 0)

                    If Kletka = Kletka20_1 Then

                        ' Third level: rows of vPozicProtivnik13 in which Kletka20_1 appears in
                        ' any of columns 0, 3, 4 or 5.
                        For PozRazdel1 = 0 To vNumPozicProtivnik13 - 1
                            Kletka = vPozicProtivnik13(PozRazdel1, 0)
                            Kletka13_3 = vPozicProtivnik13(PozRazdel1, 3)
                            Kletka13_4 = vPozicProtivnik13(PozRazdel1, 4)
                            Kletka13_5 = vPozicProtivnik13(PozRazdel1, 5)

                            ' Kletka holds column 0 of this 13 row, and the split below relies on
                            ' that value.
                            If Kletka20_1 = Kletka Or Kletka20_1 = Kletka13_3 Or Kletka20_1 = Kletka13_4 Or Kletka20_1 = Kletka13_5 Then

                                Gr13_0 = vPozicProtivnik13(PozRazdel1, 0)
                                Gr13_3 = vPozicProtivnik13(PozRazdel1, 3)
                                Gr13_4 = vPozicProtivnik13(PozRazdel1, 4)
                                Gr13_5 = vPozicProtivnik13(PozRazdel1, 5)
                                Gr13_8 = vPozicProtivnik13(PozRazdel1, 8)
                                Gr13_9 = vPozicProtivnik13(PozRazdel1, 9)

                                ' Columns 8 and 9 of the 13 row must both pass the
                                ' f2.fAdvantage_prize_4Z test before the row is split.
                                If Not f2.fAdvantage_prize_4Z(Gr13_8) And Not f2.fAdvantage_prize_4Z(Gr13_9) Then

                                    ' The cells in columns 0, 3, 4 and 5 are split into the one
                                    ' equal to Kletka20_1, which is dropped, and the other three,
                                    ' which keep their column order. Example: with cells 10, 11,
                                    ' 12, 13 and Kletka20_1 = 12, the result is Kletka_3 = 10,
                                    ' Kletka_4_3 = 11 and KletkaSvoprPoz_3 = 13. If the cell
                                    ' appears in more than one column, the earliest column
                                    ' decides.
                                    ProverkaGr13 = 0

                                    If ProverkaGr13 = 0 Then
                                        If Kletka20_1 = Kletka Then
                                            Kletka_3 = Kletka13_3
                                            Kletka_4_3 = Kletka13_4
                                            KletkaSvoprPoz_3 = Kletka13_5
                                            ProverkaGr13 = 1
                                        End If
                                    End If

                                    If ProverkaGr13 = 0 Then
                                        If Kletka20_1 = Kletka13_3 Then
                                            Kletka_3 = Kletka
                                            Kletka_4_3 = Kletka13_4
                                            KletkaSvoprPoz_3 = Kletka13_5
                                            ProverkaGr13 = 1
                                        End If
                                    End If

                                    If ProverkaGr13 = 0 Then
                                        If Kletka20_1 = Kletka13_4 Then
                                            Kletka_3 = Kletka
                                            Kletka_4_3 = Kletka13_3
                                            KletkaSvoprPoz_3 = Kletka13_5
                                            ProverkaGr13 = 1
                                        End If
                                    End If

                                    If ProverkaGr13 = 0 Then
                                        If Kletka20_1 = Kletka13_5 Then
                                            Kletka_3 = Kletka
                                            Kletka_4_3 = Kletka13_3
                                            KletkaSvoprPoz_3 = Kletka13_4
                                            ProverkaGr13 = 1
                                        End If
                                    End If

                                    ' ProverkaGr13 is always 1 here, because the row was admitted
                                    ' only when one of the four tests matches.
                                    If ProverkaGr13 = 1 Then

                                        ' Fourth level: rows of vPozicProtivnik27 that start on
                                        ' any of the three remaining cells.
                                        For PozRazdel12 = 0 To vNumPozicProtivnik27 - 1

                                            Kletka = vPozicProtivnik27(PozRazdel12, 0)

                                            ' Columns 1 and 2 of a matching row lead to the fifth
                                            ' level. Columns 3 and 4 are kept for the pair
                                            ' comparison at the sixth level.
                                            If Kletka = Kletka_3 Or Kletka = Kletka_4_3 Or Kletka = KletkaSvoprPoz_3 Then

                                                Gr27_0 = vPozicProtivnik27(PozRazdel12, 0)
                                                Gr27_1 = vPozicProtivnik27(PozRazdel12, 1)
                                                Gr27_2 = vPozicProtivnik27(PozRazdel12, 2)
                                                Gr27_3 = vPozicProtivnik27(PozRazdel12, 3)
                                                Gr27_4 = vPozicProtivnik27(PozRazdel12, 4)

                                                If True Then

                                                    ' The same split is done again. The start cell of
                                                    ' the 27 row is removed from the three, and the
                                                    ' other two, in order, become Kletka27_Sopr1 and
                                                    ' Kletka27_Sopr2. Example: with cells 10, 11, 13 and
                                                    ' a row starting at 11, Sopr1 = 10 and Sopr2 = 13.
                                                    ProverkaGr27 = 0

                                                    If ProverkaGr27 = 0 Then
                                                        If Kletka = Kletka_3 Then
                                                            Kletka27_Sopr1 = Kletka_4_3
                                                            Kletka27_Sopr2 = KletkaSvoprPoz_3
                                                            ProverkaGr27 = 1
                                                        End If
                                                    End If

                                                    If ProverkaGr27 = 0 Then
                                                        If Kletka = Kletka_4_3 Then
                                                            Kletka27_Sopr1 = Kletka_3
                                                            Kletka27_Sopr2 = KletkaSvoprPoz_3
                                                            ProverkaGr27 = 1
                                                        End If
                                                    End If

                                                    If ProverkaGr27 = 0 Then
                                                        If Kletka = KletkaSvoprPoz_3 Then
                                                            Kletka27_Sopr1 = Kletka_3
                                                            Kletka27_Sopr2 = Kletka_4_3
                                                            ProverkaGr27 = 1
                                                        End If
                                                    End If

                                                    If ProverkaGr27 = 1 Then
                                                        If True Then

                                                            ' Fifth level: rows of vPozicProtivnik15 that start
                                                            ' on column 1 or column 2 of the 27 row.
                                                            For PozRazdel13 = 0 To vNumPozicProtivnik15 - 1
                                                                Kletka = vPozicProtivnik15(PozRazdel13, 0)

                                                                ' Column 3 of this row is kept as Gr15_3, and the
                                                                ' eighth level compares its own column 3 against it.
                                                                If Kletka = Gr27_1 Or Kletka = Gr27_2 Then

                                                                    Gr15_0 = vPozicProtivnik15(PozRazdel13, 0)
                                                                    Gr15_1 = vPozicProtivnik15(PozRazdel13, 1)
                                                                    Gr15_2 = vPozicProtivnik15(PozRazdel13, 2)
                                                                    Gr15_6 = vPozicProtivnik15(PozRazdel13, 6)
                                                                    Gr15_7 = vPozicProtivnik15(PozRazdel13, 7)
                                                                    Gr15_3 = vPozicProtivnik15(PozRazdel13, 3)

                                                                    ' Columns 6 and 7 of the 15 row must pass the prize
                                                                    ' test. Then the other cell of the 27 row's pair
                                                                    ' goes to Kletka15_Sopr.
                                                                    If Not f2.fAdvantage_prize_4Z(Gr15_6) And Not f2.fAdvantage_prize_4Z(Gr15_7) Then

                                                                        ProverkaGr15 = 0

                                                                        If ProverkaGr15 = 0 Then
                                                                            If Kletka = Gr27_1 Then
                                                                                Kletka15_Sopr = Gr27_2
                                                                                ProverkaGr15 = 1
                                                                            End If
                                                                        End If

                                                                        If ProverkaGr15 = 0 Then
                                                                            If Kletka = Gr27_2 Then
                                                                                Kletka15_Sopr = Gr27_1
                                                                                ProverkaGr15 = 1
                                                                            End If
                                                                        End If

                                                                        If ProverkaGr15 = 1 Then
                                                                            ' If the paired cell fails the test, the loop moves
                                                                            ' on to the next 15 row.
                                                                            If Not f2.fAdvantage_prize_4Z(Kletka15_Sopr) Then

                                                                                ' Sixth level: rows of vPozicProtivnik24 that start
                                                                                ' on column 1 or column 2 of the 15 row.
                                                                                For PozRazdel14 = 0 To vNumPozicProtivnik24 - 1
                                                                                    Kletka = vPozicProtivnik24(PozRazdel14, 0)

                                                                                    If Kletka = Gr15_1 Or Kletka = Gr15_2 Then

                                                                                        Gr24_1 = vPozicProtivnik24(PozRazdel14, 1)
                                                                                        Gr24_4 = vPozicProtivnik24(PozRazdel14, 4)
                                                                                        Gr24_5 = vPozicProtivnik24(PozRazdel14, 5)
                                                                                        Gr24_2 = vPozicProtivnik24(PozRazdel14, 2)
                                                                                        Gr24_3 = vPozicProtivnik24(PozRazdel14, 3)
                                                                                        Gr24_0 = vPozicProtivnik24(PozRazdel14, 0)

                                                                                        ' Rejects a 24 row whose columns 2 and 3 hold the
                                                                                        ' same two cells as columns 3 and 4 of the 27 row,
                                                                                        ' in either order. And binds tighter than Or, so
                                                                                        ' each side of the Or is one ordering. Example: a 24
                                                                                        ' row with (5, 9) against a 27 row with (9, 5) is
                                                                                        ' rejected.
                                                                                        If Not (Gr24_2 = Gr27_3 And Gr24_3 = Gr27_4 Or Gr24_3 = Gr27_3 And Gr24_2 = Gr27_4) Then

                                                                                            ' Columns 1, 4 and 5 of the 24 row must all pass the
                                                                                            ' prize test.
                                                                                            If Not f2.fAdvantage_prize_4Z(Gr24_1) And Not f2.fAdvantage_prize_4Z(Gr24_4) And Not f2.fAdvantage_prize_4Z(Gr24_5) Then

                                                                                                ' ProverkaGr24 always ends at 1, because the row
                                                                                                ' start already equals Gr15_1 or Gr15_2.
                                                                                                ' Kletka24_Sopr takes the other of those two.
                                                                                                ProverkaGr24 = 0

                                                                                                If ProverkaGr24 = 0 Then
                                                                                                    If Kletka = Gr15_1 Then
                                                                                                        Kletka24_Sopr = Gr15_2
                                                                                                        ProverkaGr24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If ProverkaGr24 = 0 Then
                                                                                                    If Kletka = Gr15_2 Then
                                                                                                        Kletka24_Sopr = Gr15_1
                                                                                                        ProverkaGr24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Kletka24_Zvezd needs column 4 or 5 of the 24 row
                                                                                                ' to equal one of the two 27 pair cells, and it
                                                                                                ' takes the other pair cell. The tests check column
                                                                                                ' 4 before column 5, and Sopr1 before Sopr2.
                                                                                                ' Example: with Sopr1 = 10, Sopr2 = 13, Gr24_4 = 7
                                                                                                ' and Gr24_5 = 13, only the fourth test matches, so
                                                                                                ' Kletka24_Zvezd = 10. If nothing matches, the flag
                                                                                                ' stays 0 and the row is dropped.
                                                                                                ProverkaZvezd24 = 0

                                                                                                If ProverkaZvezd24 = 0 Then
                                                                                                    If Gr24_4 = Kletka27_Sopr1 Then
                                                                                                        Kletka24_Zvezd = Kletka27_Sopr2
                                                                                                        ProverkaZvezd24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If ProverkaZvezd24 = 0 Then
                                                                                                    If Gr24_4 = Kletka27_Sopr2 Then
                                                                                                        Kletka24_Zvezd = Kletka27_Sopr1
                                                                                                        ProverkaZvezd24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If ProverkaZvezd24 = 0 Then
                                                                                                    If Gr24_5 = Kletka27_Sopr1 Then
                                                                                                        Kletka24_Zvezd = Kletka27_Sopr2
                                                                                                        ProverkaZvezd24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If ProverkaZvezd24 = 0 Then
                                                                                                    If Gr24_5 = Kletka27_Sopr2 Then
                                                                                                        Kletka24_Zvezd = Kletka27_Sopr1
                                                                                                        ProverkaZvezd24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Both derived cells must pass the prize test before
                                                                                                ' a second 24 row is sought.
                                                                                                If ProverkaGr24 = 1 And ProverkaZvezd24 = 1 Then
                                                                                                    If Not f2.fAdvantage_prize_4Z(Kletka24_Sopr) And Not f2.fAdvantage_prize_4Z(Kletka24_Zvezd) Then

                                                                                                        ' Seventh level: another row of vPozicProtivnik24
                                                                                                        ' with the same start cell as the sixth-level row.
                                                                                                        ' The current row itself is not excluded.
                                                                                                        For PozRazdel15 = 0 To vNumPozicProtivnik24 - 1
                                                                                                            Kletka = vPozicProtivnik24(PozRazdel15, 0)

                                                                                                            If Kletka = Gr24_0 Then

                                                                                                                Vt24_1 = vPozicProtivnik24(PozRazdel15, 1)
                                                                                                                Vt24_4 = vPozicProtivnik24(PozRazdel15, 4)
                                                                                                                Vt24_5 = vPozicProtivnik24(PozRazdel15, 5)
                                                                                                                Vt24_2 = vPozicProtivnik24(PozRazdel15, 2)
                                                                                                                Vt24_3 = vPozicProtivnik24(PozRazdel15, 3)
                                                                                                                Vt24_0 = vPozicProtivnik24(PozRazdel15, 0)

                                                                                                                ' The second row must hold the same unordered pair
                                                                                                                ' in columns 2 and 3 as the first. One of its
                                                                                                                ' columns 4 or 5 must also equal column 1 of the
                                                                                                                ' first row.
                                                                                                                If (Vt24_2 = Gr24_2 And Vt24_3 = Gr24_3 Or Vt24_3 = Gr24_2 And Vt24_2 = Gr24_3) And (Vt24_4 = Gr24_1 Or Vt24_5 = Gr24_1) Then

                                                                                                                    ' Columns 1, 4 and 5 of the second 24 row must all
                                                                                                                    ' pass the prize test.
                                                                                                                    If Not f2.fAdvantage_prize_4Z(Vt24_1) And Not f2.fAdvantage_prize_4Z(Vt24_4) And Not f2.fAdvantage_prize_4Z(Vt24_5) Then
                                                                                                                        If True Then
                                                                                                                            If True Then

                                                                                                                                ' Eighth level: vPozicProtivnik15 rows that start at
                                                                                                                                ' column 1 of the second 24 row.
                                                                                                                                For PozRazdel11 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                    Kletka = vPozicProtivnik15(PozRazdel11, 0)

                                                                                                                                    If Kletka = Vt24_1 Then

                                                                                                                                        Vt15_0 = vPozicProtivnik15(PozRazdel11, 0)
                                                                                                                                        Vt15_1 = vPozicProtivnik15(PozRazdel11, 1)
                                                                                                                                        Vt15_2 = vPozicProtivnik15(PozRazdel11, 2)
                                                                                                                                        Vt15_6 = vPozicProtivnik15(PozRazdel11, 6)
                                                                                                                                        Vt15_7 = vPozicProtivnik15(PozRazdel11, 7)
                                                                                                                                        Vt15_3 = vPozicProtivnik15(PozRazdel11, 3)

                                                                                                                                        ' The 15 row is accepted only if its column 3
                                                                                                                                        ' differs from column 3 of the fifth-level 15 row
                                                                                                                                        ' and its columns 6 and 7 pass the prize test.
                                                                                                                                        If Not (Vt15_3 = Gr15_3) And Not f2.fAdvantage_prize_4Z(Vt15_6) And Not f2.fAdvantage_prize_4Z(Vt15_7) Then

                                                                                                                                            ' Ninth level: vPozicProtivnik24 rows that start on
                                                                                                                                            ' column 1 or column 2 of the eighth-level 15 row.
                                                                                                                                            For PozRazdel16 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                                Kletka = vPozicProtivnik24(PozRazdel16, 0)

                                                                                                                                                If Kletka = Vt15_1 Or Kletka = Vt15_2 Then

                                                                                                                                                    Tr24_1 = vPozicProtivnik24(PozRazdel16, 1)
                                                                                                                                                    Tr24_4 = vPozicProtivnik24(PozRazdel16, 4)
                                                                                                                                                    Tr24_5 = vPozicProtivnik24(PozRazdel16, 5)
                                                                                                                                                    Tr24_2 = vPozicProtivnik24(PozRazdel16, 2)
                                                                                                                                                    Tr24_3 = vPozicProtivnik24(PozRazdel16, 3)
                                                                                                                                                    Tr24_0 = vPozicProtivnik24(PozRazdel16, 0)

                                                                                                                                                    ' Rejects a row that holds the second 24 row's
                                                                                                                                                    ' column 2/3 pair, in either order.
                                                                                                                                                    If Not (Tr24_2 = Vt24_2 And Tr24_3 = Vt24_3 Or Tr24_3 = Vt24_2 And Tr24_2 = Vt24_3) Then

                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(Tr24_1) And Not f2.fAdvantage_prize_4Z(Tr24_4) And Not f2.fAdvantage_prize_4Z(Tr24_5) Then

                                                                                                                                                            ' Kletka24_Tr takes the other cell of the 15 row's
                                                                                                                                                            ' pair, the same way Kletka24_Sopr was chosen at the
                                                                                                                                                            ' sixth level.
                                                                                                                                                            ProverkaTr24 = 0

                                                                                                                                                            If ProverkaTr24 = 0 Then
                                                                                                                                                                If Kletka = Vt15_1 Then
                                                                                                                                                                    Kletka24_Tr = Vt15_2
                                                                                                                                                                    ProverkaTr24 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            If ProverkaTr24 = 0 Then
                                                                                                                                                                If Kletka = Vt15_2 Then
                                                                                                                                                                    Kletka24_Tr = Vt15_1
                                                                                                                                                                    ProverkaTr24 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            If ProverkaTr24 = 1 Then
                                                                                                                                                                ' This is the last test. If it fails, the search
                                                                                                                                                                ' continues with the next ninth-level row and then
                                                                                                                                                                ' back up through the outer loops.
                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(Kletka24_Tr) Then
                                                                                                                                                                    ' The returned cell comes from the outermost row.
                                                                                                                                                                    ' Every level above only decides whether it is
                                                                                                                                                                    ' accepted.
                                                                                                                                                                    myGlobalData.vPozicIgrok = Kletka20_1
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                    Exit Sub
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                End If

                                                                                                                                            Next
                                                                                                                                        End If

                                                                                                                                    End If

                                                                                                                                Next
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                End If

                                                                                                            End If

                                                                                                        Next
                                                                                                    End If
                                                                                                End If

                                                                                            End If
                                                                                        End If

                                                                                    End If

                                                                                Next
                                                                            End If
                                                                        End If

                                                                    End If

                                                                End If

                                                            Next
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

                Next
            End If

        Next

    End Sub
#End Region

#Region "выкинуть звезду оpplanning для 4Z"

#End Region

End Class

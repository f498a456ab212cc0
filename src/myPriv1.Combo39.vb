' Searches the position tables held in myGlobalData for one value to record as the move, with each
' candidate put through a chain of cell tests supplied by myGlobalData.f2. fCombo39 joins rows
' across the 27-, 24- and 15-column tables, and f3_Advantage_prize_9 picks between two cells of
' each player 24-row. Both methods share one exit protocol: on the first success they store the
' value in myGlobalData.vPozicIgrok, set vFlag3 to 1 and return at once. When nothing qualifies,
' neither method touches vPozicIgrok or vFlag3, so a caller sees vFlag3 only if it was cleared
' beforehand. The tables and their vNum row counts must be filled before either method is called.
Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a value by chaining rows across three tables. A 27-row gives a1..a3, and a 24-row
    ''' whose column 0 is one of them supplies the candidate. 15-rows keyed by the other two values
    ''' are checked against that 24-row, and finally a second 24-row with the same column 0 must
    ''' repeat its columns 2 and 3. With n = 2 it uses the vPozicIgrok tables with fAdvantage_loss_2
    ''' as the rejecting test; with n = 1 it uses the vPozicProtivnik tables with
    ''' fAdvantage_prize_4Z_2; any other n does nothing.
    ''' </summary>
    Private Sub fCombo39(ByVal n As Integer) 'связанные сднвр
        'вычислим общие очки
        If n = 2 Then
            ' Each 27-row supplies a1, a2 and a3, the three values that column 0 of the 24-rows
            ' and 15-rows is matched against below.
            For d27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                Dim a1, a2, a3, a4, a5 As Integer
                a1 = myGlobalData.vPozicIgrok27(d27, 0)
                a2 = myGlobalData.vPozicIgrok27(d27, 1)
                a3 = myGlobalData.vPozicIgrok27(d27, 2)
                a4 = myGlobalData.vPozicIgrok27(d27, 3)
                a5 = myGlobalData.vPozicIgrok27(d27, 4)
                ' All 24-rows are scanned for every 27-row, so the same 24-row can be examined
                ' once for each 27-row that contains its column 0.
                For d24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                    Dim b1, b2, b3, k, b4, b5, b6, vPoz15 As Integer
                    Dim x1, x2, x3 As Integer
                    b1 = myGlobalData.vPozicIgrok24(d24, 0)
                    ' Keeps only 24-rows whose column 0 equals a1, a2 or a3. Any other row jumps
                    ' to the label before Next d24, which works as Continue For. Example: a1..a3 =
                    ' 7, 12, 30 and column 0 = 12 passes, while 13 skips the row.
                    Select Case b1
                        Case a1, a2, a3
                        Case Else
                            GoTo lLoopCourse24
                    End Select
                    b2 = myGlobalData.vPozicIgrok24(d24, 1)
                    b3 = myGlobalData.vPozicIgrok24(d24, 4)
                    b4 = myGlobalData.vPozicIgrok24(d24, 5)
                    b5 = myGlobalData.vPozicIgrok24(d24, 2)
                    b6 = myGlobalData.vPozicIgrok24(d24, 3)
                    ' Column 0 is copied into vPoz15 because b1 is reused below as scratch for the
                    ' 15-table and second 24-table keys. vPoz15 keeps the original value, which
                    ' serves both as the join key for the second 24 scan and as the result written
                    ' on success.
                    vPoz15 = myGlobalData.vPozicIgrok24(d24, 0)
                    Dim aaadvan1, aaadvan2, aaadvan3 As Boolean
                    ' Columns 1, 4 and 5 of the 24-row must all give False from fAdvantage_loss_2;
                    ' a True on any of them drops the row. All three calls run before the test,
                    ' whatever their results.
                    aaadvan1 = myGlobalData.f2.fAdvantage_loss_2(b2)
                    aaadvan2 = myGlobalData.f2.fAdvantage_loss_2(b3)
                    aaadvan3 = myGlobalData.f2.fAdvantage_loss_2(b4)
                    If Not aaadvan1 And Not aaadvan2 And Not aaadvan3 Then
                        'у игрока нет мисера
                        Dim v1, v2 As Integer
                        Dim vval_1, vval_2, vval_3, vIgr15 As Integer
                        Dim flag1, flagIsRes As Integer
                        'ищем общие очки из 9
                        flagIsRes = 0
                        ' This Do While with Exit Do runs at most once and acts as a first-match
                        ' chooser. It sets v1 and v2 to the two values of a1..a3 other than b1;
                        ' for example a1..a3 = 7, 12, 30 with b1 = 12 gives v1 = 7 and v2 = 30.
                        ' The Select Case above already required b1 to be one of a1..a3, so
                        ' flagIsRes always ends as 1. If two a values are equal, the earliest
                        ' matching If decides.
                        Do While flagIsRes = 0
                            'проверяем b1 a1, a2, a3 (перебираем игроков)
                            If b1 = a1 Then
                                v1 = a2
                                v2 = a3
                                flagIsRes = 1
                                Exit Do
                            End If
                            If b1 = a2 Then
                                v1 = a1
                                v2 = a3
                                flagIsRes = 1
                                Exit Do
                            End If
                            If b1 = a3 Then
                                v1 = a1
                                v2 = a2
                                flagIsRes = 1
                                Exit Do
                            End If
                            Exit Do
                        Loop
                        If flagIsRes = 1 Then
                            'перебираем все остальные карты
                            For d15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                'перебираем варианты с общими очками
                                b1 = myGlobalData.vPozicIgrok15(d15, 0)
                                If b1 = v1 Or b1 = v2 Then
                                    Dim c2, c3, c4 As Integer
                                    vIgr15 = b1
                                    ' Column 0 is read again into vval_1 here; vIgr15 holds the
                                    ' same value and is the one used in the later matches.
                                    vval_1 = myGlobalData.vPozicIgrok15(d15, 0)
                                    vval_2 = myGlobalData.vPozicIgrok15(d15, 1)
                                    vval_3 = myGlobalData.vPozicIgrok15(d15, 2)
                                    c2 = myGlobalData.vPozicIgrok15(d15, 6)
                                    c3 = myGlobalData.vPozicIgrok15(d15, 7)
                                    c4 = myGlobalData.vPozicIgrok15(d15, 3)
                                    Dim adv1, adv2 As Boolean
                                    adv1 = myGlobalData.f2.fAdvantage_loss_2(c2)
                                    adv2 = myGlobalData.f2.fAdvantage_loss_2(c3)
                                    ' The row is dropped if fAdvantage_loss_2 gives True for
                                    ' either column 6 or column 7.
                                    If Not adv1 And Not adv2 Then
                                        'разбор 15 (c2 c3 c4)
                                        Dim x As Integer
                                        flag1 = 0
                                        ' Sets k to whichever of v1 and v2 this 15-row does not
                                        ' start with. The row already passed the v1/v2 test, so
                                        ' flag1 always becomes 1. Example: v1 = 7, v2 = 30 and
                                        ' vIgr15 = 30 give k = 7.
                                        Do While flag1 = 0
                                            If vIgr15 = v1 Then
                                                k = v2
                                                flag1 = 1
                                                Exit Do
                                            End If
                                            If vIgr15 = v2 Then
                                                k = v1
                                                flag1 = 1
                                                Exit Do
                                            End If
                                            Exit Do
                                        Loop
                                        If flag1 = 1 Then
                                            ' The remaining value of the 27-row must itself pass
                                            ' the same rejecting test, otherwise the whole 15-row
                                            ' is skipped.
                                            adv1 = myGlobalData.f2.fAdvantage_loss_2(k)
                                            If Not adv1 Then
                                                'v3-лучшая х
                                                flag1 = 0
                                                ' Sets x to whichever of vval_2 and vval_3 is not
                                                ' found among the 24-row's columns 4 and 5 (b3, b4).
                                                ' vval_2 is checked against both before vval_3, so
                                                ' if both appear, x = vval_3. Example: vval_2 = 5,
                                                ' vval_3 = 9, b3 = 11, b4 = 5 gives x = 9. If
                                                ' neither appears, flag1 stays 0 and the row is
                                                ' skipped.
                                                Do While flag1 = 0
                                                    If vval_2 = b3 Then
                                                        x = vval_3
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_2 = b4 Then
                                                        x = vval_3
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_3 = b3 Then
                                                        x = vval_2
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_3 = b4 Then
                                                        x = vval_2
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    Exit Do
                                                Loop
                                                If flag1 = 1 Then
                                                    adv1 = myGlobalData.f2.fAdvantage_loss_2(x)
                                                    If Not adv1 Then
                                                        ' Second pass over the 15-table, for rows with the
                                                        ' same column 0 as the row chosen above. adv3
                                                        ' rejects any row whose column 3 equals c4, so the
                                                        ' d15 row itself never passes here, and a second row
                                                        ' with a different column 3 is required.
                                                        For d20 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                            b1 = myGlobalData.vPozicIgrok15(d20, 0)
                                                            If b1 = vIgr15 Then
                                                                Dim t1, t2, t3 As Integer
                                                                t1 = myGlobalData.vPozicIgrok15(d20, 0)
                                                                t2 = myGlobalData.vPozicIgrok15(d20, 1)
                                                                t3 = myGlobalData.vPozicIgrok15(d20, 2)
                                                                x1 = myGlobalData.vPozicIgrok15(d20, 6)
                                                                x2 = myGlobalData.vPozicIgrok15(d20, 7)
                                                                x3 = myGlobalData.vPozicIgrok15(d20, 3)
                                                                Dim adv3, adv4, adv5 As Boolean
                                                                ' Unlike the other adv flags, adv3 is a plain
                                                                ' comparison and calls nothing in f2.
                                                                adv3 = (x3 = c4)
                                                                adv4 = myGlobalData.f2.fAdvantage_loss_2(x1)
                                                                adv5 = myGlobalData.f2.fAdvantage_loss_2(x2)
                                                                If Not adv3 And Not adv4 And Not adv5 Then
                                                                    ' Scans the 24-table again for rows whose column 0
                                                                    ' equals vPoz15. The d24 row is one of them; for it
                                                                    ' y2..y6 equal b2..b6, its three tests and the pair
                                                                    ' test pass as before, and the outcome then rests
                                                                    ' only on the x4 check.
                                                                    For d24b = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                        b1 = myGlobalData.vPozicIgrok24(d24b, 0)
                                                                        If b1 = vPoz15 Then
                                                                            Dim y1, y2, y3, y4, y5, y6 As Integer
                                                                            y2 = myGlobalData.vPozicIgrok24(d24b, 1)
                                                                            y3 = myGlobalData.vPozicIgrok24(d24b, 4)
                                                                            y4 = myGlobalData.vPozicIgrok24(d24b, 5)
                                                                            y5 = myGlobalData.vPozicIgrok24(d24b, 2)
                                                                            y6 = myGlobalData.vPozicIgrok24(d24b, 3)
                                                                            y1 = myGlobalData.vPozicIgrok24(d24b, 0)
                                                                            Dim adv6, adv7, adv8 As Boolean
                                                                            adv6 = myGlobalData.f2.fAdvantage_loss_2(y2)
                                                                            adv7 = myGlobalData.f2.fAdvantage_loss_2(y3)
                                                                            adv8 = myGlobalData.f2.fAdvantage_loss_2(y4)
                                                                            If Not adv6 And Not adv7 And Not adv8 Then
                                                                                ' x4 and flag2 are declared inside the loop, so
                                                                                ' flag2 is reset just below for the same reason as
                                                                                ' the other flags.
                                                                                Dim x4, flag2 As Integer
                                                                                flag2 = 0
                                                                                ' Sets x4 to whichever of t2 and t3 is not matched,
                                                                                ' comparing y3 against t2 and t3 first and only then
                                                                                ' y4. This order differs from the x search above,
                                                                                ' which tried vval_2 against both columns first.
                                                                                ' Example: t2 = 4, t3 = 8, y3 = 8 gives x4 = 4. No
                                                                                ' match leaves flag2 at 0 and the row is skipped.
                                                                                Do While flag2 = 0
                                                                                    If y3 = t2 Then
                                                                                        x4 = t3
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y3 = t3 Then
                                                                                        x4 = t2
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y4 = t2 Then
                                                                                        x4 = t3
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y4 = t3 Then
                                                                                        x4 = t2
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    Exit Do
                                                                                Loop
                                                                                If flag2 = 1 Then
                                                                                    ' adv6 is reused here for the test on x4; its
                                                                                    ' earlier value for y2 has already been consumed.
                                                                                    adv6 = myGlobalData.f2.fAdvantage_loss_2(x4)
                                                                                    If Not adv6 Then
                                                                                        Dim flag_t1 As Integer
                                                                                        flag_t1 = 0
                                                                                        ' This single-pass loop only turns the pair test
                                                                                        ' into flag_t1. And binds tighter than Or, so the
                                                                                        ' condition reads (y5 = b5 And y6 = b6) Or (y5 = b6
                                                                                        ' And y6 = b5): columns 2 and 3 of both 24-rows must
                                                                                        ' hold the same two values in either order. Example:
                                                                                        ' b5 = 3, b6 = 6 passes with y5 = 6, y6 = 3 but
                                                                                        ' fails with y5 = 3, y6 = 3.
                                                                                        Do While flag_t1 = 0
                                                                                            If y5 = b5 And y6 = b6 Or y5 = b6 And y6 = b5 Then
                                                                                                flag_t1 = 1
                                                                                                Exit Do
                                                                                            End If
                                                                                            Exit Do
                                                                                        Loop
                                                                                        If flag_t1 = 1 Then
                                                                                            ' The stored result is column 0 of the first 24-row
                                                                                            ' (vPoz15), not a value from a 15-row or the 27-row.
                                                                                            ' Setting vFlag3 and calling Exit Sub leave all
                                                                                            ' nested loops, so the first combination in table
                                                                                            ' order wins.
                                                                                            myGlobalData.vPozicIgrok = vPoz15
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next d24b
                                                                End If
                                                            End If
                                                        Next d20
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next d15
                        End If
                    End If
' This label must stay directly before Next d24, so that a row rejected by the Select Case moves
' on to the next 24-row for the same 27-row.
lLoopCourse24:
                Next d24
            Next d27
        End If
        ' Same search as the n = 2 branch, run over the opponent tables, with
        ' fAdvantage_prize_4Z_2 in every place where that branch calls fAdvantage_loss_2. Column
        ' roles and matching order are identical, so the two branches stay equivalent only if they
        ' are edited together.
        If n = 1 Then
            'проверка для сднвр
            For d27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                Dim a1, a2, a3, a4, a5 As Integer
                a1 = myGlobalData.vPozicProtivnik27(d27, 0)
                a2 = myGlobalData.vPozicProtivnik27(d27, 1)
                a3 = myGlobalData.vPozicProtivnik27(d27, 2)
                a4 = myGlobalData.vPozicProtivnik27(d27, 3)
                a5 = myGlobalData.vPozicProtivnik27(d27, 4)
                'перебираем   пятерку с 24
                For d24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                    Dim b1, b2, b3, k, b4, b5, b6, vPoz15 As Integer
                    Dim x1, x2, x3 As Integer
                    b1 = myGlobalData.vPozicProtivnik24(d24, 0)
                    ' As above, the GoTo skips 24-rows whose column 0 is not one of a1..a3 and
                    ' continues with the next d24.
                    Select Case b1
                        Case a1, a2, a3
                        Case Else
                            GoTo l_loopCourseProt24
                    End Select
                    b2 = myGlobalData.vPozicProtivnik24(d24, 1)
                    b3 = myGlobalData.vPozicProtivnik24(d24, 4)
                    b4 = myGlobalData.vPozicProtivnik24(d24, 5)
                    b5 = myGlobalData.vPozicProtivnik24(d24, 2)
                    b6 = myGlobalData.vPozicProtivnik24(d24, 3)
                    ' vPoz15 keeps column 0 for the same reason as in the first branch: b1 is
                    ' overwritten by the 15-table and second 24-table keys.
                    vPoz15 = myGlobalData.vPozicProtivnik24(d24, 0)
                    Dim aaadvan1, aaadvan2, aaadvan3 As Boolean
                    ' In this branch a True from fAdvantage_prize_4Z_2 on column 1, 4 or 5 drops
                    ' the 24-row.
                    aaadvan1 = myGlobalData.f2.fAdvantage_prize_4Z_2(b2)
                    aaadvan2 = myGlobalData.f2.fAdvantage_prize_4Z_2(b3)
                    aaadvan3 = myGlobalData.f2.fAdvantage_prize_4Z_2(b4)
                    If Not aaadvan1 And Not aaadvan2 And Not aaadvan3 Then
                        'у игрока нет мисера
                        Dim v1, v2 As Integer
                        Dim vval_1, vval_2, vval_3, vIgr15 As Integer
                        Dim flag1, flagIsRes As Integer
                        'ищем общие очки
                        flagIsRes = 0
                        ' Gives v1 and v2 the two of a1..a3 other than b1; flagIsRes always ends
                        ' as 1 because of the Select Case above.
                        Do While flagIsRes = 0
                            'проверяем b1 a1, a2, a3
                            If b1 = a1 Then
                                v1 = a2
                                v2 = a3
                                flagIsRes = 1
                                Exit Do
                            End If
                            If b1 = a2 Then
                                v1 = a1
                                v2 = a3
                                flagIsRes = 1
                                Exit Do
                            End If
                            If b1 = a3 Then
                                v1 = a1
                                v2 = a2
                                flagIsRes = 1
                                Exit Do
                            End If
                            Exit Do
                        Loop
                        If flagIsRes = 1 Then
                            'сейчас v1 и v2-вышли
                            For d15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                'перебираем варианты с этими очками
                                b1 = myGlobalData.vPozicProtivnik15(d15, 0)
                                ' Only 15-rows starting with v1 or v2 are examined, and columns 6
                                ' and 7 must both pass fAdvantage_prize_4Z_2.
                                If b1 = v1 Or b1 = v2 Then
                                    Dim c2, c3, c4 As Integer
                                    vIgr15 = b1
                                    vval_1 = myGlobalData.vPozicProtivnik15(d15, 0)
                                    vval_2 = myGlobalData.vPozicProtivnik15(d15, 1)
                                    vval_3 = myGlobalData.vPozicProtivnik15(d15, 2)
                                    c2 = myGlobalData.vPozicProtivnik15(d15, 6)
                                    c3 = myGlobalData.vPozicProtivnik15(d15, 7)
                                    c4 = myGlobalData.vPozicProtivnik15(d15, 3)
                                    Dim adv1, adv2 As Boolean
                                    adv1 = myGlobalData.f2.fAdvantage_prize_4Z_2(c2)
                                    adv2 = myGlobalData.f2.fAdvantage_prize_4Z_2(c3)
                                    If Not adv1 And Not adv2 Then
                                        'разбор 15 (c2 c3 c4)
                                        Dim x As Integer
                                        flag1 = 0
                                        ' k becomes the other value of the v1/v2 pair; flag1 is
                                        ' always 1 here because the row passed the v1/v2 test.
                                        Do While flag1 = 0
                                            If vIgr15 = v1 Then
                                                k = v2
                                                flag1 = 1
                                                Exit Do
                                            End If
                                            If vIgr15 = v2 Then
                                                k = v1
                                                flag1 = 1
                                                Exit Do
                                            End If
                                            Exit Do
                                        Loop
                                        If flag1 = 1 Then
                                            adv1 = myGlobalData.f2.fAdvantage_prize_4Z_2(k)
                                            If Not adv1 Then
                                                'v3-лучшая х
                                                flag1 = 0
                                                ' x is the one of vval_2 and vval_3 not found in b3
                                                ' or b4, checked in the same order as in the first
                                                ' branch.
                                                Do While flag1 = 0
                                                    If vval_2 = b3 Then
                                                        x = vval_3
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_2 = b4 Then
                                                        x = vval_3
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_3 = b3 Then
                                                        x = vval_2
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    If vval_3 = b4 Then
                                                        x = vval_2
                                                        flag1 = 1
                                                        Exit Do
                                                    End If
                                                    Exit Do
                                                Loop
                                                If flag1 = 1 Then
                                                    adv1 = myGlobalData.f2.fAdvantage_prize_4Z_2(x)
                                                    If Not adv1 Then
                                                        ' The second 15-row must share column 0 with the
                                                        ' first and, through adv3, differ from it in column
                                                        ' 3.
                                                        For d20 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                            b1 = myGlobalData.vPozicProtivnik15(d20, 0)
                                                            If b1 = vIgr15 Then
                                                                Dim t1, t2, t3 As Integer
                                                                t1 = myGlobalData.vPozicProtivnik15(d20, 0)
                                                                t2 = myGlobalData.vPozicProtivnik15(d20, 1)
                                                                t3 = myGlobalData.vPozicProtivnik15(d20, 2)
                                                                x1 = myGlobalData.vPozicProtivnik15(d20, 6)
                                                                x2 = myGlobalData.vPozicProtivnik15(d20, 7)
                                                                x3 = myGlobalData.vPozicProtivnik15(d20, 3)
                                                                Dim adv3, adv4, adv5 As Boolean
                                                                adv3 = (x3 = c4)
                                                                adv4 = myGlobalData.f2.fAdvantage_prize_4Z_2(x1)
                                                                adv5 = myGlobalData.f2.fAdvantage_prize_4Z_2(x2)
                                                                If Not adv3 And Not adv4 And Not adv5 Then
                                                                    For d24b = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                        b1 = myGlobalData.vPozicProtivnik24(d24b, 0)
                                                                        ' Only 24-rows with the same column 0 as the first
                                                                        ' are joined here, including the d24 row itself.
                                                                        If b1 = vPoz15 Then
                                                                            Dim y1, y2, y3, y4, y5, y6 As Integer
                                                                            y2 = myGlobalData.vPozicProtivnik24(d24b, 1)
                                                                            y3 = myGlobalData.vPozicProtivnik24(d24b, 4)
                                                                            y4 = myGlobalData.vPozicProtivnik24(d24b, 5)
                                                                            y5 = myGlobalData.vPozicProtivnik24(d24b, 2)
                                                                            y6 = myGlobalData.vPozicProtivnik24(d24b, 3)
                                                                            y1 = myGlobalData.vPozicProtivnik24(d24b, 0)
                                                                            Dim adv6, adv7, adv8 As Boolean
                                                                            adv6 = myGlobalData.f2.fAdvantage_prize_4Z_2(y2)
                                                                            adv7 = myGlobalData.f2.fAdvantage_prize_4Z_2(y3)
                                                                            adv8 = myGlobalData.f2.fAdvantage_prize_4Z_2(y4)
                                                                            If Not adv6 And Not adv7 And Not adv8 Then
                                                                                Dim x4, flag2 As Integer
                                                                                flag2 = 0
                                                                                ' x4 is the one of t2 and t3 matched by neither y3
                                                                                ' nor y4, with y3 tried first.
                                                                                Do While flag2 = 0
                                                                                    If y3 = t2 Then
                                                                                        x4 = t3
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y3 = t3 Then
                                                                                        x4 = t2
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y4 = t2 Then
                                                                                        x4 = t3
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    If y4 = t3 Then
                                                                                        x4 = t2
                                                                                        flag2 = 1
                                                                                        Exit Do
                                                                                    End If
                                                                                    Exit Do
                                                                                Loop
                                                                                If flag2 = 1 Then
                                                                                    adv6 = myGlobalData.f2.fAdvantage_prize_4Z_2(x4)
                                                                                    If Not adv6 Then
                                                                                        Dim flag_t1 As Integer
                                                                                        flag_t1 = 0
                                                                                        Do While flag_t1 = 0
                                                                                            ' Columns 2 and 3 of both 24-rows must form the same
                                                                                            ' unordered pair, with the same precedence as in the
                                                                                            ' first branch.
                                                                                            If y5 = b5 And y6 = b6 Or y5 = b6 And y6 = b5 Then
                                                                                                flag_t1 = 1
                                                                                                Exit Do
                                                                                            End If
                                                                                            Exit Do
                                                                                        Loop
                                                                                        If flag_t1 = 1 Then
                                                                                            ' The opponent branch also writes its result into
                                                                                            ' myGlobalData.vPozicIgrok and sets vFlag3, exactly
                                                                                            ' as the n = 2 branch does.
                                                                                            myGlobalData.vPozicIgrok = vPoz15
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next d24b
                                                                End If
                                                            End If
                                                        Next d20
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next d15
                        End If
                    End If
l_loopCourseProt24:
                Next d24
            Next d27
        End If
    End Sub
    ''' <summary>
    ''' Scans the player 24-rows, where each row offers two candidates, column 1 (k1) and column 0
    ''' (g3), placed relative to the pair in columns 2 and 3. The first row that passes the joint
    ''' condition supplies the value, provided one of its candidates also wins the neighbour count
    ''' and passes its own checks. That value is stored in vPozicIgrok, and vFlag3 is set.
    ''' </summary>
    Private Sub f3_Advantage_prize_9()
        'сдн в д меняется м на 4
        For d20 = 0 To myGlobalData.vNumPozicIgrok24 - 1
            'перебираем 24
            Dim t1, k1, t3, t31 As Integer
            Dim k2 As Boolean
            Dim g1, g2, g3 As Integer
            Dim p22 As Integer
            ' Column roles: 1 is k1, 4 and 5 are t3 and t31, 2 and 3 are g1 and g2, and 0 is g3,
            ' the same layout fCombo39 reads.
            k1 = myGlobalData.vPozicIgrok24(d20, 1)
            t3 = myGlobalData.vPozicIgrok24(d20, 4)
            t31 = myGlobalData.vPozicIgrok24(d20, 5)
            g1 = myGlobalData.vPozicIgrok24(d20, 2)
            g2 = myGlobalData.vPozicIgrok24(d20, 3)
            g3 = myGlobalData.vPozicIgrok24(d20, 0)
            ' A row qualifies when fPosRoundPos links g3 to g1 or g2, links g1 to g2, and links k1
            ' to g1 or g2. In addition, fNotToLoseAdvantage with g1, -1 and 2 must hold for t3,
            ' t31, g3 and k1. And and Or do not short-circuit, so every call in this condition
            ' runs for each row, whatever the earlier results.
            If (myGlobalData.f2.fPosRoundPos(g3, g1) Or myGlobalData.f2.fPosRoundPos(g3, g2)) And myGlobalData.f2.fPosRoundPos(g1, g2) And (myGlobalData.f2.fPosRoundPos(k1, g1) Or myGlobalData.f2.fPosRoundPos(k1, g2)) And (myGlobalData.f2.fNotToLoseAdvantage(t3, g1, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(t31, g1, -1, 2)) And myGlobalData.f2.fNotToLoseAdvantage(g3, g1, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(k1, g1, -1, 2) Then
                ' Both candidates are scored with fCountSymbolsInRadius using radius argument 1
                ' and myGlobalData.Igrok, and the larger count decides which candidate is tried.
                p22 = myGlobalData.f2.fCountSymbolsInRadius(k1, 1, myGlobalData.Igrok)
                t1 = myGlobalData.f2.fCountSymbolsInRadius(g3, 1, myGlobalData.Igrok)
                ' k1 is tried when its count is at least 2 and not below g3's count. Example: p22
                ' = 3, t1 = 1 tries only k1; p22 = 2, t1 = 2 tries k1 first and then g3 if k1 is
                ' refused; p22 = 1 never tries k1.
                If p22 >= 2 And p22 >= t1 Then
                    'r
                    k2 = myGlobalData.f2.fCourseIsResolved(k1, 2)
                    ' k1 is accepted only if fCourseIsResolved(k1, 2) holds and the other
                    ' candidate, g3, passes fNotToLoseAdvantage with last argument 1. Both calls
                    ' run even when k2 is False.
                    If k2 And myGlobalData.f2.fNotToLoseAdvantage(g3, g1, -1, 1) Then
                        myGlobalData.vPozicIgrok = k1
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
                'u
                If t1 >= 2 And t1 >= p22 Then
                    k2 = myGlobalData.f2.fCourseIsResolved(g3, 2)
                    ' Mirrors the k1 case: g3 is written only if fCourseIsResolved(g3, 2) holds
                    ' and k1 passes fNotToLoseAdvantage with last argument 1. Otherwise the scan
                    ' goes on to the next row.
                    If k2 And myGlobalData.f2.fNotToLoseAdvantage(k1, g1, -1, 1) Then
                        myGlobalData.vPozicIgrok = g3
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            End If
        Next d20
    End Sub
End Class

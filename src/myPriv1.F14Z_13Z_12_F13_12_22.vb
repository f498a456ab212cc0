' Searches the position tables in myGlobalData for patterns built from several rows that are
' joined by shared keys, and passes each value that qualifies to fMass3_Mass26. Each of the two
' methods runs its search twice. The first pass uses the vPozicIgrok tables with fAdvantage_loss.
' The second uses the vPozicProtivnik tables with fAdvantage_prize_4Z in its place, and passes 1
' instead of 2 as the fourth argument so the results of the two passes can be told apart. A row
' joins when its column 0 equals a parent row's key or one of the parent row's columns 1 and 2,
' and candidates are dropped when their column-3 values or column-6/7 pairs repeat ones already
' chosen. Neither method returns a value, so the tables and the class-level Igrok, Protivnik and n
' must be set before either runs.
Partial Public Class myPriv1
#Region " 2013 "

    ''' <summary>
    ''' Takes each table-20 row whose column 1 passes the check, joins a table-27 row and a first
    ''' table-15 row that share its column-0 key, then a second table-15 row keyed by one of the 27
    ''' row's columns 1 and 2. If the two 15 rows share a value in columns 1 and 2, up to three
    ''' values go to fMass3_Mass26 with third argument 4: the second 15 row's columns 6 and 7, and
    ''' its unshared column. Each of the three is sent only when the other two pass the side's
    ''' advantage check.
    ''' </summary>
    Private Sub fF14Z_13Z_12_Plus_13Z_22_Plus_12_22()

        Dim i20 As Integer
        Dim i27 As Integer
        Dim i15, i151 As Integer

        ' All Pos* locals live at method level, so they keep values from earlier rows. The code
        ' only reads values it has just assigned on the current path, and the i_4 and i_22 flags
        ' guard the two that are set conditionally.
        Dim PosIgrok0 As Integer
        Dim PosIgrok1, PosIgrok2, PosIgrok3, PosIgrok4, PosIgrok5 As Integer
        ' The prefixes 15 and 151 tell which loop filled a variable, not which table it came from:
        ' here the PosIgrok15_* values are read from table 27, and PosIgrok15_6 holds the 27 row's
        ' column 4, not a column 6.
        Dim PosIgrok15_0, PosIgrok15_1, PosIgrok15_2, PosIgrok15_3, PosIgrok15_6, PosIgrok15_7 As Integer
        Dim PosIgrok151_0, PosIgrok151_1, PosIgrok151_2, PosIgrok151_3, PosIgrok151_6, PosIgrok151_7 As Integer
        Dim PosIgrok0_1, PosIgrok1_1, PosIgrok2_1, PosIgrok3_1, PosIgrok1_6, PosIgrok1_7 As Integer
        Dim PosIgrok0_2, PosIgrok22_1, PosIgrok22_2 As Integer

        ' Igrok pass. A count of zero skips the whole pass. PosIgrok0, taken from column 0, is the
        ' key that the first two inner scans match on.
        For i20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
            ' Only columns 0 and 1 of the table-20 row are used below: column 1 goes to
            ' fAdvantage_loss here and to fCheck_3Z further down.
            PosIgrok0 = myGlobalData.vPozicIgrok20(i20, 0) : PosIgrok1 = myGlobalData.vPozicIgrok20(i20, 1) : PosIgrok3 = myGlobalData.vPozicIgrok20(i20, 3) : PosIgrok4 = myGlobalData.vPozicIgrok20(i20, 4) : PosIgrok5 = myGlobalData.vPozicIgrok20(i20, 5)

            ' A row whose column 1 fails fAdvantage_loss adds nothing, so all the nested scans are
            ' skipped for it.
            If Not (f2.fAdvantage_loss(PosIgrok1)) Then
                ' Linear scan of table 27 for every row with the same key. Each match starts its
                ' own search, so one table-20 row can lead to many fMass3_Mass26 calls, and this
                ' code does not remove repeats.
                For i27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                    Dim PosIgrok27_0 As Integer = myGlobalData.vPozicIgrok27(i27, 0)
                    If PosIgrok27_0 = PosIgrok0 Then
                        ' The 27 row's columns 1 and 2 are the keys used to find the second 15
                        ' row. Columns 3 and 4 are the values that both 15 rows' column 3 must
                        ' avoid.
                        PosIgrok15_0 = myGlobalData.vPozicIgrok27(i27, 0) : PosIgrok15_1 = myGlobalData.vPozicIgrok27(i27, 1) : PosIgrok15_2 = myGlobalData.vPozicIgrok27(i27, 2)
                        PosIgrok15_3 = myGlobalData.vPozicIgrok27(i27, 3) : PosIgrok15_6 = myGlobalData.vPozicIgrok27(i27, 4)

                        If True Then
                            ' First table-15 scan over the same key. In the worst case the work
                            ' grows with rows20 × rows27 × rows15 × rows15.
                            For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                Dim PosIgrok15_00 As Integer = myGlobalData.vPozicIgrok15(i15, 0)
                                If PosIgrok15_00 = PosIgrok0 Then
                                    ' Columns 1 and 2 of this row are what the i_22 step matches
                                    ' against later. Column 3 is the value tested for uniqueness
                                    ' just below.
                                    PosIgrok151_0 = myGlobalData.vPozicIgrok15(i15, 0) : PosIgrok151_1 = myGlobalData.vPozicIgrok15(i15, 1) : PosIgrok151_2 = myGlobalData.vPozicIgrok15(i15, 2)
                                    PosIgrok151_6 = myGlobalData.vPozicIgrok15(i15, 6) : PosIgrok151_7 = myGlobalData.vPozicIgrok15(i15, 7)
                                    PosIgrok151_3 = myGlobalData.vPozicIgrok15(i15, 3)


                                    ' Example: a column 3 of 5 checked against 27-row values 5 and
                                    ' 8 drops this row. With 6 against 5 and 8 the row is kept.
                                    If PosIgrok151_3 <> PosIgrok15_3 And PosIgrok151_3 <> PosIgrok15_6 Then 'проверяем, чтобы одного и того же зверя не объявили дважды
                                        ' Second table-15 scan over the whole table. It is keyed
                                        ' by the 27 row's columns 1 or 2, not by PosIgrok0. If
                                        ' that key also equals PosIgrok0, the row chosen by i15
                                        ' can come up again, but the column-3 test below rejects
                                        ' it because its column 3 equals PosIgrok151_3.
                                        For i151 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            Dim PosIgrok151_01 As Integer = myGlobalData.vPozicIgrok15(i151, 0)
                                            ' OrElse skips the second comparison once the first is
                                            ' true. Either way, the row's key is one member of the
                                            ' 27 row's pair, and the i_4 step relies on this.
                                            If PosIgrok151_01 = PosIgrok15_1 OrElse PosIgrok151_01 = PosIgrok15_2 Then

                                                PosIgrok0_1 = myGlobalData.vPozicIgrok15(i151, 0)
                                                PosIgrok1_1 = myGlobalData.vPozicIgrok15(i151, 1) : PosIgrok2_1 = myGlobalData.vPozicIgrok15(i151, 2)
                                                PosIgrok1_6 = myGlobalData.vPozicIgrok15(i151, 6) : PosIgrok1_7 = myGlobalData.vPozicIgrok15(i151, 7)
                                                PosIgrok3_1 = myGlobalData.vPozicIgrok15(i151, 3)


                                                ' Column 3 of the second 15 row must differ from all
                                                ' three column-3 style values taken so far. This
                                                ' also stops one table-15 row from filling both
                                                ' 15-row roles.
                                                If PosIgrok3_1 <> PosIgrok15_3 And PosIgrok3_1 <> PosIgrok15_6 And PosIgrok3_1 <> PosIgrok151_3 Then 'проверяем, чтобы одного и того же зверя не объявили трижды

                                                    'PosIgrok0_1 - Количество 4-х
                                                    'Продолжение расчета 4-х
                                                    Dim i_4 As Integer


                                                    ' i_4 is declared inside the loop without an
                                                    ' initializer, and Visual Basic keeps such a local's
                                                    ' value across loop iterations. The explicit reset
                                                    ' is therefore needed before each use.
                                                    i_4 = 0
                                                    ' Sets PosIgrok0_2 to the member of the 27 row's
                                                    ' pair that did not match the second 15 row's key.
                                                    ' Example: columns 1 and 2 of 7 and 9 with a key of
                                                    ' 9 give PosIgrok0_2 = 7. If both columns are equal,
                                                    ' the first branch wins and that same value comes
                                                    ' back.
                                                    If i_4 = 0 Then
                                                        If PosIgrok151_01 = PosIgrok15_1 Then
                                                            PosIgrok0_2 = PosIgrok15_2
                                                            i_4 = 1
                                                        End If
                                                    End If
                                                    If i_4 = 0 Then
                                                        If PosIgrok151_01 = PosIgrok15_2 Then
                                                            PosIgrok0_2 = PosIgrok15_1
                                                            i_4 = 1
                                                        End If
                                                    End If
                                                    ' A row gets here only if its key equals one member
                                                    ' of the pair, so one of the two branches above
                                                    ' always sets i_4 to 1 and this test always passes.
                                                    If i_4 = 1 Then
                                                        ' The other pair member must pass fAdvantage_loss,
                                                        ' and fCheck_3Z must be false for it together with
                                                        ' the table-20 row's column 1 and n. And does not
                                                        ' short-circuit, so both calls run even when the
                                                        ' first already fails.
                                                        If Not (f2.fAdvantage_loss(PosIgrok0_2)) And Not (f2.fCheck_3Z(PosIgrok0_2, PosIgrok1, n)) Then
                                                            'PosIgrok1_1 - 4-ка
                                                            'PosIgrok0_2 - еще один зверь

                                                            'PosIgrok2_1 - Количество кадров
                                                            'Продолжение расчета 22
                                                            Dim i_22 As Integer


                                                            ' Needs the same loop-local reset as i_4.
                                                            i_22 = 0
                                                            ' Looks for a value shared by the two 15 rows'
                                                            ' columns 1 and 2. It compares second row against
                                                            ' first in the order (1,1), (1,2), (2,1), (2,2), and
                                                            ' the first match wins. PosIgrok22_1 becomes the
                                                            ' first row's other value and PosIgrok22_2 the
                                                            ' second row's other value. Example: first row 3 and
                                                            ' 5, second row 5 and 8: the second test matches,
                                                            ' giving PosIgrok22_1 = 3 and PosIgrok22_2 = 8.
                                                            If i_22 = 0 Then
                                                                If PosIgrok1_1 = PosIgrok151_1 Then
                                                                    PosIgrok22_1 = PosIgrok151_2 : PosIgrok22_2 = PosIgrok2_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok1_1 = PosIgrok151_2 Then
                                                                    PosIgrok22_1 = PosIgrok151_1 : PosIgrok22_2 = PosIgrok2_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok2_1 = PosIgrok151_1 Then
                                                                    PosIgrok22_1 = PosIgrok151_2 : PosIgrok22_2 = PosIgrok1_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok2_1 = PosIgrok151_2 Then
                                                                    PosIgrok22_1 = PosIgrok151_1 : PosIgrok22_2 = PosIgrok1_1
                                                                    i_22 = 1
                                                                End If
                                                            End If

                                                            ' If the two rows share no value in columns 1 and 2,
                                                            ' i_22 stays 0 and nothing is sent for this
                                                            ' combination.
                                                            If i_22 = 1 Then
                                                                If True Then
                                                                    ' Each of the three candidates needs three things:
                                                                    ' fCourseIsResolved_2 must accept it with 2; Igrok
                                                                    ' must be "0", or "+" with
                                                                    ' fCheck_DangerousCagesAtDagger false for it; and
                                                                    ' the other two candidates must both pass
                                                                    ' fAdvantage_loss. Any other Igrok value sends
                                                                    ' nothing.
                                                                    If f2.fCourseIsResolved_2(PosIgrok1_6, 2) And ((Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok1_6))) Or Igrok = "0") And Not (f2.fAdvantage_loss(PosIgrok22_2)) And Not (f2.fAdvantage_loss(PosIgrok1_7)) Then
                                                                        ' Within this pass, the arguments after the first
                                                                        ' are fixed: 4 as the third, 2 as the fourth, and -1
                                                                        ' for the rest.
                                                                        fMass3_Mass26(PosIgrok1_6, -1, 4, 2, -1, -1, -1, -1) 'зверя PosIgrok1_6 можно выполнить на 14Z Игроку
                                                                    End If
                                                                    If f2.fCourseIsResolved_2(PosIgrok1_7, 2) And ((Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok1_7))) Or Igrok = "0") And Not (f2.fAdvantage_loss(PosIgrok1_6)) And Not (f2.fAdvantage_loss(PosIgrok22_2)) Then
                                                                        fMass3_Mass26(PosIgrok1_7, -1, 4, 2, -1, -1, -1, -1) 'зверя PosIgrok1_7 можно выполнить на 14Z Игроку
                                                                    End If
                                                                    ' The three tests are independent, so one
                                                                    ' combination can send zero to three values, and
                                                                    ' later combinations can send the same value again.
                                                                    If f2.fCourseIsResolved_2(PosIgrok22_2, 2) And ((Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok22_2))) Or Igrok = "0") And Not (f2.fAdvantage_loss(PosIgrok1_6)) And Not (f2.fAdvantage_loss(PosIgrok1_7)) Then
                                                                        fMass3_Mass26(PosIgrok22_2, -1, 4, 2, -1, -1, -1, -1) 'зверя PosIgrok22_2 можно выполнить на 14Z Игроку
                                                                    End If
                                                                End If
                                                            End If


                                                        End If
                                                    End If

                                                End If
                                            End If
                                        Next i151
                                    End If
                                End If
                            Next i15
                        End If
                    End If
                Next i27
            End If
        Next i20

        ' Opponent pass: the same search over vPozicProtivnik20, 27 and 15. fAdvantage_prize_4Z
        ' takes every role that fAdvantage_loss had, and the Protivnik flag replaces Igrok in the
        ' final tests.
        For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            PosIgrok0 = myGlobalData.vPozicProtivnik20(i20, 0) : PosIgrok1 = myGlobalData.vPozicProtivnik20(i20, 1) : PosIgrok3 = myGlobalData.vPozicProtivnik20(i20, 3) : PosIgrok4 = myGlobalData.vPozicProtivnik20(i20, 4) : PosIgrok5 = myGlobalData.vPozicProtivnik20(i20, 5)

            ' As in the first pass, a table-20 row whose column 1 fails the check is skipped, here
            ' using fAdvantage_prize_4Z.
            If Not (f2.fAdvantage_prize_4Z(PosIgrok1)) Then
                For i27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                    Dim PosIgrok27_0 As Integer = myGlobalData.vPozicProtivnik27(i27, 0)
                    If PosIgrok27_0 = PosIgrok0 Then
                        ' Column 4 of the 27 row again goes into PosIgrok15_6, as in the first
                        ' pass, and is one of the values column 3 must avoid.
                        PosIgrok15_0 = myGlobalData.vPozicProtivnik27(i27, 0) : PosIgrok15_1 = myGlobalData.vPozicProtivnik27(i27, 1) : PosIgrok15_2 = myGlobalData.vPozicProtivnik27(i27, 2)
                        PosIgrok15_3 = myGlobalData.vPozicProtivnik27(i27, 3) : PosIgrok15_6 = myGlobalData.vPozicProtivnik27(i27, 4)

                        If True Then
                            ' First table-15 scan keyed by the same column-0 value as the table-20
                            ' row.
                            For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                Dim PosIgrok15_00 As Integer = myGlobalData.vPozicProtivnik15(i15, 0)
                                If PosIgrok15_00 = PosIgrok0 Then
                                    PosIgrok151_0 = myGlobalData.vPozicProtivnik15(i15, 0) : PosIgrok151_1 = myGlobalData.vPozicProtivnik15(i15, 1) : PosIgrok151_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                                    PosIgrok151_6 = myGlobalData.vPozicProtivnik15(i15, 6) : PosIgrok151_7 = myGlobalData.vPozicProtivnik15(i15, 7)
                                    PosIgrok151_3 = myGlobalData.vPozicProtivnik15(i15, 3)


                                    ' The same column-3 uniqueness rule as in the first pass,
                                    ' against the 27 row's columns 3 and 4.
                                    If PosIgrok151_3 <> PosIgrok15_3 And PosIgrok151_3 <> PosIgrok15_6 Then 'проверяем, чтобы одного и того же зверя не объявили дважды
                                        ' Whole-table scan again; the column-3 test below keeps
                                        ' the i15 row out of the second 15-row role.
                                        For i151 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            Dim PosIgrok151_01 As Integer = myGlobalData.vPozicProtivnik15(i151, 0)
                                            If PosIgrok151_01 = PosIgrok15_1 OrElse PosIgrok151_01 = PosIgrok15_2 Then

                                                PosIgrok0_1 = myGlobalData.vPozicProtivnik15(i151, 0)
                                                PosIgrok1_1 = myGlobalData.vPozicProtivnik15(i151, 1) : PosIgrok2_1 = myGlobalData.vPozicProtivnik15(i151, 2)
                                                PosIgrok1_6 = myGlobalData.vPozicProtivnik15(i151, 6) : PosIgrok1_7 = myGlobalData.vPozicProtivnik15(i151, 7)
                                                PosIgrok3_1 = myGlobalData.vPozicProtivnik15(i151, 3)


                                                ' The second 15 row's column 3 must differ from all
                                                ' three earlier values.
                                                If PosIgrok3_1 <> PosIgrok15_3 And PosIgrok3_1 <> PosIgrok15_6 And PosIgrok3_1 <> PosIgrok151_3 Then 'проверяем, чтобы одного и того же зверя не объявили трижды

                                                    'PosIgrok0_1 - Количество 4-х
                                                    'Продолжение расчета 4-х
                                                    Dim i_4 As Integer


                                                    ' Needs the same loop-local reset as in the first
                                                    ' pass.
                                                    i_4 = 0
                                                    ' Sets PosIgrok0_2 to the member of the 27 row's
                                                    ' pair that is not the second 15 row's key; the
                                                    ' first branch wins when both members are equal.
                                                    If i_4 = 0 Then
                                                        If PosIgrok151_01 = PosIgrok15_1 Then
                                                            PosIgrok0_2 = PosIgrok15_2
                                                            i_4 = 1
                                                        End If
                                                    End If
                                                    If i_4 = 0 Then
                                                        If PosIgrok151_01 = PosIgrok15_2 Then
                                                            PosIgrok0_2 = PosIgrok15_1
                                                            i_4 = 1
                                                        End If
                                                    End If
                                                    ' Always true at this point, because the key was
                                                    ' admitted only if it matches one member of the
                                                    ' pair.
                                                    If i_4 = 1 Then
                                                        ' fCheck_3Z gets the same arguments as in the first
                                                        ' pass; only the advantage predicate changes.
                                                        If Not (f2.fAdvantage_prize_4Z(PosIgrok0_2)) And Not (f2.fCheck_3Z(PosIgrok0_2, PosIgrok1, n)) Then
                                                            'PosIgrok1_1 - 4-ка
                                                            'PosIgrok0_2 - еще один зверь


                                                            'PosIgrok2_1 - Количество кадров
                                                            'Продолжение расчета 22
                                                            Dim i_22 As Integer


                                                            ' The same shared-value search as in the first pass,
                                                            ' in the same test order, and it needs the same
                                                            ' reset.
                                                            i_22 = 0
                                                            If i_22 = 0 Then
                                                                If PosIgrok1_1 = PosIgrok151_1 Then
                                                                    PosIgrok22_1 = PosIgrok151_2 : PosIgrok22_2 = PosIgrok2_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok1_1 = PosIgrok151_2 Then
                                                                    PosIgrok22_1 = PosIgrok151_1 : PosIgrok22_2 = PosIgrok2_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok2_1 = PosIgrok151_1 Then
                                                                    PosIgrok22_1 = PosIgrok151_2 : PosIgrok22_2 = PosIgrok1_1
                                                                    i_22 = 1
                                                                End If
                                                            End If
                                                            If i_22 = 0 Then
                                                                If PosIgrok2_1 = PosIgrok151_2 Then
                                                                    PosIgrok22_1 = PosIgrok151_1 : PosIgrok22_2 = PosIgrok1_1
                                                                    i_22 = 1
                                                                End If
                                                            End If

                                                            ' With no shared value, i_22 stays 0 and this
                                                            ' combination sends nothing.
                                                            If i_22 = 1 Then
                                                                If True Then
                                                                    ' fCourseIsResolved_2 gets 1 here instead of 2, and
                                                                    ' the value is sent with fourth argument 1. This is
                                                                    ' what sets results from this pass apart from the
                                                                    ' Igrok pass in the calls to fMass3_Mass26.
                                                                    If f2.fCourseIsResolved_2(PosIgrok1_6, 1) And ((Protivnik = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok1_6))) Or Protivnik = "0") And Not (f2.fAdvantage_prize_4Z(PosIgrok22_2)) And Not (f2.fAdvantage_prize_4Z(PosIgrok1_7)) Then
                                                                        fMass3_Mass26(PosIgrok1_6, -1, 4, 1, -1, -1, -1, -1) 'зверя PosIgrok1_6 можно выполнить на 14Z Игроку
                                                                    End If
                                                                    If f2.fCourseIsResolved_2(PosIgrok1_7, 1) And ((Protivnik = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok1_7))) Or Protivnik = "0") And Not (f2.fAdvantage_prize_4Z(PosIgrok1_6)) And Not (f2.fAdvantage_prize_4Z(PosIgrok22_2)) Then
                                                                        fMass3_Mass26(PosIgrok1_7, -1, 4, 1, -1, -1, -1, -1) 'зверя PosIgrok1_7 можно выполнить на 14Z Игроку
                                                                    End If
                                                                    ' As in the first pass, the three candidate tests
                                                                    ' are independent, and each requires the other two
                                                                    ' candidates to pass fAdvantage_prize_4Z.
                                                                    If f2.fCourseIsResolved_2(PosIgrok22_2, 1) And ((Protivnik = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok22_2))) Or Protivnik = "0") And Not (f2.fAdvantage_prize_4Z(PosIgrok1_6)) And Not (f2.fAdvantage_prize_4Z(PosIgrok1_7)) Then
                                                                        fMass3_Mass26(PosIgrok22_2, -1, 4, 1, -1, -1, -1, -1) 'зверя PosIgrok22_2 можно выполнить на 14Z Игроку
                                                                    End If
                                                                End If
                                                            End If


                                                        End If
                                                    End If

                                                End If
                                            End If
                                        Next i151
                                    End If
                                End If
                            Next i15
                        End If
                    End If
                Next i27
            End If
        Next i20

    End Sub

    ''' <summary>
    ''' For each table-24 row that passes the entry checks, picks two different table-15 rows A and
    ''' B with the same key, then a table-15 row C keyed by one of B's columns 1 and 2. C's key is
    ''' sent to fMass3_Mass26 with third argument 10 when three values all pass the advantage check:
    ''' B's other pair member, and the unshared members of A's and C's columns 1 and 2. Rows count
    ''' as different only when their column-6/7 pairs differ in both orders.
    ''' </summary>
    Private Sub fF13_12_22_Plus_22_32_Plus_12_32()

        Dim i24 As Integer
        Dim i15, i152, i151 As Integer

        ' As in the other method, the locals live at method level and are only read after being
        ' set on the current path.
        Dim PosIgrok0 As Integer
        Dim PosIgrok1, PosIgrok2, PosIgrok3, PosIgrok4, PosIgrok5, PosIgrok6 As Integer
        Dim PosIgrok15_0, PosIgrok15_1, PosIgrok15_2, PosIgrok15_3, PosIgrok15_6, PosIgrok15_7 As Integer
        Dim PosIgrok152_0, PosIgrok152_1, PosIgrok152_2, PosIgrok152_3, PosIgrok152_6, PosIgrok152_7 As Integer
        Dim PosIgrok0_1, PosIgrok1_1, PosIgrok2_1, PosIgrok3_1, PosIgrok1_6, PosIgrok1_7 As Integer
        Dim PosIgrok0_2, PosIgrok22_1, PosIgrok22_2 As Integer

        ' Igrok pass over table 24. Column 0 is the join key, columns 1, 4 and 5 are
        ' advantage-checked, columns 2 and 3 are matched against A's column 3, and column 6 is
        ' tested in the "+" case.
        For i24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
            PosIgrok1 = myGlobalData.vPozicIgrok24(i24, 1) : PosIgrok4 = myGlobalData.vPozicIgrok24(i24, 4) : PosIgrok5 = myGlobalData.vPozicIgrok24(i24, 5)
            PosIgrok2 = myGlobalData.vPozicIgrok24(i24, 2) : PosIgrok3 = myGlobalData.vPozicIgrok24(i24, 3)
            PosIgrok0 = myGlobalData.vPozicIgrok24(i24, 0) : PosIgrok6 = myGlobalData.vPozicIgrok24(i24, 6)

            ' On entry, columns 1, 4 and 5 must all pass fAdvantage_loss, and Igrok must be "0",
            ' or "+" with column 6 equal to 0. And and Or do not short-circuit, so every call here
            ' runs.
            If Not (f2.fAdvantage_loss(PosIgrok1)) And Not (f2.fAdvantage_loss(PosIgrok4)) And Not (f2.fAdvantage_loss(PosIgrok5)) And ((Igrok = "0") Or (Igrok = "+" And PosIgrok6 = 0)) Then
                For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    Dim PosIgrok15_00 As Integer = myGlobalData.vPozicIgrok15(i15, 0)
                    ' Row A: a table-15 row with the same key as the table-24 row.
                    If PosIgrok15_00 = PosIgrok0 Then
                        PosIgrok15_0 = myGlobalData.vPozicIgrok15(i15, 0) : PosIgrok15_1 = myGlobalData.vPozicIgrok15(i15, 1) : PosIgrok15_2 = myGlobalData.vPozicIgrok15(i15, 2)
                        PosIgrok15_6 = myGlobalData.vPozicIgrok15(i15, 6) : PosIgrok15_7 = myGlobalData.vPozicIgrok15(i15, 7)
                        PosIgrok15_3 = myGlobalData.vPozicIgrok15(i15, 3)

                        ' And binds tighter than Or, so this reads (A6 = r4 And A7 = r5) Or (A6 =
                        ' r5 And A7 = r4). When A's column-6/7 pair equals the 24 row's column-4/5
                        ' pair in either order, the empty Then branch skips A. Example: A holding
                        ' 4 and 9 against a row holding 9 and 4 is skipped.
                        If PosIgrok15_6 = PosIgrok4 And PosIgrok15_7 = PosIgrok5 Or PosIgrok15_6 = PosIgrok5 And PosIgrok15_7 = PosIgrok4 Then
                        Else
                            ' A is kept only if its column 3 equals the 24 row's column 2 or 3,
                            ' and both its columns 6 and 7 pass fAdvantage_loss.
                            If (PosIgrok15_3 = PosIgrok2 Or PosIgrok15_3 = PosIgrok3) And Not (f2.fAdvantage_loss(PosIgrok15_6)) And Not (f2.fAdvantage_loss(PosIgrok15_7)) Then
                                ' Row B: another scan of table 15 over the same key, starting from
                                ' 0. When two rows each pass A's tests, both orders (A, B) and (B,
                                ' A) get tried.
                                For i152 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                    Dim PosIgrok152_00 As Integer = myGlobalData.vPozicIgrok15(i152, 0)

                                    If PosIgrok152_00 = PosIgrok0 Then
                                        PosIgrok152_0 = myGlobalData.vPozicIgrok15(i152, 0) : PosIgrok152_1 = myGlobalData.vPozicIgrok15(i152, 1) : PosIgrok152_2 = myGlobalData.vPozicIgrok15(i152, 2)
                                        PosIgrok152_6 = myGlobalData.vPozicIgrok15(i152, 6) : PosIgrok152_7 = myGlobalData.vPozicIgrok15(i152, 7)
                                        PosIgrok152_3 = myGlobalData.vPozicIgrok15(i152, 3)

                                        ' B is skipped when its column-6/7 pair equals A's in
                                        ' either order, which also keeps A itself out of the B
                                        ' role.
                                        If PosIgrok152_6 = PosIgrok15_6 And PosIgrok152_7 = PosIgrok15_7 Or PosIgrok152_6 = PosIgrok15_7 And PosIgrok152_7 = PosIgrok15_6 Then
                                        Else
                                            ' Both of B's columns 6 and 7 must pass
                                            ' fAdvantage_loss before C is searched.
                                            If Not (f2.fAdvantage_loss(PosIgrok152_6)) And Not (f2.fAdvantage_loss(PosIgrok152_7)) Then
                                                ' Row C: any table-15 row whose key equals B's
                                                ' column 1 or 2.
                                                For i151 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                    Dim PosIgrok151_01 As Integer = myGlobalData.vPozicIgrok15(i151, 0)
                                                    If PosIgrok151_01 = PosIgrok152_1 OrElse PosIgrok151_01 = PosIgrok152_2 Then
                                                        PosIgrok0_1 = myGlobalData.vPozicIgrok15(i151, 0)
                                                        PosIgrok1_1 = myGlobalData.vPozicIgrok15(i151, 1) : PosIgrok2_1 = myGlobalData.vPozicIgrok15(i151, 2)
                                                        PosIgrok1_6 = myGlobalData.vPozicIgrok15(i151, 6) : PosIgrok1_7 = myGlobalData.vPozicIgrok15(i151, 7)
                                                        PosIgrok3_1 = myGlobalData.vPozicIgrok15(i151, 3)

                                                        ' Precedence groups each pair of And terms before
                                                        ' the Or terms. C is skipped when its column-6/7
                                                        ' pair repeats B's or A's in either order, so A, B
                                                        ' and C all carry different pairs.
                                                        If PosIgrok1_6 = PosIgrok152_6 And PosIgrok1_7 = PosIgrok152_7 Or PosIgrok1_6 = PosIgrok152_7 And PosIgrok1_7 = PosIgrok152_6 Or PosIgrok1_6 = PosIgrok15_6 And PosIgrok1_7 = PosIgrok15_7 Or PosIgrok1_6 = PosIgrok15_7 And PosIgrok1_7 = PosIgrok15_6 Then
                                                        Else
                                                            ' Both of C's columns 6 and 7 must pass
                                                            ' fAdvantage_loss.
                                                            If Not (f2.fAdvantage_loss(PosIgrok1_6)) And Not (f2.fAdvantage_loss(PosIgrok1_7)) Then
                                                                'PosIgrok0_1 - Количество 4-х
                                                                'Продолжение расчета 4-х
                                                                Dim i_4 As Integer


                                                                ' Needs the explicit reset because this block-level
                                                                ' local keeps its value between loop iterations.
                                                                i_4 = 0
                                                                ' Sets PosIgrok0_2 to the member of B's pair that is
                                                                ' not C's key. Example: B's columns 1 and 2 of 12
                                                                ' and 15 with C's key 12 give 15.
                                                                If i_4 = 0 Then
                                                                    If PosIgrok151_01 = PosIgrok152_1 Then
                                                                        PosIgrok0_2 = PosIgrok152_2
                                                                        i_4 = 1
                                                                    End If
                                                                End If
                                                                If i_4 = 0 Then
                                                                    If PosIgrok151_01 = PosIgrok152_2 Then
                                                                        PosIgrok0_2 = PosIgrok152_1
                                                                        i_4 = 1
                                                                    End If
                                                                End If
                                                                ' Always 1 here, because C was admitted only with a
                                                                ' key taken from B's pair.
                                                                If i_4 = 1 Then
                                                                    ' B's remaining pair member must pass
                                                                    ' fAdvantage_loss.
                                                                    If Not (f2.fAdvantage_loss(PosIgrok0_2)) Then
                                                                        'PosIgrok1_1 - 4-ка
                                                                        'PosIgrok0_2- еще один зверь

                                                                        'PosIgrok2_1- Количество кадров
                                                                        'Продолжение расчета 22
                                                                        Dim i_22 As Integer


                                                                        ' Shared-value search between C's columns 1 and 2
                                                                        ' (PosIgrok1_1, PosIgrok2_1) and A's columns 1 and
                                                                        ' 2, in the order (1,1), (1,2), (2,1), (2,2).
                                                                        ' PosIgrok22_1 becomes A's other value and
                                                                        ' PosIgrok22_2 C's other value. Example: A with 3
                                                                        ' and 6 and C with 6 and 11 give 3 and 11.
                                                                        i_22 = 0
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok1_1 = PosIgrok15_1 Then
                                                                                PosIgrok22_1 = PosIgrok15_2 : PosIgrok22_2 = PosIgrok2_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok1_1 = PosIgrok15_2 Then
                                                                                PosIgrok22_1 = PosIgrok15_1 : PosIgrok22_2 = PosIgrok2_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok2_1 = PosIgrok15_1 Then
                                                                                PosIgrok22_1 = PosIgrok15_2 : PosIgrok22_2 = PosIgrok1_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok2_1 = PosIgrok15_2 Then
                                                                                PosIgrok22_1 = PosIgrok15_1 : PosIgrok22_2 = PosIgrok1_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If

                                                                        ' With no shared value, i_22 stays 0 and nothing is
                                                                        ' sent.
                                                                        If i_22 = 1 Then
                                                                            ' Both unshared values, from A and from C, must pass
                                                                            ' fAdvantage_loss.
                                                                            If Not (f2.fAdvantage_loss(PosIgrok22_1)) And Not (f2.fAdvantage_loss(PosIgrok22_2)) Then
                                                                                ' The value sent is C's key, which is one of B's
                                                                                ' columns 1 and 2. It must pass fCourseIsResolved_2
                                                                                ' with n and the "+"/"0" rule, and is then sent with
                                                                                ' third argument 10 and fourth argument 2.
                                                                                If f2.fCourseIsResolved_2(PosIgrok0_1, n) And ((Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok0_1))) Or Igrok = "0") Then
                                                                                    fMass3_Mass26(PosIgrok0_1, -1, 10, 2, -1, -1, -1, -1) 'зверя PosIgrok0_1 можно выполнить на 22 Игроку
                                                                                End If
                                                                            End If
                                                                        End If


                                                                    End If
                                                                End If

                                                            End If
                                                        End If



                                                    End If
                                                Next i151
                                            End If
                                        End If

                                    End If

                                Next i152
                            End If
                        End If
                    End If
                Next i15
            End If
        Next i24

        ' Opponent pass, the same as the one above, over vPozicProtivnik24 and vPozicProtivnik15,
        ' with fAdvantage_prize_4Z in every advantage test.
        For i24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            PosIgrok1 = myGlobalData.vPozicProtivnik24(i24, 1) : PosIgrok4 = myGlobalData.vPozicProtivnik24(i24, 4) : PosIgrok5 = myGlobalData.vPozicProtivnik24(i24, 5)
            PosIgrok2 = myGlobalData.vPozicProtivnik24(i24, 2) : PosIgrok3 = myGlobalData.vPozicProtivnik24(i24, 3)
            PosIgrok0 = myGlobalData.vPozicProtivnik24(i24, 0) : PosIgrok6 = myGlobalData.vPozicProtivnik24(i24, 6)

            ' The entry test as in the Igrok pass, but with fAdvantage_prize_4Z on columns 1, 4
            ' and 5 and the Protivnik flag with column 6.
            If Not (f2.fAdvantage_prize_4Z(PosIgrok1)) And Not (f2.fAdvantage_prize_4Z(PosIgrok4)) And Not (f2.fAdvantage_prize_4Z(PosIgrok5)) And ((Protivnik = "0") Or (Protivnik = "+" And PosIgrok6 = 0)) Then
                For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    Dim PosIgrok15_00 As Integer = myGlobalData.vPozicProtivnik15(i15, 0)
                    If PosIgrok15_00 = PosIgrok0 Then
                        PosIgrok15_0 = myGlobalData.vPozicProtivnik15(i15, 0) : PosIgrok15_1 = myGlobalData.vPozicProtivnik15(i15, 1) : PosIgrok15_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                        PosIgrok15_6 = myGlobalData.vPozicProtivnik15(i15, 6) : PosIgrok15_7 = myGlobalData.vPozicProtivnik15(i15, 7)
                        PosIgrok15_3 = myGlobalData.vPozicProtivnik15(i15, 3)

                        ' Skips A when its column-6/7 pair equals the 24 row's column-4/5 pair in
                        ' either order.
                        If PosIgrok15_6 = PosIgrok4 And PosIgrok15_7 = PosIgrok5 Or PosIgrok15_6 = PosIgrok5 And PosIgrok15_7 = PosIgrok4 Then
                        Else
                            ' A's column 3 must match the 24 row's column 2 or 3, and A's columns
                            ' 6 and 7 must pass fAdvantage_prize_4Z.
                            If (PosIgrok15_3 = PosIgrok2 Or PosIgrok15_3 = PosIgrok3) And Not (f2.fAdvantage_prize_4Z(PosIgrok15_6)) And Not (f2.fAdvantage_prize_4Z(PosIgrok15_7)) Then
                                ' Row B over the same key; both orders of two rows that qualify as
                                ' A can be tried.
                                For i152 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                    Dim PosIgrok152_00 As Integer = myGlobalData.vPozicProtivnik15(i152, 0)

                                    If PosIgrok152_00 = PosIgrok0 Then
                                        PosIgrok152_0 = myGlobalData.vPozicProtivnik15(i152, 0) : PosIgrok152_1 = myGlobalData.vPozicProtivnik15(i152, 1) : PosIgrok152_2 = myGlobalData.vPozicProtivnik15(i152, 2)
                                        PosIgrok152_6 = myGlobalData.vPozicProtivnik15(i152, 6) : PosIgrok152_7 = myGlobalData.vPozicProtivnik15(i152, 7)
                                        PosIgrok152_3 = myGlobalData.vPozicProtivnik15(i152, 3)

                                        ' The matching-pair test keeps A itself and any row with
                                        ' A's column-6/7 pair out of the B role.
                                        If PosIgrok152_6 = PosIgrok15_6 And PosIgrok152_7 = PosIgrok15_7 Or PosIgrok152_6 = PosIgrok15_7 And PosIgrok152_7 = PosIgrok15_6 Then
                                        Else
                                            If Not (f2.fAdvantage_prize_4Z(PosIgrok152_6)) And Not (f2.fAdvantage_prize_4Z(PosIgrok152_7)) Then
                                                ' Row C: keyed by B's column 1 or 2, scanning the
                                                ' whole table.
                                                For i151 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    Dim PosIgrok151_01 As Integer = myGlobalData.vPozicProtivnik15(i151, 0)
                                                    If PosIgrok151_01 = PosIgrok152_1 OrElse PosIgrok151_01 = PosIgrok152_2 Then
                                                        PosIgrok0_1 = myGlobalData.vPozicProtivnik15(i151, 0)
                                                        PosIgrok1_1 = myGlobalData.vPozicProtivnik15(i151, 1) : PosIgrok2_1 = myGlobalData.vPozicProtivnik15(i151, 2)
                                                        PosIgrok1_6 = myGlobalData.vPozicProtivnik15(i151, 6) : PosIgrok1_7 = myGlobalData.vPozicProtivnik15(i151, 7)
                                                        PosIgrok3_1 = myGlobalData.vPozicProtivnik15(i151, 3)

                                                        ' C's column-6/7 pair must differ from both B's and
                                                        ' A's in either order.
                                                        If PosIgrok1_6 = PosIgrok152_6 And PosIgrok1_7 = PosIgrok152_7 Or PosIgrok1_6 = PosIgrok152_7 And PosIgrok1_7 = PosIgrok152_6 Or PosIgrok1_6 = PosIgrok15_6 And PosIgrok1_7 = PosIgrok15_7 Or PosIgrok1_6 = PosIgrok15_7 And PosIgrok1_7 = PosIgrok15_6 Then
                                                        Else
                                                            If Not (f2.fAdvantage_prize_4Z(PosIgrok1_6)) And Not (f2.fAdvantage_prize_4Z(PosIgrok1_7)) Then
                                                                'PosIgrok0_1 - Количество 4-х
                                                                'Продолжение расчета 4-х
                                                                Dim i_4 As Integer


                                                                ' The same loop-local reset as in the Igrok pass.
                                                                i_4 = 0
                                                                If i_4 = 0 Then
                                                                    ' PosIgrok0_2 becomes the member of B's pair that is
                                                                    ' not C's key.
                                                                    If PosIgrok151_01 = PosIgrok152_1 Then
                                                                        PosIgrok0_2 = PosIgrok152_2
                                                                        i_4 = 1
                                                                    End If
                                                                End If
                                                                If i_4 = 0 Then
                                                                    If PosIgrok151_01 = PosIgrok152_2 Then
                                                                        PosIgrok0_2 = PosIgrok152_1
                                                                        i_4 = 1
                                                                    End If
                                                                End If
                                                                ' Always 1 at this point, because C's key came from
                                                                ' B's pair.
                                                                If i_4 = 1 Then
                                                                    If Not (f2.fAdvantage_prize_4Z(PosIgrok0_2)) Then
                                                                        'PosIgrok1_1 - 4-ка
                                                                        'PosIgrok0_2- еще один зверь

                                                                        'PosIgrok2_1- Количество кадров
                                                                        'Продолжение расчета 22
                                                                        Dim i_22 As Integer


                                                                        ' The same shared-value search between C and A, in
                                                                        ' the same test order and with the same reset.
                                                                        i_22 = 0
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok1_1 = PosIgrok15_1 Then
                                                                                PosIgrok22_1 = PosIgrok15_2 : PosIgrok22_2 = PosIgrok2_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok1_1 = PosIgrok15_2 Then
                                                                                PosIgrok22_1 = PosIgrok15_1 : PosIgrok22_2 = PosIgrok2_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok2_1 = PosIgrok15_1 Then
                                                                                PosIgrok22_1 = PosIgrok15_2 : PosIgrok22_2 = PosIgrok1_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If
                                                                        If i_22 = 0 Then
                                                                            If PosIgrok2_1 = PosIgrok15_2 Then
                                                                                PosIgrok22_1 = PosIgrok15_1 : PosIgrok22_2 = PosIgrok1_1
                                                                                i_22 = 1
                                                                            End If
                                                                        End If

                                                                        ' With no shared value, nothing is sent for this
                                                                        ' combination.
                                                                        If i_22 = 1 Then
                                                                            ' Both unshared values must pass
                                                                            ' fAdvantage_prize_4Z.
                                                                            If Not (f2.fAdvantage_prize_4Z(PosIgrok22_1)) And Not (f2.fAdvantage_prize_4Z(PosIgrok22_2)) Then
                                                                                ' C's key must pass fCourseIsResolved_2 both with n
                                                                                ' and with 2, then the "+"/"0" test on this line. It
                                                                                ' is then sent with third argument 10 and fourth
                                                                                ' argument 1, which marks results from this pass.
                                                                                If f2.fCourseIsResolved_2(PosIgrok0_1, n) And f2.fCourseIsResolved_2(PosIgrok0_1, 2) And ((Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(PosIgrok0_1))) Or Igrok = "0") Then
                                                                                    fMass3_Mass26(PosIgrok0_1, -1, 10, 1, -1, -1, -1, -1) 'зверя PosIgrok0_1 можно выполнить на 22 Игроку
                                                                                End If
                                                                            End If
                                                                        End If


                                                                    End If
                                                                End If

                                                            End If
                                                        End If



                                                    End If
                                                Next i151
                                            End If
                                        End If

                                    End If

                                Next i152
                            End If
                        End If
                    End If
                Next i15
            End If
        Next i24

    End Sub

#End Region

End Class

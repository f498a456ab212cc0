Imports s0001.myGlobalData.myDeclarations
Partial Public Class myPriv1
    ''' <summary>
    ''' n picks the side whose chains are scanned. With 2 it reads the vPozicIgrok tables, and only
    ''' when Igrok is "0"; with 1 it reads the vPozicProtivnik tables, and only when Protivnik is
    ''' "0"; any other n does nothing. Either way a found square is stored in vPozicIgrok. The
    ''' method returns on the first chain that passes every check, so table row order decides which
    ''' square is chosen.
    ''' </summary>
    Private Sub fCombo189(ByVal n As Integer)
        ' vStep1 is shared by every loop level and each inner loop overwrites it, so any test that
        ' reads it must stay ahead of the next inner loop.
        Dim vCount1, vCount2, vCount1_1, vCount2_1, vCount3, vCount4, vStep, vStep1 As Integer
        ' These locals hold column values copied out of the tables. All are Integer and start at
        ' 0. Several keep a value from an outer row while an inner loop runs, so each stage
        ' compares against whatever the enclosing stages last stored.
        Dim vPozG20, vPoz_G20, vPoz4G20, vPoz_4G20, vPoz_4G20_G21_1_ As Integer
        ' Names without a trailing _2 come from the first table-15 row, the one whose column 0
        ' matched vPozG20. vPoz_4G15_G18 is derived from that row's columns 1 and 2.
        Dim vPozG15, vPoz_G15, vPoz_2G15, vPoz_4G15, vPoz_4G15_G15, vPoz_4G15_G19, vPoz_4G15_G18 As Integer
        ' Names ending in _2 belong to the second table-15 row, which must start at column 1 or
        ' column 2 of the first row.
        Dim vPoz_G15_2, vPoz_2G15_2, vPoz_3G15_2, vPoz_4G15_2, vPoz_4G15_G15_2, vPoz_4G15_G19_2 As Integer
        ' These hold the table-31 row. vPoz_4G18_G21 is the start square of the second table-15
        ' row that the table-31 row did not match.
        Dim vPozG18, vPoz_G18, vPoz_2G18, vPoz_3G18, vPoz_4G18, vPoz_4G18_G21 As Integer
        ' These hold the table-24 row, plus the two squares of the table-31 triple that the
        ' table-24 row did not start from.
        Dim vPozG21, vPoz_G21, vPoz_2G21_1, vPoz_3G21_1, vPoz_4G21, vPoz4G21, vPoz_4G21_1_, vPoz_4G21_2_ As Integer
        ' These hold the last table-15 row, whose column 3 must differ from every end square
        ' gathered by the earlier stages.
        Dim vPozG19, vPoz_G19, vPoz_3G19, vPoz_4G19_G15, vPoz_4G19_G21, vPoz_4G19 As Integer
        ' The two blocks are separate Ifs rather than ElseIf. Because n cannot equal both 1 and 2,
        ' at most one block runs in a call.
        If n = 2 Then
            ' Igrok is compared with the string "0". Any other value skips the whole search and
            ' leaves vPozicIgrok and vFlag3 untouched.
            If myGlobalData.Igrok = "0" Then
                ' A For loop whose upper bound is -1 runs no times, so an empty table ends the
                ' search with no move and vFlag3 left as it was.
                For vCount1 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    ' Column 0, vPozG20, is the square that is finally recorded as the move;
                    ' column 1 is the neighbour tested by fPosRoundPos and fAdvantage_loss.
                    vPozG20 = myGlobalData.vPozicIgrok20(vCount1, 0)
                    ' vPoz_G20 is both the second argument of fPosRoundPos and the square passed
                    ' to fAdvantage_loss, so it must be read before the test below.
                    vPoz_G20 = myGlobalData.vPozicIgrok20(vCount1, 1)
                    ' Columns 3, 4 and 5 of the table-20 row are copied into locals here; column 2
                    ' is not read at all.
                    vPoz4G20 = myGlobalData.vPozicIgrok20(vCount1, 3)
                    vPoz_4G20 = myGlobalData.vPozicIgrok20(vCount1, 4)
                    vPoz_4G20_G21_1_ = myGlobalData.vPozicIgrok20(vCount1, 5)
                    ' VB And does not short-circuit, so fAdvantage_loss is called even when
                    ' fPosRoundPos is false; the same holds for every And chain in this method.
                    ' Switching to AndAlso would change which f2 calls run.
                    If myGlobalData.f2.fPosRoundPos(vPozG20, vPoz_G20) And Not myGlobalData.f2.fAdvantage_loss(vPoz_G20) Then
                        ' For each table-20 row that passes, table 15 is scanned from its first
                        ' row up to vNumPozicIgrok15 - 1. Rows whose column 0 differs from vPozG20
                        ' fall through the Select Case with no effect.
                        For vCount2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                            ' vStep1 takes the row's start square. Several table-15 rows may start
                            ' at the same square, and each of them is tried in turn.
                            vStep1 = myGlobalData.vPozicIgrok15(vCount2, 0)
                            Select Case vStep1
                                Case vPozG20
                                    ' Because the Case matched, vPozG15 equals vPozG20 here.
                                    vPozG15 = myGlobalData.vPozicIgrok15(vCount2, 0)
                                    ' Columns 1 and 2 are the two squares from which a second
                                    ' table-15 row may start. The one that row does not start from
                                    ' is kept in vPoz_4G15_G18.
                                    vPoz_G15 = myGlobalData.vPozicIgrok15(vCount2, 1)
                                    vPoz_2G15 = myGlobalData.vPozicIgrok15(vCount2, 2)
                                    vPoz_4G15 = myGlobalData.vPozicIgrok15(vCount2, 6)
                                    vPoz_4G15_G15 = myGlobalData.vPozicIgrok15(vCount2, 7)
                                    ' Column 3 is kept because every later stage compares its own
                                    ' end squares with it: the second table-15 row, the table-31
                                    ' row, the table-24 row and the final table-15 row.
                                    vPoz_4G15_G19 = myGlobalData.vPozicIgrok15(vCount2, 3)
                                    ' The first table-15 row is tested on columns 6 and 7 with
                                    ' fAdvantage_loss_2, while the second row's columns 6 and 7
                                    ' use plain fAdvantage_loss; the two checks are not
                                    ' interchangeable.
                                    If Not myGlobalData.f2.fAdvantage_loss_2(vPoz_4G15) And Not myGlobalData.f2.fAdvantage_loss_2(vPoz_4G15_G15) Then
                                        ' This inner table-15 scan starts again at row 0. The row
                                        ' that matched vPozG20 can therefore also serve as the
                                        ' second row, if it starts at its own column 1 or 2.
                                        For vCount1_1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            ' Overwriting vStep1 loses nothing here, because the
                                            ' first row's start square is still held in vPozG20.
                                            vStep1 = myGlobalData.vPozicIgrok15(vCount1_1, 0)
                                            Select Case vStep1
                                                ' A Case list with two values matches when vStep1
                                                ' equals either one. If vPoz_G15 and vPoz_2G15 are
                                                ' equal, the row still matches only once.
                                                Case vPoz_G15, vPoz_2G15
                                                    ' The second table-15 row must start at the first
                                                    ' row's column 1 or 2, and its column 3 must differ
                                                    ' from the first row's column 3 so the two chains do
                                                    ' not end on the same square.
                                                    vPoz_G15_2 = myGlobalData.vPozicIgrok15(vCount1_1, 0)
                                                    ' Columns 1 and 2 of the second row are the only
                                                    ' start squares the table-31 search accepts. The one
                                                    ' not matched becomes vPoz_4G18_G21.
                                                    vPoz_2G15_2 = myGlobalData.vPozicIgrok15(vCount1_1, 1)
                                                    vPoz_3G15_2 = myGlobalData.vPozicIgrok15(vCount1_1, 2)
                                                    ' Columns 6 and 7 of the second row go only to the
                                                    ' plain fAdvantage_loss test below; both calls must
                                                    ' return False.
                                                    vPoz_4G15_2 = myGlobalData.vPozicIgrok15(vCount1_1, 6)
                                                    vPoz_4G15_G15_2 = myGlobalData.vPozicIgrok15(vCount1_1, 7)
                                                    vPoz_4G15_G19_2 = myGlobalData.vPozicIgrok15(vCount1_1, 3)
                                                    '------------------
                                                    If vPoz_4G15_G19_2 <> vPoz_4G15_G19 And Not myGlobalData.f2.fAdvantage_loss(vPoz_4G15_2) And Not myGlobalData.f2.fAdvantage_loss(vPoz_4G15_G15_2) Then
                                                        ' vStep is a one-shot flag. Each guarded line below
                                                        ' runs only while vStep is 0, so after the first
                                                        ' match the rest are skipped even if their equality
                                                        ' also holds.
                                                        vStep = 0
                                                        ' The Case above guarantees vStep1 equals vPoz_G15
                                                        ' or vPoz_2G15, so one of these two lines always
                                                        ' fires, vStep becomes 1, and the other square is
                                                        ' kept. Example: vPoz_G15 = 37, vPoz_2G15 = 52, and
                                                        ' the row starts at 52, so vPoz_4G15_G18 becomes 37.
                                                        ' If both squares are equal, the first line wins.
                                                        If vStep = 0 Then If vStep1 = vPoz_G15 Then vPoz_4G15_G18 = vPoz_2G15 : vStep = 1
                                                        If vStep = 0 Then If vStep1 = vPoz_2G15 Then vPoz_4G15_G18 = vPoz_G15 : vStep = 1
                                                        '------------------
                                                        If vStep = 1 Then
                                                            ' If True always enters; it only nests the table-31
                                                            ' scan under the vStep test.
                                                            If True Then
                                                                ' Table 31 is scanned once for each pair of table-15
                                                                ' rows that passed. If no table-31 row fits, the
                                                                ' loop falls through and the next second row is
                                                                ' tried.
                                                                For vCount2_1 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                                                                    ' From here on, vStep1 no longer holds the second
                                                                    ' table-15 row's start square.
                                                                    vStep1 = myGlobalData.vPozicIgrok31(vCount2_1, 0)
                                                                    Select Case vStep1
                                                                        ' This Case ties the table-31 row to the second
                                                                        ' table-15 row only; the first row's columns 1 and 2
                                                                        ' play no part in the match.
                                                                        Case vPoz_2G15_2, vPoz_3G15_2
                                                                            ' A table-31 row qualifies only if it starts at
                                                                            ' column 1 or 2 of the second table-15 row. Its
                                                                            ' column 4 must differ from both column-3 squares
                                                                            ' found so far.
                                                                            vPozG18 = myGlobalData.vPozicIgrok31(vCount2_1, 0)
                                                                            ' Columns 1, 2 and 3 form the triple from which a
                                                                            ' table-24 row must start.
                                                                            vPoz_G18 = myGlobalData.vPozicIgrok31(vCount2_1, 1)
                                                                            vPoz_2G18 = myGlobalData.vPozicIgrok31(vCount2_1, 2)
                                                                            vPoz_3G18 = myGlobalData.vPozicIgrok31(vCount2_1, 3)
                                                                            ' Column 4 is the table-31 row's end square. Besides
                                                                            ' the test just below, it is compared later with the
                                                                            ' table-24 row's columns 2 and 3 and with the final
                                                                            ' row's column 3.
                                                                            vPoz_4G18 = myGlobalData.vPozicIgrok31(vCount2_1, 4)
                                                                            '------------------
                                                                            If vPoz_4G18 <> vPoz_4G15_G19 And vPoz_4G18 <> vPoz_4G15_G19_2 Then
                                                                                'Конфликт
                                                                                '------------------
                                                                                vStep = 0
                                                                                ' vStep1 still holds the table-31 row's column 0
                                                                                ' here, so this must run before the table-24 loop
                                                                                ' reuses vStep1. The square kept in vPoz_4G18_G21 is
                                                                                ' the starting square for the last table-15 search.
                                                                                If vStep = 0 Then If vStep1 = vPoz_2G15_2 Then vPoz_4G18_G21 = vPoz_3G15_2 : vStep = 1
                                                                                ' If both start squares of the second row are equal,
                                                                                ' the line above has already set vStep to 1 and this
                                                                                ' one is skipped. For example, if both are 40,
                                                                                ' vPoz_4G18_G21 becomes 40, the same square the
                                                                                ' table-31 row started from.
                                                                                If vStep = 0 Then If vStep1 = vPoz_3G15_2 Then vPoz_4G18_G21 = vPoz_2G15_2 : vStep = 1
                                                                                '------------------
                                                                                If vStep = 1 Then
                                                                                    ' This is another always-true If; it only nests the
                                                                                    ' table-24 scan under the vStep test.
                                                                                    If True Then
                                                                                        ' Any table-24 row whose column 0 equals one of the
                                                                                        ' three squares vPoz_G18, vPoz_2G18 or vPoz_3G18 is
                                                                                        ' a candidate; the unmatched two are checked
                                                                                        ' afterwards.
                                                                                        For vCount3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                            ' vStep1 now holds the table-24 start square. The
                                                                                            ' triple-selection lines further down depend on it
                                                                                            ' still holding this value.
                                                                                            vStep1 = myGlobalData.vPozicIgrok24(vCount3, 0)
                                                                                            Select Case vStep1
                                                                                                ' Within one table-24 row, the Case matches at most
                                                                                                ' once even if two squares of the triple are equal.
                                                                                                ' Which square it equals decides which pair is kept
                                                                                                ' afterwards.
                                                                                                Case vPoz_G18, vPoz_2G18, vPoz_3G18
                                                                                                    ' Columns are not read in order. Column 0 is the
                                                                                                    ' match key, column 1 goes to vPozG21, columns 4 and
                                                                                                    ' 5 are checked with fAdvantage_loss, and columns 2
                                                                                                    ' and 3 are compared against the squares already
                                                                                                    ' reserved.
                                                                                                    vPozG21 = myGlobalData.vPozicIgrok24(vCount3, 1)
                                                                                                    ' Column 4 goes to vPoz_G21 and column 5 to
                                                                                                    ' vPoz_2G21_1. Together with column 1 in vPozG21,
                                                                                                    ' all three must make fAdvantage_loss return False.
                                                                                                    vPoz_G21 = myGlobalData.vPozicIgrok24(vCount3, 4)
                                                                                                    vPoz_2G21_1 = myGlobalData.vPozicIgrok24(vCount3, 5)
                                                                                                    ' Columns 2 and 3 are the table-24 row's own end
                                                                                                    ' squares. Each must differ from vPoz_4G15_G19 and
                                                                                                    ' vPoz_4G18, and both are compared again with the
                                                                                                    ' final row's column 3.
                                                                                                    vPoz_3G21_1 = myGlobalData.vPozicIgrok24(vCount3, 2)
                                                                                                    vPoz_4G21 = myGlobalData.vPozicIgrok24(vCount3, 3)
                                                                                                    ' Because the Case matched, column 0 equals vStep1
                                                                                                    ' here.
                                                                                                    vPoz4G21 = myGlobalData.vPozicIgrok24(vCount3, 0)
                                                                                                    '------------------
                                                                                                    If vPoz_3G21_1 <> vPoz_4G15_G19 And vPoz_4G21 <> vPoz_4G15_G19 And vPoz_3G21_1 <> vPoz_4G18 And vPoz_4G21 <> vPoz_4G18 And Not myGlobalData.f2.fAdvantage_loss(vPozG21) And Not myGlobalData.f2.fAdvantage_loss(vPoz_G21) And Not myGlobalData.f2.fAdvantage_loss(vPoz_2G21_1) Then
                                                                                                        '------------------
                                                                                                        vStep = 0
                                                                                                        ' Keeps the two squares of the G18 triple other than
                                                                                                        ' the matched one. Example: triple 10, 11, 12
                                                                                                        ' matched at 11 leaves 10 and 12, and both must then
                                                                                                        ' pass the fAdvantage_loss check. vStep1 must still
                                                                                                        ' hold the table-24 row's column 0 at this point.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_G18 Then vPoz_4G21_1_ = vPoz_2G18 : vPoz_4G21_2_ = vPoz_3G18 : vStep = 1
                                                                                                        ' When two squares of the triple are equal, the
                                                                                                        ' earliest matching line wins. For example, with the
                                                                                                        ' triple 10, 10, 12 matched at 10, the first line
                                                                                                        ' above runs and keeps 10 and 12.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_2G18 Then vPoz_4G21_1_ = vPoz_G18 : vPoz_4G21_2_ = vPoz_3G18 : vStep = 1
                                                                                                        ' This line is reached only when vStep1 equals
                                                                                                        ' vPoz_3G18 and neither earlier square. The first
                                                                                                        ' two squares of the triple then become the pair
                                                                                                        ' tested next.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_3G18 Then vPoz_4G21_1_ = vPoz_G18 : vPoz_4G21_2_ = vPoz_2G18 : vStep = 1
                                                                                                        '------------------
                                                                                                        If vStep = 1 Then
                                                                                                            ' With non-short-circuit And, both fAdvantage_loss
                                                                                                            ' calls always run. The final search is entered only
                                                                                                            ' if both return False.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(vPoz_4G21_1_) And Not myGlobalData.f2.fAdvantage_loss(vPoz_4G21_2_) Then
                                                                                                                ' Last stage: a table-15 row that starts at
                                                                                                                ' vPoz_4G18_G21. Its column 3 must differ from all
                                                                                                                ' five squares held so far (vPoz_4G15_G19,
                                                                                                                ' vPoz_4G15_G19_2, vPoz_4G18, vPoz_3G21_1,
                                                                                                                ' vPoz_4G21), and columns 1, 2, 6 and 7 must not
                                                                                                                ' fail fAdvantage_loss.
                                                                                                                For vCount4 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                                    ' vStep1 is overwritten a final time; nothing after
                                                                                                                    ' this point reads the table-24 start square.
                                                                                                                    vStep1 = myGlobalData.vPozicIgrok15(vCount4, 0)
                                                                                                                    Select Case vStep1
                                                                                                                        ' vPoz_4G18_G21 is a single square, so only table-15
                                                                                                                        ' rows that start at the second row's unused start
                                                                                                                        ' square qualify here.
                                                                                                                        Case vPoz_4G18_G21
                                                                                                                            ' The final gate is fCourseIsResolved_2 And (Igrok
                                                                                                                            ' "+" with no dangerous cage, Or Igrok "0"). In this
                                                                                                                            ' n = 2 block Igrok is always "0", so only
                                                                                                                            ' fCourseIsResolved_2 decides, though
                                                                                                                            ' fCheck_DangerousCagesAtDagger is still called.
                                                                                                                            vPozG19 = myGlobalData.vPozicIgrok15(vCount4, 0)
                                                                                                                            ' vPozG19 equals vPoz_4G18_G21 because the Case
                                                                                                                            ' matched. The square written on success is still
                                                                                                                            ' vPozG20 from the outer table-20 row, not any
                                                                                                                            ' square from this row.
                                                                                                                            vPoz_G19 = myGlobalData.vPozicIgrok15(vCount4, 1)
                                                                                                                            vPoz_3G19 = myGlobalData.vPozicIgrok15(vCount4, 2)
                                                                                                                            ' Columns 6 and 7 of this last row use plain
                                                                                                                            ' fAdvantage_loss, like the second table-15 row,
                                                                                                                            ' rather than the _2 variant applied to the first
                                                                                                                            ' row.
                                                                                                                            vPoz_4G19_G15 = myGlobalData.vPozicIgrok15(vCount4, 6)
                                                                                                                            vPoz_4G19_G21 = myGlobalData.vPozicIgrok15(vCount4, 7)
                                                                                                                            vPoz_4G19 = myGlobalData.vPozicIgrok15(vCount4, 3)
                                                                                                                            '------------------
                                                                                                                            If vPoz_4G19 <> vPoz_4G15_G19 And vPoz_4G19 <> vPoz_4G15_G19_2 And vPoz_4G19 <> vPoz_4G18 And vPoz_4G19 <> vPoz_3G21_1 And vPoz_4G19 <> vPoz_4G21 And Not myGlobalData.f2.fAdvantage_loss(vPoz_3G19) And Not myGlobalData.f2.fAdvantage_loss(vPoz_G19) And Not myGlobalData.f2.fAdvantage_loss(vPoz_4G19_G15) And Not myGlobalData.f2.fAdvantage_loss(vPoz_4G19_G21) Then
                                                                                                                                'Конфликт
                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vPozG20, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPozG20) Or myGlobalData.Igrok = "0") Then
                                                                                                                                    'Конфликт
                                                                                                                                    'Достичь цель - вклиниться на "4"
                                                                                                                                    myGlobalData.vPozicIgrok = vPozG20 : vFlag3 = 1 : Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                    End Select
                                                                                                                Next
                                                                                                            End If
                                                                                                        End If
                                                                                                        '==================
                                                                                                        '==================
                                                                                                    End If
                                                                                            End Select
                                                                                        Next
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                        '------------------
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If

        End If


        ' This side walks the same chain but uses fAdvantage_prize_4Z and fAdvantage_prize_4Z_2
        ' instead of the loss checks. The result is still written to vPozicIgrok, not to an
        ' opponent field.
        If n = 1 Then
            ' This block is gated on Protivnik rather than Igrok, yet Igrok is still read in its
            ' final gate. Any Protivnik value other than "0" skips the search and leaves
            ' vPozicIgrok and vFlag3 unchanged.
            If myGlobalData.Protivnik = "0" Then
                ' If the opponent's table-20 count is 0, the loop runs no times and the method
                ' returns without choosing a move.
                For vCount1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    ' vPozG20 is taken from the opponent's table 20, yet on success it is what
                    ' gets written into vPozicIgrok.
                    vPozG20 = myGlobalData.vPozicProtivnik20(vCount1, 0)
                    ' Column 1 feeds both fPosRoundPos and fAdvantage_prize_4Z, in the same place
                    ' where the other side calls fAdvantage_loss.
                    vPoz_G20 = myGlobalData.vPozicProtivnik20(vCount1, 1)
                    ' As on the other side, columns 3, 4 and 5 are copied and column 2 is not
                    ' read.
                    vPoz4G20 = myGlobalData.vPozicProtivnik20(vCount1, 3)
                    vPoz_4G20 = myGlobalData.vPozicProtivnik20(vCount1, 4)
                    vPoz_4G20_G21_1_ = myGlobalData.vPozicProtivnik20(vCount1, 5)
                    ' Non-short-circuit And again: fAdvantage_prize_4Z runs even when fPosRoundPos
                    ' is false.
                    If myGlobalData.f2.fPosRoundPos(vPozG20, vPoz_G20) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_G20) Then
                        ' This is the same scan as in the n = 2 block, but over the opponent's
                        ' table 15 and bounded by vNumPozicProtivnik15.
                        For vCount2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            ' vStep1 takes the row's start square; several opponent table-15 rows
                            ' starting at vPozG20 are each tried in turn.
                            vStep1 = myGlobalData.vPozicProtivnik15(vCount2, 0)
                            Select Case vStep1
                                Case vPozG20
                                    ' Because of the Case match, vPozG15 equals vPozG20. Columns 1
                                    ' and 2 are the start squares allowed for the second row, and
                                    ' column 3 is the end square every later stage must avoid.
                                    vPozG15 = myGlobalData.vPozicProtivnik15(vCount2, 0)
                                    vPoz_G15 = myGlobalData.vPozicProtivnik15(vCount2, 1)
                                    vPoz_2G15 = myGlobalData.vPozicProtivnik15(vCount2, 2)
                                    vPoz_4G15 = myGlobalData.vPozicProtivnik15(vCount2, 6)
                                    vPoz_4G15_G15 = myGlobalData.vPozicProtivnik15(vCount2, 7)
                                    ' Column 3 is kept for comparison against the end squares of
                                    ' the second table-15 row, the table-31 row, the table-24 row
                                    ' and the final row.
                                    vPoz_4G15_G19 = myGlobalData.vPozicProtivnik15(vCount2, 3)
                                    ' As on the other side, the first row's columns 6 and 7 use
                                    ' the _2 variant and the later rows use the plain one.
                                    If Not myGlobalData.f2.fAdvantage_prize_4Z_2(vPoz_4G15) And Not myGlobalData.f2.fAdvantage_prize_4Z_2(vPoz_4G15_G15) Then
                                        ' This scan restarts at row 0 of the opponent's table 15,
                                        ' so the row just matched may also serve as the second
                                        ' row.
                                        For vCount1_1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            vStep1 = myGlobalData.vPozicProtivnik15(vCount1_1, 0)
                                            Select Case vStep1
                                                Case vPoz_G15, vPoz_2G15
                                                    ' The _2 locals are overwritten for every matching
                                                    ' row, so later stages always see the second row
                                                    ' currently being tried.
                                                    vPoz_G15_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 0)
                                                    vPoz_2G15_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 1)
                                                    vPoz_3G15_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 2)
                                                    ' Columns 6 and 7 of the second row must both make
                                                    ' the plain fAdvantage_prize_4Z return False.
                                                    vPoz_4G15_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 6)
                                                    vPoz_4G15_G15_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 7)
                                                    vPoz_4G15_G19_2 = myGlobalData.vPozicProtivnik15(vCount1_1, 3)
                                                    '------------------
                                                    If vPoz_4G15_G19_2 <> vPoz_4G15_G19 And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G15_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G15_G15_2) Then
                                                        ' As in the other block, vStep lets only the first
                                                        ' satisfied line below take effect.
                                                        vStep = 0
                                                        ' The Case above guarantees one of these two lines
                                                        ' fires and keeps the other of vPoz_G15 and
                                                        ' vPoz_2G15; this must stay ahead of the table-31
                                                        ' loop, which overwrites vStep1.
                                                        If vStep = 0 Then If vStep1 = vPoz_G15 Then vPoz_4G15_G18 = vPoz_2G15 : vStep = 1
                                                        ' If vPoz_G15 and vPoz_2G15 are both 52 and the row
                                                        ' starts at 52, only the line above runs, and
                                                        ' vPoz_4G15_G18 becomes 52.
                                                        If vStep = 0 Then If vStep1 = vPoz_2G15 Then vPoz_4G15_G18 = vPoz_G15 : vStep = 1
                                                        '------------------
                                                        If vStep = 1 Then
                                                            ' If True always enters; it only nests the table-31
                                                            ' scan.
                                                            If True Then
                                                                ' The opponent's table 31 is scanned once per
                                                                ' passing pair of table-15 rows, from row 0 up to
                                                                ' vNumPozicProtivnik31 - 1.
                                                                For vCount2_1 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                                                                    ' vStep1 now holds the table-31 start square, which
                                                                    ' the two selection lines before the table-24 loop
                                                                    ' read.
                                                                    vStep1 = myGlobalData.vPozicProtivnik31(vCount2_1, 0)
                                                                    Select Case vStep1
                                                                        ' Only table-31 rows starting at column 1 or 2 of
                                                                        ' the second opponent table-15 row take part.
                                                                        Case vPoz_2G15_2, vPoz_3G15_2
                                                                            vPozG18 = myGlobalData.vPozicProtivnik31(vCount2_1, 0)
                                                                            ' Columns 1, 2 and 3 form the triple from which a
                                                                            ' table-24 row must start. Column 4 is the end
                                                                            ' square tested just below and again in the later
                                                                            ' stages.
                                                                            vPoz_G18 = myGlobalData.vPozicProtivnik31(vCount2_1, 1)
                                                                            vPoz_2G18 = myGlobalData.vPozicProtivnik31(vCount2_1, 2)
                                                                            vPoz_3G18 = myGlobalData.vPozicProtivnik31(vCount2_1, 3)
                                                                            vPoz_4G18 = myGlobalData.vPozicProtivnik31(vCount2_1, 4)
                                                                            '------------------
                                                                            If vPoz_4G18 <> vPoz_4G15_G19 And vPoz_4G18 <> vPoz_4G15_G19_2 Then
                                                                                'Конфликт
                                                                                '------------------
                                                                                vStep = 0
                                                                                ' Must run before the table-24 loop reuses vStep1;
                                                                                ' the kept square starts the final table-15 search.
                                                                                If vStep = 0 Then If vStep1 = vPoz_2G15_2 Then vPoz_4G18_G21 = vPoz_3G15_2 : vStep = 1
                                                                                ' When the second row's two start squares are equal,
                                                                                ' only the line above runs, and vPoz_4G18_G21
                                                                                ' receives that same square.
                                                                                If vStep = 0 Then If vStep1 = vPoz_3G15_2 Then vPoz_4G18_G21 = vPoz_2G15_2 : vStep = 1
                                                                                '------------------
                                                                                If vStep = 1 Then
                                                                                    ' This is another always-true If; it only nests the
                                                                                    ' table-24 scan.
                                                                                    If True Then
                                                                                        ' The opponent's table 24 is scanned once per
                                                                                        ' table-31 row that passed, bounded by
                                                                                        ' vNumPozicProtivnik24.
                                                                                        For vCount3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                            ' vStep1 must keep this table-24 start square until
                                                                                            ' the triple-selection lines below have run.
                                                                                            vStep1 = myGlobalData.vPozicProtivnik24(vCount3, 0)
                                                                                            Select Case vStep1
                                                                                                ' One table-24 row matches at most once here. Which
                                                                                                ' square of the triple it equals decides the pair
                                                                                                ' kept below.
                                                                                                Case vPoz_G18, vPoz_2G18, vPoz_3G18
                                                                                                    ' Columns 1, 4 and 5 go to the three squares that
                                                                                                    ' must all make fAdvantage_prize_4Z return False.
                                                                                                    vPozG21 = myGlobalData.vPozicProtivnik24(vCount3, 1)
                                                                                                    vPoz_G21 = myGlobalData.vPozicProtivnik24(vCount3, 4)
                                                                                                    vPoz_2G21_1 = myGlobalData.vPozicProtivnik24(vCount3, 5)
                                                                                                    ' Columns 2 and 3 are end squares; each must differ
                                                                                                    ' from vPoz_4G15_G19 and vPoz_4G18, and both are
                                                                                                    ' compared again with the final row's column 3.
                                                                                                    vPoz_3G21_1 = myGlobalData.vPozicProtivnik24(vCount3, 2)
                                                                                                    vPoz_4G21 = myGlobalData.vPozicProtivnik24(vCount3, 3)
                                                                                                    ' Because the Case matched, column 0 equals vStep1
                                                                                                    ' here.
                                                                                                    vPoz4G21 = myGlobalData.vPozicProtivnik24(vCount3, 0)
                                                                                                    '------------------
                                                                                                    If vPoz_3G21_1 <> vPoz_4G15_G19 And vPoz_4G21 <> vPoz_4G15_G19 And vPoz_3G21_1 <> vPoz_4G18 And vPoz_4G21 <> vPoz_4G18 And Not myGlobalData.f2.fAdvantage_prize_4Z(vPozG21) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_G21) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_2G21_1) Then
                                                                                                        '------------------
                                                                                                        vStep = 0
                                                                                                        ' Keeps the two unmatched squares of the triple, as
                                                                                                        ' in the n = 2 block.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_G18 Then vPoz_4G21_1_ = vPoz_2G18 : vPoz_4G21_2_ = vPoz_3G18 : vStep = 1
                                                                                                        ' This line is reached only if vStep1 did not equal
                                                                                                        ' vPoz_G18. It then keeps the first and third
                                                                                                        ' squares of the triple.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_2G18 Then vPoz_4G21_1_ = vPoz_G18 : vPoz_4G21_2_ = vPoz_3G18 : vStep = 1
                                                                                                        ' This line is reached only when vStep1 equals
                                                                                                        ' vPoz_3G18 alone; the first two squares of the
                                                                                                        ' triple are then kept.
                                                                                                        If vStep = 0 Then If vStep1 = vPoz_3G18 Then vPoz_4G21_1_ = vPoz_G18 : vPoz_4G21_2_ = vPoz_2G18 : vStep = 1
                                                                                                        '------------------
                                                                                                        If vStep = 1 Then
                                                                                                            ' Both leftover squares are passed to
                                                                                                            ' fAdvantage_prize_4Z, since And does not
                                                                                                            ' short-circuit. The final search runs only if both
                                                                                                            ' calls return False.
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G21_1_) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G21_2_) Then
                                                                                                                ' This last scan again restarts at row 0 of the
                                                                                                                ' opponent's table 15.
                                                                                                                For vCount4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                                    ' vStep1 is overwritten for the last time; the
                                                                                                                    ' table-24 start square is no longer needed.
                                                                                                                    vStep1 = myGlobalData.vPozicProtivnik15(vCount4, 0)
                                                                                                                    Select Case vStep1
                                                                                                                        ' Only opponent table-15 rows starting at
                                                                                                                        ' vPoz_4G18_G21, the unused start square of the
                                                                                                                        ' second row, qualify.
                                                                                                                        Case vPoz_4G18_G21
                                                                                                                            ' Here the final gate also needs
                                                                                                                            ' fCourseIsResolved_2(vPozG20, 2) besides n. Igrok
                                                                                                                            ' is not fixed in this block, so when Igrok is "+",
                                                                                                                            ' fCheck_DangerousCagesAtDagger can reject the
                                                                                                                            ' square.
                                                                                                                            vPozG19 = myGlobalData.vPozicProtivnik15(vCount4, 0)
                                                                                                                            ' Columns 1, 2, 6 and 7 of this row must all make
                                                                                                                            ' plain fAdvantage_prize_4Z return False; no _2
                                                                                                                            ' variant is used at this stage.
                                                                                                                            vPoz_G19 = myGlobalData.vPozicProtivnik15(vCount4, 1)
                                                                                                                            vPoz_3G19 = myGlobalData.vPozicProtivnik15(vCount4, 2)
                                                                                                                            vPoz_4G19_G15 = myGlobalData.vPozicProtivnik15(vCount4, 6)
                                                                                                                            vPoz_4G19_G21 = myGlobalData.vPozicProtivnik15(vCount4, 7)
                                                                                                                            ' Column 3 is the last end square. It must differ
                                                                                                                            ' from all five kept so far before the final gate is
                                                                                                                            ' tried, and the gate then writes vPozG20, not this
                                                                                                                            ' row's square.
                                                                                                                            vPoz_4G19 = myGlobalData.vPozicProtivnik15(vCount4, 3)
                                                                                                                            '------------------
                                                                                                                            If vPoz_4G19 <> vPoz_4G15_G19 And vPoz_4G19 <> vPoz_4G15_G19_2 And vPoz_4G19 <> vPoz_4G18 And vPoz_4G19 <> vPoz_3G21_1 And vPoz_4G19 <> vPoz_4G21 And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_3G19) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_G19) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G19_G15) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz_4G19_G21) Then
                                                                                                                                'Конфликт
                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vPozG20, n) And (myGlobalData.f2.fCourseIsResolved_2(vPozG20, 2)) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPozG20) Or myGlobalData.Igrok = "0") Then
                                                                                                                                    'Конфликт
                                                                                                                                    'Достичь цель - вклиниться на "4"
                                                                                                                                    myGlobalData.vPozicIgrok = vPozG20 : vFlag3 = 1 : Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                    End Select
                                                                                                                Next
                                                                                                            End If
                                                                                                        End If
                                                                                                        '==================
                                                                                                        '==================
                                                                                                    End If
                                                                                            End Select
                                                                                        Next
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                        '------------------
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If

        End If

    End Sub
End Class

Partial Public Class myPriv1

#Region "fProtection_14Z_14_11B_12Z_Plus_11B_13Z_22Z_Plus_22Z_13_11_Plus_22Z_12_Plus_12_24Z_11_Plus_12Z_13Z_11_Plus_12Z_13"
    'Теперь при обнаружении сдвоенной или строенной угрозы в каком-либо варианте 
    'один форсирующий ход противник находим вариант, в котором он будет давать форсированный выигрыш, если мы начнём исключать возможность его появления.
    Private Sub fProtection_14Z_14_11B_12Z_Plus_11B_13Z_22Z_Plus_22Z_13_11_Plus_22Z_12_Plus_12_24Z_11_Plus_12Z_13Z_11_Plus_12Z_13()
        ' Scans the opponent tables in a fixed chain: 20, 30, 13, 31, 27, 31 again, 24, 15, 20
        ' again, 12. Each step keeps only rows linked to squares found in the step before. A
        ' branch is dropped as soon as f2.fAdvantage_prize_4Z is True for a leftover square. On
        ' the first full chain that f2.fCourseIsResolved_2 accepts, vHod2_0 becomes vPozicIgrok
        ' and vFlag3 becomes 1. If no chain qualifies, neither is changed.
        Dim vIstina As Boolean, vUslovie As Integer
        ' Every name in a Dim list that ends in a single As clause takes that type, so all of
        ' these are Integer.
        Dim vMetka1, vMetka2, vMetka3, vMetka4, vMetka5, vMetka6, vMetka7, vMetka8, vMetka9 As Integer
        ' Each nested For needs its own index. From outer to inner they are s, z, s1, f1, w, d1,
        ' x, y1, y2 and y3. If two nested loops shared one index, the inner loop would change the
        ' outer loop's position and rows would be repeated or skipped. A new table scan added to
        ' the chain needs a new variable here.
        Dim s, z, s1, f1, w, d1, x, y1, y2, y3 As Integer
        ' vHod2_0 to vHod2_5 hold columns of the current outer vPozicProtivnik20 row and are
        ' refreshed at the top of each s iteration. vHod2_0 is the value that ends up in
        ' vPozicIgrok, so no inner scan may assign to these names. There is no vHod2_2 because
        ' column 2 of the outer row is never read.
        Dim vHod2_0, vHod2_1, vHod2_3, vHod2_4, vHod2_5 As Integer
        ' vS13_3 to vS13_5 are read for every vPozicProtivnik13 row so they can be tested against
        ' vHod2_0. The vP13 names are filled only for rows that pass that test. vP13_8 and vP13_9
        ' feed the f2.fAdvantage_prize_4Z check, and the leftover squares are taken from vUslovie
        ' and the vS13 names.
        Dim vS13_3, vS13_4, vS13_5, vP13_0, vP13_3, vP13_4, vP13_5, vP13_8, vP13_9 As Integer
        ' vP31 holds the vPozicProtivnik31 row whose column 0 equals vHod2_0. Its column 4 and its
        ' columns 1 to 3 are compared with values found much deeper in the chain. These variables
        ' are written only in the f1 loop, so they stay unchanged while every inner loop under the
        ' current f1 row runs.
        Dim vP31_0, vP31_1, vP31_2, vP31_3, vP31_4 As Integer
        ' vP27 holds the vPozicProtivnik27 row that starts on one of vOst1 to vOst3. Later rows
        ' must avoid columns 3 and 4. Columns 1 and 2 are matched against vP31_1 to vP31_3 near
        ' the end of the chain, and column 0 is the match key for the second vPozicProtivnik31
        ' scan.
        Dim vP27_0, vP27_1, vP27_2, vP27_3, vP27_4 As Integer
        ' vQ31 holds a second row of the same vPozicProtivnik31 table, found through vP27_0 rather
        ' than vHod2_0. Because the names are separate, vP31_4 and vQ31_4 can be compared with
        ' each other and both avoided later. Writing this row into the vP31 names would lose the
        ' first row, which the final shared-square search still reads.
        Dim vQ31_0, vQ31_1, vQ31_2, vQ31_3, vQ31_4 As Integer
        ' vP24 holds the vPozicProtivnik24 row that starts on one of vQ31_1 to vQ31_3. vP24_0 is
        ' looked for in the vPozicProtivnik12 row, and vP24_1 must equal one of the leftover
        ' squares of the first vPozicProtivnik31 row. Columns 2 and 3 join the set of squares to
        ' avoid, and columns 4 and 5 go to f2.fAdvantage_prize_4Z.
        Dim vP24_0, vP24_1, vP24_2, vP24_3, vP24_4, vP24_5 As Integer
        ' vP15 holds the vPozicProtivnik15 row that starts on vOst6 or vOst7. Columns 1 and 2
        ' select rows in the second vPozicProtivnik20 scan. Column 3 must avoid six earlier
        ' squares, and columns 6 and 7 go to f2.fAdvantage_prize_4Z. Columns 4 and 5 of this table
        ' are not read.
        Dim vP15_0, vP15_1, vP15_2, vP15_3, vP15_6, vP15_7 As Integer
        ' vQ20 holds the vPozicProtivnik20 row matched by vP15_1 or vP15_2 in the inner y2 scan.
        ' vQ20_0 becomes the key for vPozicProtivnik12 rows, and vQ20_1 goes to
        ' f2.fAdvantage_prize_4Z. Keeping these apart from the vHod2 names keeps the outer row
        ' intact for the final assignment.
        Dim vQ20_0, vQ20_1, vQ20_3, vQ20_4, vQ20_5 As Integer
        ' vP12 holds the vPozicProtivnik12 row that starts on vQ20_0. Columns 1 to 3 are searched
        ' for vP24_0, and columns 4 and 5 go to f2.fAdvantage_prize_4Z before that search.
        Dim vP12_0, vP12_1, vP12_2, vP12_3, vP12_4, vP12_5 As Integer
        ' vOst1 to vOst17 keep their values from earlier iterations and earlier branches. Each one
        ' is read only after the vMetka flag of its chain is 1, which shows it was assigned in the
        ' current pass. Any new read of a vOst value must keep that guard.
        Dim vOst1, vOst2, vOst3, vOst4, vOst5, vOst6, vOst7, vOst8, vOst9 As Integer
        ' vOst10 to vOst17 are filled only in the innermost vPozicProtivnik12 step, from vP12,
        ' vP27, vP31 and vP24 values, and are guarded by vMetka6 to vMetka9. vOst14 records
        ' whichever of vP27_1 and vP27_2 was not the shared square.
        Dim vOst10, vOst11, vOst12, vOst13, vOst14, vOst15, vOst16, vOst17 As Integer
        ' Outer search over vPozicProtivnik20 rows 0 to vNumPozicProtivnik20 - 1. The count must
        ' not exceed the table's row count, or indexing throws IndexOutOfRangeException. With a
        ' count of 0 the method returns without touching vPozicIgrok or vFlag3. The work grows
        ' with the product of the row counts of every table scanned in the nested loops, so large
        ' tables slow each call sharply.
        For s = 0 To vNumPozicProtivnik20 - 1
            'ход 1
            vHod2_0 = vPozicProtivnik20(s, 0)
            ' vHod2_1 is passed with vHod2_0 to f2.fPosRoundPos, and on its own to
            ' f2.fAdvantage_prize_4Z, in the gate below.
            vHod2_1 = vPozicProtivnik20(s, 1)
            ' Columns 3 to 5 of the outer row are copied on every iteration along with columns 0
            ' and 1. Column 2 is skipped.
            vHod2_3 = vPozicProtivnik20(s, 3)
            vHod2_4 = vPozicProtivnik20(s, 4)
            vHod2_5 = vPozicProtivnik20(s, 5)

            ' f2.fPosRoundPos must accept vHod2_0 with vHod2_1, and f2.fAdvantage_prize_4Z must be
            ' False for vHod2_1. Both calls run every time, since And does not short-circuit. Rows
            ' failing this are skipped before any inner scan.
            vIstina = f2.fPosRoundPos(vHod2_0, vHod2_1) And Not f2.fAdvantage_prize_4Z(vHod2_1)
            ' A False result moves straight on to the next s, so no vPozicProtivnik30 row is
            ' scanned for an outer row that fails the gate. vIstina is reused as scratch in almost
            ' every step below, so its value matters only for the test that directly follows each
            ' assignment.
            If vIstina = True Then
                'находим два подряд хода противника-перефразированный уход крестиков
                'он не сделает их неугрожающими
                For z = 0 To vNumPozicProtivnik30 - 1
                    ' vUslovie is shared scratch. It is reassigned at the top of every inner scan,
                    ' so each Select Case and each leftover check must read it before the next
                    ' inner loop overwrites it. With vNumPozicProtivnik30 at 0 this loop body
                    ' never runs and the outer row yields nothing.
                    vUslovie = vPozicProtivnik30(z, 0)
                    ' Select Case evaluates vUslovie once, so reassigning vUslovie inside the
                    ' inner loops does not alter this match. Each vPozicProtivnik30 row whose
                    ' column 0 equals vHod2_0 starts a full inner search, and no other column of
                    ' that row is read.
                    Select Case vUslovie
                        ' Example: if rows 2 and 5 of vPozicProtivnik30 both start with vHod2_0,
                        ' the whole s1 scan runs twice with identical inputs. The second run can
                        ' only be reached if the first one ended without Exit Sub.
                        Case vHod2_0
                            ' Every vPozicProtivnik13 row is tested, whether or not an earlier row
                            ' passed, and only Exit Sub at the end of the chain cuts the scan
                            ' short. As with every table here, vNumPozicProtivnik13 must not
                            ' exceed the row count, and a count of 0 leaves this branch empty.
                            For s1 = 0 To vNumPozicProtivnik13 - 1
                                ' The vPozicProtivnik30 match above was already made, so
                                ' overwriting vUslovie does not undo it. From here vUslovie means
                                ' column 0 of the vPozicProtivnik13 row until the
                                ' vPozicProtivnik31 scan reassigns it, and the first leftover
                                ' check depends on that.
                                vUslovie = vPozicProtivnik13(s1, 0)
                                ' Columns 3, 4 and 5 are read into their own names. This lets the
                                ' Select Case below and the leftover assignments use them without
                                ' indexing the table again.
                                vS13_3 = vPozicProtivnik13(s1, 3)
                                vS13_4 = vPozicProtivnik13(s1, 4)
                                vS13_5 = vPozicProtivnik13(s1, 5)

                                ' Here the test expression is the fixed square vHod2_0 and the
                                ' Case list holds the row's values, the reverse of the other
                                ' Select Case blocks in this method. The row passes when vHod2_0
                                ' appears in any of columns 0, 3, 4 or 5. Example: columns 0, 3,
                                ' 4, 5 holding 7, 8, 9, 10 pass with vHod2_0 = 9 and are skipped
                                ' with vHod2_0 = 11.
                                Select Case vHod2_0
                                    ' Even if vHod2_0 occurs in more than one listed column, this
                                    ' block runs once per row, because Case stops at the first
                                    ' expression that matches.
                                    Case vUslovie, vS13_3, vS13_4, vS13_5

                                        ' vP13_0 and vP13_3 to vP13_5 hold the same values as
                                        ' vUslovie and vS13_3 to vS13_5 read above for this row.
                                        ' Only columns 8 and 9 add new data.
                                        vP13_0 = vPozicProtivnik13(s1, 0) : vP13_3 = vPozicProtivnik13(s1, 3) : vP13_4 = vPozicProtivnik13(s1, 4) : vP13_5 = vPozicProtivnik13(s1, 5)
                                        ' Columns 8 and 9 are read only for rows that already
                                        ' contain vHod2_0, and they are the only inputs to the
                                        ' test just below.
                                        vP13_8 = vPozicProtivnik13(s1, 8) : vP13_9 = vPozicProtivnik13(s1, 9)

                                        ' f2.fAdvantage_prize_4Z must be False for both columns 8
                                        ' and 9 of the vPozicProtivnik13 row.
                                        If Not f2.fAdvantage_prize_4Z(vP13_8) And Not f2.fAdvantage_prize_4Z(vP13_9) Then

                                            'здесь ответ противника на уход от сдвоенной угрозы
                                            vMetka1 = 0
                                            ' The four checks run in the order column 0, 3, 4, 5,
                                            ' and only the first hit is kept. The three columns
                                            ' not equal to vHod2_0 go to vOst1, vOst2 and vOst3 in
                                            ' their original order. Example: columns 0, 3, 4, 5
                                            ' holding 7, 8, 9, 10 with vHod2_0 = 9 give vOst1 = 7,
                                            ' vOst2 = 8, vOst3 = 10. The enclosing Case already
                                            ' required one of these matches, so vMetka1 always
                                            ' ends at 1.
                                            If vMetka1 = 0 Then
                                                ' The first = assigns and the second compares.
                                                ' vUslovie here still holds column 0 of the current
                                                ' vPozicProtivnik13 row, read at the top of the s1
                                                ' loop. Any new assignment to vUslovie between that
                                                ' read and this point would change which column is
                                                ' matched.
                                                vIstina = vHod2_0 = vUslovie
                                                ' In a single-line If, every statement after Then
                                                ' that is joined by colons belongs to the If. So
                                                ' vOst1 to vOst3 and vMetka1 change together or not
                                                ' at all. Splitting this onto separate lines without
                                                ' a block If would make the later assignments run
                                                ' unconditionally and corrupt the leftovers.
                                                If vIstina = True Then vOst1 = vS13_3 : vOst2 = vS13_4 : vOst3 = vS13_5 : vMetka1 = 1
                                            End If
                                            ' This check runs only when column 0 did not match,
                                            ' because vMetka1 is still 0. The same guard lets each
                                            ' later check run only while no earlier one has
                                            ' succeeded.
                                            If vMetka1 = 0 Then
                                                ' Compares column 3 of the row. On a match, column 0
                                                ' (still held in vUslovie) becomes vOst1, and
                                                ' columns 4 and 5 become vOst2 and vOst3.
                                                vIstina = vHod2_0 = vS13_3
                                                If vIstina = True Then vOst1 = vUslovie : vOst2 = vS13_4 : vOst3 = vS13_5 : vMetka1 = 1
                                            End If
                                            If vMetka1 = 0 Then
                                                ' Compares column 4. On a match, vOst2 takes column
                                                ' 3 and vOst3 takes column 5, which keeps the
                                                ' leftovers in column order.
                                                vIstina = vHod2_0 = vS13_4
                                                If vIstina = True Then vOst1 = vUslovie : vOst2 = vS13_3 : vOst3 = vS13_5 : vMetka1 = 1
                                            End If
                                            If vMetka1 = 0 Then
                                                ' Compares column 5, the last case. Since the
                                                ' enclosing Case required vHod2_0 in one of the four
                                                ' columns, some check has set vMetka1 by the end of
                                                ' this one.
                                                vIstina = vHod2_0 = vS13_5
                                                If vIstina = True Then vOst1 = vUslovie : vOst2 = vS13_3 : vOst3 = vS13_4 : vMetka1 = 1
                                            End If
                                            ' vMetka1 is reset to 0 for every vPozicProtivnik13
                                            ' row before the checks. A 1 here therefore always
                                            ' comes from the current row, and vOst1 to vOst3
                                            ' belong to it.
                                            If vMetka1 = 1 Then
                                                ' vIstina is set True just before it is tested, so
                                                ' the block below runs for every row that reached
                                                ' this point. The same pattern repeats after several
                                                ' later vMetka checks.
                                                vIstina = True
                                                If vIstina = True Then
                                                    ' The vPozicProtivnik31 scan is repeated for each
                                                    ' vPozicProtivnik13 row that passes. Its own key
                                                    ' vHod2_0 is fixed, but the vPozicProtivnik27 step
                                                    ' nested inside it is matched against vOst1 to
                                                    ' vOst3, which change with the vPozicProtivnik13
                                                    ' row.
                                                    For f1 = 0 To vNumPozicProtivnik31 - 1
                                                        ' vUslovie now holds column 0 of the
                                                        ' vPozicProtivnik31 row. vOst1 to vOst3 were already
                                                        ' stored, so losing the vPozicProtivnik13 value here
                                                        ' does not affect them.
                                                        vUslovie = vPozicProtivnik31(f1, 0)
                                                        ' Only vPozicProtivnik31 rows starting on vHod2_0
                                                        ' continue. Their column 4, kept in vP31_4, is a
                                                        ' square that later steps must avoid.
                                                        Select Case vUslovie
                                                            ' Every vPozicProtivnik31 row that starts on vHod2_0
                                                            ' is tried in turn. Each one brings its own column 4
                                                            ' as the square that later rows must avoid.
                                                            Case vHod2_0
                                                                ' After the match, vP31_0 equals vHod2_0. Columns 1
                                                                ' to 3 are kept for the shared-square search at the
                                                                ' end of the chain, and column 4 for the avoid
                                                                ' checks.
                                                                vP31_0 = vPozicProtivnik31(f1, 0) : vP31_1 = vPozicProtivnik31(f1, 1) : vP31_2 = vPozicProtivnik31(f1, 2) : vP31_3 = vPozicProtivnik31(f1, 3) : vP31_4 = vPozicProtivnik31(f1, 4)
                                                                vIstina = True
                                                                If vIstina = True Then
                                                                    ' For each matching vPozicProtivnik31 row, all of
                                                                    ' vPozicProtivnik27 is scanned. The work here is the
                                                                    ' number of matching vPozicProtivnik31 rows times
                                                                    ' vNumPozicProtivnik27, and it multiplies again with
                                                                    ' each deeper scan.
                                                                    For w = 0 To vNumPozicProtivnik27 - 1
                                                                        vUslovie = vPozicProtivnik27(w, 0)
                                                                        ' vOst1 to vOst3 are assigned only in the s1 loop,
                                                                        ' outside this w loop, so every vPozicProtivnik27
                                                                        ' row is compared with the same three leftovers.
                                                                        Select Case vUslovie
                                                                            ' Rows of vPozicProtivnik27 continue only when they
                                                                            ' start on one of the three leftover squares vOst1
                                                                            ' to vOst3.
                                                                            Case vOst1, vOst2, vOst3

                                                                                ' At this point vP27_0 equals vUslovie. It is stored
                                                                                ' separately because the next scan overwrites
                                                                                ' vUslovie while vP27_0 is still needed as that
                                                                                ' scan's match key.
                                                                                vP27_0 = vPozicProtivnik27(w, 0) : vP27_1 = vPozicProtivnik27(w, 1) : vP27_2 = vPozicProtivnik27(w, 2) : vP27_3 = vPozicProtivnik27(w, 3) : vP27_4 = vPozicProtivnik27(w, 4)
                                                                                ' Columns 3 and 4 of the vPozicProtivnik27 row must
                                                                                ' both differ from vP31_4, or the row is skipped.
                                                                                If vP27_3 <> vP31_4 And vP27_4 <> vP31_4 Then
                                                                                    'здесь ответ противника на уход от сдвоенной угрозы
                                                                                    vMetka2 = 0
                                                                                    ' The two of vOst1, vOst2, vOst3 that are not column
                                                                                    ' 0 of this row go to vOst4 and vOst5, tested in
                                                                                    ' that order. The enclosing Case guarantees that one
                                                                                    ' check succeeds.
                                                                                    If vMetka2 = 0 Then
                                                                                        ' vUslovie still holds column 0 of the
                                                                                        ' vPozicProtivnik27 row, because no scan has started
                                                                                        ' since it was read. Example: vOst1, vOst2, vOst3 =
                                                                                        ' 7, 8, 10 and a row starting on 8 skip this check,
                                                                                        ' and the next one gives vOst4 = 7 and vOst5 = 10.
                                                                                        vIstina = vUslovie = vOst1
                                                                                        If vIstina = True Then vOst4 = vOst2 : vOst5 = vOst3 : vMetka2 = 1
                                                                                    End If
                                                                                    ' This check runs only when column 0 of the row is
                                                                                    ' not vOst1.
                                                                                    If vMetka2 = 0 Then
                                                                                        vIstina = vUslovie = vOst2
                                                                                        If vIstina = True Then vOst4 = vOst1 : vOst5 = vOst3 : vMetka2 = 1
                                                                                    End If
                                                                                    If vMetka2 = 0 Then
                                                                                        ' If two of vOst1 to vOst3 are equal, the first
                                                                                        ' check that matches decides which values become
                                                                                        ' vOst4 and vOst5.
                                                                                        vIstina = vUslovie = vOst3
                                                                                        If vIstina = True Then vOst4 = vOst1 : vOst5 = vOst2 : vMetka2 = 1
                                                                                    End If
                                                                                    ' vMetka2 is cleared for each vPozicProtivnik27 row
                                                                                    ' that passed the column 3 and 4 test, so a 1 here
                                                                                    ' comes from the current row.
                                                                                    If vMetka2 = 1 Then
                                                                                        vIstina = True
                                                                                        If vIstina = True Then
                                                                                            ' vPozicProtivnik31 is scanned a second time, now
                                                                                            ' for rows whose column 0 equals vP27_0. The first
                                                                                            ' match stays in the vP31 variables and this one
                                                                                            ' goes to the vQ31 variables, because later checks
                                                                                            ' compare both.
                                                                                            For d1 = 0 To vNumPozicProtivnik31 - 1
                                                                                                ' From here vUslovie means column 0 of the second
                                                                                                ' vPozicProtivnik31 row. The vPozicProtivnik27 value
                                                                                                ' is still available as vP27_0.
                                                                                                vUslovie = vPozicProtivnik31(d1, 0)
                                                                                                Select Case vUslovie
                                                                                                    ' Rows are picked by the leftover square that starts
                                                                                                    ' the vPozicProtivnik27 row, not by vHod2_0.
                                                                                                    ' Example: with vHod2_0 = 9 and vP27_0 = 7, the
                                                                                                    ' first vPozicProtivnik31 scan took rows starting on
                                                                                                    ' 9 and this one takes rows starting on 7.
                                                                                                    Case vP27_0
                                                                                                        ' Here vQ31_0 equals vP27_0. Columns 1 to 3 become
                                                                                                        ' the start squares allowed in the vPozicProtivnik24
                                                                                                        ' scan, and column 4 is checked against earlier
                                                                                                        ' squares on the next line.
                                                                                                        vQ31_0 = vPozicProtivnik31(d1, 0) : vQ31_1 = vPozicProtivnik31(d1, 1) : vQ31_2 = vPozicProtivnik31(d1, 2) : vQ31_3 = vPozicProtivnik31(d1, 3) : vQ31_4 = vPozicProtivnik31(d1, 4)
                                                                                                        ' Column 4 of the new row must differ from column 4
                                                                                                        ' of the first vPozicProtivnik31 row and from
                                                                                                        ' columns 3 and 4 of the vPozicProtivnik27 row. A
                                                                                                        ' repeat of any of them ends this branch.
                                                                                                        If vQ31_4 <> vP31_4 And vQ31_4 <> vP27_3 And vQ31_4 <> vP27_4 Then
                                                                                                            ' vPozicProtivnik24 is scanned again for each
                                                                                                            ' qualifying second vPozicProtivnik31 row, because
                                                                                                            ' the allowed start squares vQ31_1 to vQ31_3 change
                                                                                                            ' with that row.
                                                                                                            For x = 0 To vNumPozicProtivnik24 - 1
                                                                                                                ' Column 0 of the vPozicProtivnik24 row stays in
                                                                                                                ' vUslovie through the checks below and is read
                                                                                                                ' again when vOst6 and vOst7 are chosen.
                                                                                                                vUslovie = vPozicProtivnik24(x, 0)
                                                                                                                Select Case vUslovie
                                                                                                                    ' Rows of vPozicProtivnik24 continue only when they
                                                                                                                    ' start on one of columns 1 to 3 of the second
                                                                                                                    ' vPozicProtivnik31 row.
                                                                                                                    Case vQ31_1, vQ31_2, vQ31_3
                                                                                                                        ' The columns are read in mixed order, but each name
                                                                                                                        ' matches its column number, so vP24_n always holds
                                                                                                                        ' column n.
                                                                                                                        vP24_1 = vPozicProtivnik24(x, 1) : vP24_4 = vPozicProtivnik24(x, 4) : vP24_5 = vPozicProtivnik24(x, 5)
                                                                                                                        ' vP24_0 equals vUslovie and one of vQ31_1 to
                                                                                                                        ' vQ31_3. It is kept because vUslovie is overwritten
                                                                                                                        ' before the vPozicProtivnik12 step compares against
                                                                                                                        ' this value.
                                                                                                                        vP24_2 = vPozicProtivnik24(x, 2) : vP24_3 = vPozicProtivnik24(x, 3) : vP24_0 = vPozicProtivnik24(x, 0)
                                                                                                                        'если форсирующего продолжения для этого хода нет - пробуем другое продолжение
                                                                                                                        'первая ветка
                                                                                                                        vIstina = vP24_2 = vP27_3 And vP24_3 = vP27_4 Or vP24_2 = vP27_4 And vP24_3 = vP27_3
                                                                                                                        ' A matching pair leaves this branch empty, so the
                                                                                                                        ' row is dropped and the loop moves to the next
                                                                                                                        ' vPozicProtivnik24 row.
                                                                                                                        If vIstina = True Then

                                                                                                                        Else
                                                                                                                            ' Columns 2 and 3 of the row must avoid both
                                                                                                                            ' column-4 squares already taken from
                                                                                                                            ' vPozicProtivnik31. f2.fAdvantage_prize_4Z must
                                                                                                                            ' also be False for columns 4 and 5. And in Visual
                                                                                                                            ' Basic does not short-circuit, so both f2 calls run
                                                                                                                            ' even when an earlier comparison is already False.
                                                                                                                            vIstina = vP24_2 <> vP31_4 And vP24_3 <> vP31_4 And vP24_2 <> vQ31_4 And vP24_3 <> vQ31_4 And Not f2.fAdvantage_prize_4Z(vP24_4) And Not f2.fAdvantage_prize_4Z(vP24_5)
                                                                                                                            ' Only the full pair is tested above, in either
                                                                                                                            ' order. Example: with vP27_3, vP27_4 = 14, 15, a
                                                                                                                            ' row with vP24_2, vP24_3 = 15, 14 was dropped,
                                                                                                                            ' while 14, 16 reaches the second test and can pass
                                                                                                                            ' it.
                                                                                                                            If vIstina = True Then
                                                                                                                                'вторая ветка
                                                                                                                                'здесь жертвуем вилочную угрозу, но при этом подбираем ходы так,
                                                                                                                                'чтобы создалась двойная угроза
                                                                                                                                vMetka3 = 0
                                                                                                                                ' vUslovie now holds column 0 of the
                                                                                                                                ' vPozicProtivnik24 row, which equals one of vQ31_1
                                                                                                                                ' to vQ31_3. The other two become vOst6 and vOst7 in
                                                                                                                                ' column order.
                                                                                                                                If vMetka3 = 0 Then
                                                                                                                                    ' vUslovie was last set from column 0 of the
                                                                                                                                    ' vPozicProtivnik24 row, and nothing since has
                                                                                                                                    ' changed it. Example: vQ31_1 to vQ31_3 = 4, 6, 11
                                                                                                                                    ' and a row starting on 6 give vOst6 = 4 and vOst7 =
                                                                                                                                    ' 11.
                                                                                                                                    vIstina = vUslovie = vQ31_1
                                                                                                                                    If vIstina = True Then vOst6 = vQ31_2 : vOst7 = vQ31_3 : vMetka3 = 1
                                                                                                                                End If
                                                                                                                                If vMetka3 = 0 Then
                                                                                                                                    vIstina = vUslovie = vQ31_2
                                                                                                                                    If vIstina = True Then vOst6 = vQ31_1 : vOst7 = vQ31_3 : vMetka3 = 1
                                                                                                                                End If
                                                                                                                                ' If column 0 equals more than one of vQ31_1 to
                                                                                                                                ' vQ31_3, the earliest matching column decides the
                                                                                                                                ' leftovers.
                                                                                                                                If vMetka3 = 0 Then
                                                                                                                                    vIstina = vUslovie = vQ31_3
                                                                                                                                    If vIstina = True Then vOst6 = vQ31_1 : vOst7 = vQ31_2 : vMetka3 = 1
                                                                                                                                End If
                                                                                                                                ' vMetka3 is reset for each vPozicProtivnik24 row
                                                                                                                                ' that reaches the second branch, so the 1 seen here
                                                                                                                                ' belongs to this row.
                                                                                                                                If vMetka3 = 1 Then
                                                                                                                                    vIstina = True
                                                                                                                                    If vIstina = True Then
                                                                                                                                        ' The vPozicProtivnik15 scan depends on vOst6 and
                                                                                                                                        ' vOst7 from the current vPozicProtivnik24 row, so
                                                                                                                                        ' it restarts for every such row.
                                                                                                                                        For y1 = 0 To vNumPozicProtivnik15 - 1
                                                                                                                                            ' vUslovie now holds column 0 of the
                                                                                                                                            ' vPozicProtivnik15 row. The vPozicProtivnik24 start
                                                                                                                                            ' square survives as vP24_0.
                                                                                                                                            vUslovie = vPozicProtivnik15(y1, 0)
                                                                                                                                            ' Only vPozicProtivnik15 rows starting on vOst6 or
                                                                                                                                            ' vOst7 continue the chain.
                                                                                                                                            Select Case vUslovie
                                                                                                                                                ' If vOst6 equals vOst7, a row starting on that
                                                                                                                                                ' square matches once, and vOst8 below becomes that
                                                                                                                                                ' same square.
                                                                                                                                                Case vOst6, vOst7
                                                                                                                                                    ' Columns 1 and 2 are the two start squares allowed
                                                                                                                                                    ' in the second vPozicProtivnik20 scan.
                                                                                                                                                    vP15_0 = vPozicProtivnik15(y1, 0) : vP15_1 = vPozicProtivnik15(y1, 1) : vP15_2 = vPozicProtivnik15(y1, 2)
                                                                                                                                                    ' Column 3 feeds only the avoid comparisons below,
                                                                                                                                                    ' and columns 6 and 7 feed only
                                                                                                                                                    ' f2.fAdvantage_prize_4Z.
                                                                                                                                                    vP15_6 = vPozicProtivnik15(y1, 6) : vP15_7 = vPozicProtivnik15(y1, 7) : vP15_3 = vPozicProtivnik15(y1, 3)
                                                                                                                                                    ' Column 3 of the row must differ from all six
                                                                                                                                                    ' squares already fixed in the chain (vP31_4,
                                                                                                                                                    ' vP27_3, vP27_4, vQ31_4, vP24_2, vP24_3).
                                                                                                                                                    ' f2.fAdvantage_prize_4Z must also be False for
                                                                                                                                                    ' columns 6 and 7.
                                                                                                                                                    vIstina = vP15_3 <> vP31_4 And vP15_3 <> vP27_3 And vP15_3 <> vP27_4 And vP15_3 <> vQ31_4 And vP15_3 <> vP24_2 And vP15_3 <> vP24_3 And Not f2.fAdvantage_prize_4Z(vP15_6) And Not f2.fAdvantage_prize_4Z(vP15_7)
                                                                                                                                                    ' vIstina is True only if every comparison holds and
                                                                                                                                                    ' both f2.fAdvantage_prize_4Z results are False.
                                                                                                                                                    ' Example: vP31_4 = 3 and vP15_3 = 3 drop the row
                                                                                                                                                    ' whatever the f2 results are.
                                                                                                                                                    If vIstina = True Then
                                                                                                                                                        ' vMetka4 is cleared for each vPozicProtivnik15 row
                                                                                                                                                        ' before vOst8 is chosen.
                                                                                                                                                        vMetka4 = 0
                                                                                                                                                        ' vOst8 is whichever of vOst6 and vOst7 the row did
                                                                                                                                                        ' not start on.
                                                                                                                                                        If vMetka4 = 0 Then
                                                                                                                                                            ' vUslovie still holds column 0 of the
                                                                                                                                                            ' vPozicProtivnik15 row here. Example: vOst6 = 4,
                                                                                                                                                            ' vOst7 = 11 and a row starting on 11 fail this
                                                                                                                                                            ' check, and the next one gives vOst8 = 4.
                                                                                                                                                            vIstina = vUslovie = vOst6
                                                                                                                                                            If vIstina = True Then vOst8 = vOst7 : vMetka4 = 1
                                                                                                                                                        End If
                                                                                                                                                        If vMetka4 = 0 Then
                                                                                                                                                            vIstina = vUslovie = vOst7
                                                                                                                                                            If vIstina = True Then vOst8 = vOst6 : vMetka4 = 1
                                                                                                                                                        End If
                                                                                                                                                        If vMetka4 = 1 Then
                                                                                                                                                            ' The square of vOst6 and vOst7 that the row did not
                                                                                                                                                            ' start on must also give False from
                                                                                                                                                            ' f2.fAdvantage_prize_4Z. A True result drops this
                                                                                                                                                            ' vPozicProtivnik15 row before the second
                                                                                                                                                            ' vPozicProtivnik20 scan.
                                                                                                                                                            vIstina = Not f2.fAdvantage_prize_4Z(vOst8)
                                                                                                                                                            If vIstina = True Then
                                                                                                                                                                ' This second scan of vPozicProtivnik20 uses its own
                                                                                                                                                                ' index y2 and its own vQ20 variables. Reusing s or
                                                                                                                                                                ' the vHod2 variables here would overwrite the outer
                                                                                                                                                                ' row whose vHod2_0 is played at the end.
                                                                                                                                                                For y2 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                                                    ' vUslovie now holds column 0 of the inner
                                                                                                                                                                    ' vPozicProtivnik20 row. The inner scan covers the
                                                                                                                                                                    ' whole table, including row s of the outer loop,
                                                                                                                                                                    ' since nothing excludes it.
                                                                                                                                                                    vUslovie = vPozicProtivnik20(y2, 0)
                                                                                                                                                                    Select Case vUslovie
                                                                                                                                                                        ' A row goes on when it starts on column 1 or column
                                                                                                                                                                        ' 2 of the current vPozicProtivnik15 row. If vP15_1
                                                                                                                                                                        ' equals vP15_2, the match happens once and vOst9
                                                                                                                                                                        ' becomes that same square.
                                                                                                                                                                        Case vP15_1, vP15_2
                                                                                                                                                                            ' vQ20_0 becomes the match key for
                                                                                                                                                                            ' vPozicProtivnik12, and vQ20_1 is tested just
                                                                                                                                                                            ' below. Column 2 of this table is not read here
                                                                                                                                                                            ' either.
                                                                                                                                                                            vQ20_0 = vPozicProtivnik20(y2, 0) : vQ20_1 = vPozicProtivnik20(y2, 1) : vQ20_3 = vPozicProtivnik20(y2, 3) : vQ20_4 = vPozicProtivnik20(y2, 4) : vQ20_5 = vPozicProtivnik20(y2, 5)
                                                                                                                                                                            ' Only column 1 of the matched vPozicProtivnik20 row
                                                                                                                                                                            ' is tested here. The leftover of vP15_1 and vP15_2
                                                                                                                                                                            ' is tested after the chain below.
                                                                                                                                                                            vIstina = Not f2.fAdvantage_prize_4Z(vQ20_1)
                                                                                                                                                                            If vIstina = True Then
                                                                                                                                                                                ' vMetka5 is cleared for each inner
                                                                                                                                                                                ' vPozicProtivnik20 row whose column 1 passed.
                                                                                                                                                                                vMetka5 = 0
                                                                                                                                                                                ' vOst9 is whichever of vP15_1 and vP15_2 the row
                                                                                                                                                                                ' did not start on.
                                                                                                                                                                                If vMetka5 = 0 Then
                                                                                                                                                                                    ' vUslovie is still column 0 of the inner
                                                                                                                                                                                    ' vPozicProtivnik20 row. Example: vP15_1 = 5, vP15_2
                                                                                                                                                                                    ' = 12 and a row starting on 12 fail this check, and
                                                                                                                                                                                    ' the next one gives vOst9 = 5.
                                                                                                                                                                                    vIstina = vUslovie = vP15_1
                                                                                                                                                                                    If vIstina = True Then vOst9 = vP15_2 : vMetka5 = 1
                                                                                                                                                                                End If
                                                                                                                                                                                If vMetka5 = 0 Then
                                                                                                                                                                                    vIstina = vUslovie = vP15_2
                                                                                                                                                                                    If vIstina = True Then vOst9 = vP15_1 : vMetka5 = 1
                                                                                                                                                                                End If
                                                                                                                                                                                If vMetka5 = 1 Then
                                                                                                                                                                                    ' The square of vP15_1 and vP15_2 that this row did
                                                                                                                                                                                    ' not start on must give False from
                                                                                                                                                                                    ' f2.fAdvantage_prize_4Z too. Otherwise the
                                                                                                                                                                                    ' vPozicProtivnik12 scan is skipped for this row.
                                                                                                                                                                                    vIstina = Not f2.fAdvantage_prize_4Z(vOst9)
                                                                                                                                                                                    If vIstina = True Then
                                                                                                                                                                                        ' vPozicProtivnik12 is scanned once for each inner
                                                                                                                                                                                        ' vPozicProtivnik20 row that passes, because its
                                                                                                                                                                                        ' match key vQ20_0 changes with that row.
                                                                                                                                                                                        For y3 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                                                            ' vUslovie now holds column 0 of the
                                                                                                                                                                                            ' vPozicProtivnik12 row and is not read again on
                                                                                                                                                                                            ' this path. The remaining checks use the stored vP,
                                                                                                                                                                                            ' vQ and vOst values.
                                                                                                                                                                                            vUslovie = vPozicProtivnik12(y3, 0)
                                                                                                                                                                                            Select Case vUslovie
                                                                                                                                                                                                ' Only vPozicProtivnik12 rows whose column 0 equals
                                                                                                                                                                                                ' vQ20_0 go on.
                                                                                                                                                                                                Case vQ20_0
                                                                                                                                                                                                    ' After the match, vP12_0 equals vQ20_0. Columns 1
                                                                                                                                                                                                    ' to 3 are searched for vP24_0 below.
                                                                                                                                                                                                    vP12_0 = vPozicProtivnik12(y3, 0) : vP12_1 = vPozicProtivnik12(y3, 1) : vP12_2 = vPozicProtivnik12(y3, 2)
                                                                                                                                                                                                    vP12_3 = vPozicProtivnik12(y3, 3) : vP12_4 = vPozicProtivnik12(y3, 4) : vP12_5 = vPozicProtivnik12(y3, 5)
                                                                                                                                                                                                    ' Both f2.fAdvantage_prize_4Z calls run, since And
                                                                                                                                                                                                    ' does not short-circuit. The row goes on only when
                                                                                                                                                                                                    ' both return False.
                                                                                                                                                                                                    vIstina = Not f2.fAdvantage_prize_4Z(vP12_4) And Not f2.fAdvantage_prize_4Z(vP12_5)
                                                                                                                                                                                                    If vIstina = True Then
                                                                                                                                                                                                        ' vMetka6 is reset for every vPozicProtivnik12 row,
                                                                                                                                                                                                        ' so leftovers from an earlier row cannot carry over
                                                                                                                                                                                                        ' into this one.
                                                                                                                                                                                                        vMetka6 = 0
                                                                                                                                                                                                        ' Finds which of columns 1 to 3 equals vP24_0 and
                                                                                                                                                                                                        ' keeps the other two in vOst10 and vOst11. Example:
                                                                                                                                                                                                        ' columns 1, 2, 3 = 4, 6, 11 with vP24_0 = 6 give
                                                                                                                                                                                                        ' vOst10 = 4, vOst11 = 11. If no column matches,
                                                                                                                                                                                                        ' vMetka6 stays 0 and the row is dropped.
                                                                                                                                                                                                        If vMetka6 = 0 Then
                                                                                                                                                                                                            ' vP24_0 is column 0 of the vPozicProtivnik24 row
                                                                                                                                                                                                            ' and one of vQ31_1 to vQ31_3, so this search ties
                                                                                                                                                                                                            ' the vPozicProtivnik12 row back to that earlier
                                                                                                                                                                                                            ' step.
                                                                                                                                                                                                            vIstina = vP12_1 = vP24_0
                                                                                                                                                                                                            If vIstina = True Then vOst10 = vP12_2 : vOst11 = vP12_3 : vMetka6 = 1
                                                                                                                                                                                                        End If
                                                                                                                                                                                                        If vMetka6 = 0 Then
                                                                                                                                                                                                            vIstina = vP12_2 = vP24_0
                                                                                                                                                                                                            If vIstina = True Then vOst10 = vP12_1 : vOst11 = vP12_3 : vMetka6 = 1
                                                                                                                                                                                                        End If
                                                                                                                                                                                                        ' If vP24_0 occurs in two columns, the first in the
                                                                                                                                                                                                        ' order 1, 2, 3 decides vOst10 and vOst11.
                                                                                                                                                                                                        If vMetka6 = 0 Then
                                                                                                                                                                                                            vIstina = vP12_3 = vP24_0
                                                                                                                                                                                                            If vIstina = True Then vOst10 = vP12_1 : vOst11 = vP12_2 : vMetka6 = 1
                                                                                                                                                                                                        End If
                                                                                                                                                                                                        ' As after earlier vMetka checks, vIstina is set
                                                                                                                                                                                                        ' True before its test, so the shared-square search
                                                                                                                                                                                                        ' runs whenever vMetka6 is 1.
                                                                                                                                                                                                        If vMetka6 = 1 Then
                                                                                                                                                                                                            vIstina = True
                                                                                                                                                                                                            If vIstina = True Then
                                                                                                                                                                                                                ' Looks for a square shared by the vPozicProtivnik27
                                                                                                                                                                                                                ' row (columns 1, 2) and the first vPozicProtivnik31
                                                                                                                                                                                                                ' row (columns 1 to 3). vOst15 is the shared square,
                                                                                                                                                                                                                ' and vOst12 and vOst13 are the two other squares of
                                                                                                                                                                                                                ' the vPozicProtivnik31 row. The checks test vP27_1
                                                                                                                                                                                                                ' first, so vP27_1 wins when both columns are
                                                                                                                                                                                                                ' shared. Example: vP31_1 to vP31_3 = 5, 9, 12 and
                                                                                                                                                                                                                ' vP27_1 = 9 give vOst12 = 5, vOst13 = 12, vOst15 =
                                                                                                                                                                                                                ' 9. With no shared square, vMetka7 stays 0 and the
                                                                                                                                                                                                                ' branch ends.
                                                                                                                                                                                                                vMetka7 = 0
                                                                                                                                                                                                                ' The six checks run in this order: vP27_1 against
                                                                                                                                                                                                                ' vP31_1, vP31_2 and vP31_3, then vP27_2 against the
                                                                                                                                                                                                                ' same three. vOst12 and vOst13 always get the two
                                                                                                                                                                                                                ' vP31 columns that were not matched, kept in column
                                                                                                                                                                                                                ' order.
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    vIstina = vP27_1 = vP31_1
                                                                                                                                                                                                                    ' Example: vP27_1 = vP31_1 = 5 with vP31_2, vP31_3 =
                                                                                                                                                                                                                    ' 9, 12 and vP27_2 = 6 give vOst12 = 9, vOst13 = 12,
                                                                                                                                                                                                                    ' vOst14 = 6 and vOst15 = 5.
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_2 : vOst13 = vP31_3 : vOst14 = vP27_2 : vOst15 = vP31_1 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    vIstina = vP27_1 = vP31_2
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_1 : vOst13 = vP31_3 : vOst14 = vP27_2 : vOst15 = vP31_2 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    vIstina = vP27_1 = vP31_3
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_1 : vOst13 = vP31_2 : vOst14 = vP27_2 : vOst15 = vP31_3 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    ' The vP27_2 checks are reached only after all three
                                                                                                                                                                                                                    ' vP27_1 checks failed. In these three cases vOst14
                                                                                                                                                                                                                    ' takes vP27_1, the column that was not shared.
                                                                                                                                                                                                                    vIstina = vP27_2 = vP31_1
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_2 : vOst13 = vP31_3 : vOst14 = vP27_1 : vOst15 = vP31_1 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    vIstina = vP27_2 = vP31_2
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_1 : vOst13 = vP31_3 : vOst14 = vP27_1 : vOst15 = vP31_2 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                If vMetka7 = 0 Then
                                                                                                                                                                                                                    ' Example: vP27_1 = 6, vP27_2 = 12 and vP31_1 to
                                                                                                                                                                                                                    ' vP31_3 = 5, 9, 12 fail every earlier check and
                                                                                                                                                                                                                    ' match here, giving vOst12 = 5, vOst13 = 9, vOst14
                                                                                                                                                                                                                    ' = 6 and vOst15 = 12.
                                                                                                                                                                                                                    vIstina = vP27_2 = vP31_3
                                                                                                                                                                                                                    If vIstina = True Then vOst12 = vP31_1 : vOst13 = vP31_2 : vOst14 = vP27_1 : vOst15 = vP31_3 : vMetka7 = 1
                                                                                                                                                                                                                End If
                                                                                                                                                                                                                ' vMetka7 is reset for each vPozicProtivnik12 row,
                                                                                                                                                                                                                ' so vOst12 to vOst15 used below come from the
                                                                                                                                                                                                                ' checks just run.
                                                                                                                                                                                                                If vMetka7 = 1 Then
                                                                                                                                                                                                                    ' f2.fAdvantage_prize_4Z must be False for both
                                                                                                                                                                                                                    ' leftover squares of the first vPozicProtivnik31
                                                                                                                                                                                                                    ' row.
                                                                                                                                                                                                                    vIstina = Not f2.fAdvantage_prize_4Z(vOst12) And Not f2.fAdvantage_prize_4Z(vOst13)
                                                                                                                                                                                                                    ' A True result from f2.fAdvantage_prize_4Z for
                                                                                                                                                                                                                    ' either leftover drops this vPozicProtivnik12 row,
                                                                                                                                                                                                                    ' and the y3 loop goes on.
                                                                                                                                                                                                                    If vIstina = True Then
                                                                                                                                                                                                                        vMetka8 = 0
                                                                                                                                                                                                                        ' vOst16 is whichever of vOst10 and vOst11 is not
                                                                                                                                                                                                                        ' the shared square vOst15. If neither equals
                                                                                                                                                                                                                        ' vOst15, the branch ends.
                                                                                                                                                                                                                        If vMetka8 = 0 Then
                                                                                                                                                                                                                            ' vOst10 and vOst11 are the columns of the
                                                                                                                                                                                                                            ' vPozicProtivnik12 row other than vP24_0. Example:
                                                                                                                                                                                                                            ' vOst10 = 4, vOst11 = 11 and vOst15 = 11 fail this
                                                                                                                                                                                                                            ' check, and the next one gives vOst16 = 4. With
                                                                                                                                                                                                                            ' vOst15 = 9, neither matches and the branch ends.
                                                                                                                                                                                                                            vIstina = vOst10 = vOst15
                                                                                                                                                                                                                            If vIstina = True Then vOst16 = vOst11 : vMetka8 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If vMetka8 = 0 Then
                                                                                                                                                                                                                            vIstina = vOst11 = vOst15
                                                                                                                                                                                                                            If vIstina = True Then vOst16 = vOst10 : vMetka8 = 1
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                        If vMetka8 = 1 Then
                                                                                                                                                                                                                            ' vOst16 must give False from
                                                                                                                                                                                                                            ' f2.fAdvantage_prize_4Z, like the leftovers tested
                                                                                                                                                                                                                            ' earlier, before vP24_1 is checked.
                                                                                                                                                                                                                            vIstina = Not f2.fAdvantage_prize_4Z(vOst16)
                                                                                                                                                                                                                            If vIstina = True Then
                                                                                                                                                                                                                                ' vMetka9 is cleared for each vPozicProtivnik12 row
                                                                                                                                                                                                                                ' that reaches this step.
                                                                                                                                                                                                                                vMetka9 = 0
                                                                                                                                                                                                                                ' vOst17 is whichever of vOst12 and vOst13 is not
                                                                                                                                                                                                                                ' vP24_1. If vP24_1 is neither, this branch chooses
                                                                                                                                                                                                                                ' no move.
                                                                                                                                                                                                                                If vMetka9 = 0 Then
                                                                                                                                                                                                                                    ' vP24_1 is column 1 of the vPozicProtivnik24 row
                                                                                                                                                                                                                                    ' chosen several scans earlier. Example: vOst12 = 9,
                                                                                                                                                                                                                                    ' vOst13 = 12 with vP24_1 = 12 fail this check, and
                                                                                                                                                                                                                                    ' the next one gives vOst17 = 9. With vP24_1 = 7,
                                                                                                                                                                                                                                    ' neither check matches.
                                                                                                                                                                                                                                    vIstina = vP24_1 = vOst12
                                                                                                                                                                                                                                    If vIstina = True Then vOst17 = vOst13 : vMetka9 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                                If vMetka9 = 0 Then
                                                                                                                                                                                                                                    vIstina = vP24_1 = vOst13
                                                                                                                                                                                                                                    If vIstina = True Then vOst17 = vOst12 : vMetka9 = 1
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                                ' Reaching here means one row from each scanned
                                                                                                                                                                                                                                ' table has passed every check for the current
                                                                                                                                                                                                                                ' vHod2_0. Only the f2.fAdvantage_prize_4Z test on
                                                                                                                                                                                                                                ' vOst17 and the f2.fCourseIsResolved_2 call remain.
                                                                                                                                                                                                                                If vMetka9 = 1 Then
                                                                                                                                                                                                                                    ' As for every earlier leftover square,
                                                                                                                                                                                                                                    ' f2.fAdvantage_prize_4Z must be False for vOst17
                                                                                                                                                                                                                                    ' before the move can be made.
                                                                                                                                                                                                                                    vIstina = Not f2.fAdvantage_prize_4Z(vOst17)
                                                                                                                                                                                                                                    ' When f2.fAdvantage_prize_4Z returns True for
                                                                                                                                                                                                                                    ' vOst17, the move is not tried and the y3 loop
                                                                                                                                                                                                                                    ' moves on to its next vPozicProtivnik12 row. After
                                                                                                                                                                                                                                    ' that loop ends, control works outward through each
                                                                                                                                                                                                                                    ' enclosing scan in turn.
                                                                                                                                                                                                                                    If vIstina = True Then
                                                                                                                                                                                                                                        ' This single-line If runs all three statements only
                                                                                                                                                                                                                                        ' when f2.fCourseIsResolved_2 returns True for
                                                                                                                                                                                                                                        ' vHod2_0. The square played is vHod2_0, the first
                                                                                                                                                                                                                                        ' move of the outer vPozicProtivnik20 row, not any
                                                                                                                                                                                                                                        ' deeper square of the chain. Exit Sub leaves every
                                                                                                                                                                                                                                        ' loop at once, so the first row in table order that
                                                                                                                                                                                                                                        ' passes every check wins. When the call returns
                                                                                                                                                                                                                                        ' False, the search goes on with the next candidate
                                                                                                                                                                                                                                        ' and may test the same vHod2_0 again.
                                                                                                                                                                                                                                        If f2.fCourseIsResolved_2(vHod2_0, 2) = True Then vPozicIgrok = vHod2_0 : vFlag3 = 1 : Exit Sub
                                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                End If
                                                                                                                                                                                                            End If
                                                                                                                                                                                                        End If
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
                                                                                                                                                    End If
                                                                                                                                            End Select
                                                                                                                                        Next
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next
                                                                                                        End If
                                                                                                End Select
                                                                                            Next
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                            End If
                                        End If
                                End Select
                            Next
                    End Select
                Next
            End If
        Next
    End Sub
#End Region

End Class

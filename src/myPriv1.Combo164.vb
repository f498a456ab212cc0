Partial Public Class myPriv1

    ''' <summary>
    ''' Variant 15
    ''' Это - неполные дома.
    ''' Это - неполные клетки.
    ''' В полном доме есть пара (4,4), а в неполном нет пары (4,4). это Couple Advantage, следовательно этот комбо не работает
    ''' Предположение. Анализ даагеров теперь можно делать для номера = 2
    ''' Если t t1 в одной клетке, то обе в аванс 3/1 - с1 запад
    ''' </summary>
    Private Sub fCombo164(ByVal n As Integer)
        ' Searches one linked chain of position tables for a candidate vSled1 and stops at the
        ' first one that clears every test. n = 2 reads the vPozicIgrok* tables and n = 1 reads
        ' the vPozicProtivnik* tables; the two branches are line-for-line alike. Both write the
        ' result to vPozicIgrok and vFlag3. All locals live for the whole call, so values from one
        ' candidate stay in the variables until they are overwritten.
        Dim figT As Integer, figT1 As Integer, figT2 As Integer, figT3 As Integer, figT4 As Integer, figT5 As Integer
        ' The _b variables hold the partner row's columns 4, 5, 2 and 3, in the same roles that
        ' figT2, figT3, figT4 and figT5 play for row t. They are assigned only after a partner row
        ' passes the key test, and every later read of them sits inside that same matched block. A
        ' table-24 row with a different key therefore never leaves partner values that a deeper
        ' step would read.
        Dim figT2_b As Integer, figT3_b As Integer, figT4_b As Integer, figT5_b As Integer
        ' vSled1 is the candidate the Sub reports when a combination passes. vSled1_b is copied
        ' from the partner row's column 0 only after the test i = vSled1 has succeeded, so
        ' whenever it is set it holds the same number as vSled1.
        Dim vSled1 As Integer, vSled1_b As Integer
        ' Each vPoz group copies one matched table row. The key copies always repeat the key just
        ' matched: vPoz1 and vPoz2 equal vSled1, vPoz3 equals figT1, vPoz4 equals figT, vPoz5
        ' equals one of the three table-12 values, and vPoz6 equals figT0. vCage1 is column 3 of
        ' the first table-15 row and is the first member of the set of cages that must stay
        ' pairwise distinct.
        Dim vPoz1 As Integer, vPoz1_a As Integer, vPoz1_b As Integer, vCage1 As Integer
        ' vPoz2_a and vPoz2_b are compared with all three table-31 values in the t4 step, so the
        ' second table-15 row links to the table-31 row through any one shared value, in whichever
        ' slot of the triple it sits. vCage2 is column 3 of that second row and must differ from
        ' vCage1.
        Dim vPoz2 As Integer, vPoz2_a As Integer, vPoz2_b As Integer, vCage2 As Integer
        ' The table-31 triple vPoz3_a, vPoz3_b, vPoz3_c is the only triple on the figT1 side of
        ' the chain. Its cage is read from column 4, while every table-15 row keeps its cage in
        ' column 3, so the two cage reads are not interchangeable when a layout changes.
        Dim vPoz3 As Integer, vPoz3_a As Integer, vPoz3_b As Integer, vPoz3_c As Integer, vCage3 As Integer
        ' The table-12 row keyed on figT supplies a triple and two advantage values but no cage,
        ' so the distinct-cage set is built from vCage1, 2, 3, 5 and 6 with no fourth member.
        Dim vPoz4 As Integer, vPoz4_a As Integer, vPoz4_b As Integer, vPoz4_c As Integer
        ' vPoz5_a and vPoz5_b are the two keys offered to the table-20 scan, and whichever one
        ' matches there becomes figT0. vCage5 joins the distinct-cage set and must differ from the
        ' three cages picked before it.
        Dim vPoz5 As Integer, vPoz5_a As Integer, vPoz5_b As Integer, vCage5 As Integer
        ' The vPoz6 pair must share one value with the t2 pair vT2 and vT2_a, which ties the last
        ' table-15 row back to the table-12 triple. vCage6 is the last member of the distinct-cage
        ' set.
        Dim vPoz6 As Integer, vPoz6_a As Integer, vPoz6_b As Integer, vCage6 As Integer
        ' figT0 is the table-20 key that matched, figT0_a is column 1 of that row and feeds both
        ' the fPosRoundPos test and an advantage test, and figT0_b is column 3 of the same row.
        Dim figT0 As Integer, figT0_a As Integer, figT0_b As Integer
        ' Each vAdvantage pair holds the two columns handed to the advantage test for one row:
        ' columns 6 and 7 for table-15 rows, columns 4 and 5 for the table-12 and table-20 rows.
        ' The digit matches the vPoz or vCage group of that row, with 0 standing for the table-20
        ' row.
        Dim vAdvantage0_a As Integer, vAdvantage0_b As Integer
        ' vAdvantage1 and vAdvantage2 are tested in the same condition as their cages, so a
        ' table-15 row keyed on vSled1 is dropped if its cage clashes or if either of its two
        ' advantage values is rejected.
        Dim vAdvantage1_a As Integer, vAdvantage1_b As Integer, vAdvantage2_a As Integer, vAdvantage2_b As Integer
        ' vAdvantage4 is the only filter applied to the table-12 row, while vAdvantage5 is tested
        ' together with vCage5 in one condition.
        Dim vAdvantage4_a As Integer, vAdvantage4_b As Integer, vAdvantage5_a As Integer, vAdvantage5_b As Integer
        ' vAdvantage6 is tested in the same condition that closes the distinct-cage set for the
        ' last table-15 row.
        Dim vAdvantage6_a As Integer, vAdvantage6_b As Integer
        ' Each vT value is produced by the step of the same number, which finds a matched or
        ' shared value between two sources and keeps the values left over. vT3, vT4_a, vT4_b, vT5,
        ' vT5_a, vT6, vT6_a, vT7 and vT8 are each passed to the advantage test right after they
        ' are derived, while vT2 and vT2_a are carried forward and matched against the vPoz6 pair
        ' in t6.
        Dim vT2 As Integer, vT2_a As Integer, vT3 As Integer, vT4 As Integer, vT4_a As Integer, vT4_b As Integer
        ' The steps depend on each other in the order they appear: t5 reads vT4_a and vT4_b, and
        ' t6 reads vT2 and vT2_a together with the vPoz6 row. Moving a step earlier than the
        ' values it reads would make it use numbers left over from an earlier candidate.
        Dim vT5 As Integer, vT5_a As Integer, vT6 As Integer, vT6_a As Integer, vT7 As Integer, vT8 As Integer
        ' Each step flag is 0 or 1. A step sets its flag to 0, tries its tests in a fixed order,
        ' and the If vFlag = 0 guard on each later test stops the search at the first match. That
        ' order decides which value counts as shared when more than one would fit, so reordering
        ' the tests changes the results on inputs with repeated values.
        Dim vFlag_t2 As Integer, vFlag_t3 As Integer, vFlag_t4 As Integer, vFlag_t5 As Integer
        ' vFlag_t7 and vFlag_t8 depend only on the two table-24 rows, while vFlag_t2 through
        ' vFlag_t6 also depend on the rows picked by the inner loops.
        Dim vFlag_t6 As Integer, vFlag_t7 As Integer, vFlag_t8 As Integer
        ' t indexes the outer table-24 row. That row fixes vSled1, figT, figT2..figT5 for every
        ' inner loop below.
        Dim t As Integer
        ' i_end walks the whole table-24 range again for each t, so with k rows the key test at
        ' the partner scan runs k times k times, and each row is also compared with itself once.
        Dim i_end As Integer
        ' The inner loops follow one chain of keys: i_cont1 and i_cont2 read table 15 on vSled1,
        ' i_cont3 reads table 31 on figT1 from the partner row, i_cont4 reads table 12 on figT
        ' from row t, i_cont5 reads table 15 on a value of the table-12 triple, i_cont6 reads
        ' table 20 on a value of the vPoz5 pair, and i_cont7 reads table 15 on figT0. Each loop
        ' restarts at row 0 for every combination of the loops around it.
        Dim i_cont1 As Integer, i_cont2 As Integer, i_cont3 As Integer, i_cont4 As Integer
        ' Apart from Exit Sub on success, nothing leaves these loops early, so each one runs to
        ' its table count for every combination of the loops outside it.
        Dim i_cont5 As Integer, i_cont6 As Integer, i_cont7 As Integer
        ' i is one shared scratch key that every loop overwrites. The t2 and t3 steps read
        ' whatever i holds when they run, so a new lookup placed between a loop's key read and
        ' those steps would change their result.
        Dim i As Integer

        ' Any n other than 1 or 2 matches neither branch. The Sub then returns without touching
        ' vPozicIgrok or vFlag3.
        If n = 2 Then
            ' Rows are tried in table order, and the first full match ends the Sub. Row order in
            ' vPozicIgrok24 is therefore the priority order. A count of 0 skips the loop. A count
            ' larger than the array's first dimension would index past the end.
            For t = 0 To vNumPozicIgrok24 - 1
                ' Table-24 layout as read here: column 0 is the candidate key, column 1 is figT,
                ' columns 2 and 3 are the cells checked against every vCage, and columns 4 and 5
                ' are the pair figT2/figT3.
                figT = vPozicIgrok24(t, 1)
                ' figT2 and figT3 are always compared as an unordered pair, both in the row filter
                ' and in the t7 step.
                figT2 = vPozicIgrok24(t, 4)
                ' Columns 4 and 5 go to figT2 and figT3, while columns 2 and 3 go to figT4 and
                ' figT5, so the figT numbers do not follow column order. A new column read has to
                ' be checked against the roles described here, not against the position in the
                ' name.
                figT3 = vPozicIgrok24(t, 5)
                ' figT4 and figT5 are the two cells every vCage is tested against. The partner
                ' filter further down requires the partner row to carry the same two cells, in
                ' either order.
                figT4 = vPozicIgrok24(t, 2)
                figT5 = vPozicIgrok24(t, 3)
                ' vSled1 is the value that ends up in vPozicIgrok. Every table-15 lookup in the
                ' first two inner loops is keyed on it.
                vSled1 = vPozicIgrok24(t, 0)

                ' The condition is constant, so the partner scan runs for every t and adds no
                ' filter of its own.
                If True Then
                    '=== Алгоритм получения t1

                    For i_end = 0 To vNumPozicIgrok24 - 1

                        ' This scans the same table again for every row that shares row t's key.
                        ' Row t meets itself here too, and the first test below always rejects it
                        ' because its columns 4 and 5 equal themselves.
                        i = vPozicIgrok24(i_end, 0)
                        ' Only rows that share row t's key can be partners. When row t is the only
                        ' row with its key, the scan meets nothing but row t itself, the pair test
                        ' rejects it, and that t gives no result at all.
                        If i = vSled1 Then
                            ' figT1 comes from the partner row, not from row t. It keys the
                            ' table-31 lookup and is the value the t7 step looks for inside row
                            ' t's pair.
                            figT1 = vPozicIgrok24(i_end, 1)
                            ' figT2_b and figT3_b serve two purposes: as a pair they must differ
                            ' from row t's pair, and in t8 one of them must equal figT from row t.
                            ' Example: a row t with figT = 4 and pair (6, 11) and a partner with
                            ' figT1 = 11 and pair (4, 15) pass the difference test, t7 and t8,
                            ' giving vT7 = 6 and vT8 = 15.
                            figT2_b = vPozicIgrok24(i_end, 4)
                            figT3_b = vPozicIgrok24(i_end, 5)
                            ' Once the partner filter accepts the row, {figT4_b, figT5_b} is the
                            ' same set as {figT4, figT5}, so the four-way cage tests that follow
                            ' compare each vCage with only two distinct cells.
                            figT4_b = vPozicIgrok24(i_end, 2)
                            figT5_b = vPozicIgrok24(i_end, 3)
                            vSled1_b = vPozicIgrok24(i_end, 0)

                            ' The empty Then branch is the skip. A partner row is used only if its
                            ' (4,5) pair differs from row t's as an unordered pair and its (2,3)
                            ' pair equals row t's as an unordered pair. Example: row t has (2,3) =
                            ' (12,17) and (4,5) = (3,8). A partner with (17,12),(3,9) goes on. A
                            ' partner with (12,17),(8,3) is skipped, and so is any partner whose
                            ' (2,3) is not {12,17}.
                            If ((figT2_b = figT2) And (figT3_b = figT3)) Or ((figT2_b = figT3) And (figT3_b = figT2)) Then
                            ElseIf ((figT4_b = figT4) And (figT5_b = figT5)) Or ((figT4_b = figT5) And (figT5_b = figT4)) Then

                                ' First table-15 row keyed on vSled1. Its pair vPoz1_a/vPoz1_b is
                                ' used only in the t5 step.
                                For i_cont1 = 0 To vNumPozicIgrok15 - 1

                                    ' The first table-15 scan tries every row whose key is vSled1.
                                    ' A row that fails its cage or advantage test only ends that
                                    ' row; the scan moves on to the next one with the same key.
                                    i = vPozicIgrok15(i_cont1, 0)
                                    If i = vSled1 Then
                                        vPoz1 = vPozicIgrok15(i_cont1, 0)
                                        ' vPoz1_a and vPoz1_b stay fixed for every deeper loop
                                        ' under this i_cont1 row, and they are not compared with
                                        ' anything until the t5 step, five loops further in.
                                        vPoz1_a = vPozicIgrok15(i_cont1, 1)
                                        vPoz1_b = vPozicIgrok15(i_cont1, 2)
                                        ' Table-15 layout as read here: column 0 is the key,
                                        ' columns 1 and 2 are the pair, column 3 is vCage, and
                                        ' columns 6 and 7 are the two values passed to the
                                        ' advantage test.
                                        vAdvantage1_a = vPozicIgrok15(i_cont1, 6)
                                        vAdvantage1_b = vPozicIgrok15(i_cont1, 7)
                                        ' Every vCage chosen below must differ from the four cells
                                        ' in columns 2 and 3 of row t and of the partner row.
                                        vCage1 = vPozicIgrok15(i_cont1, 3)

                                        ' And does not short-circuit in VB. Both f2 calls run for
                                        ' every row that gets here, even after a cage test has
                                        ' already failed.
                                        If (vCage1 <> figT4) And (vCage1 <> figT5) And (vCage1 <> figT4_b) And (vCage1 <> figT5_b) And _
                                         Not f2.fAdvantage_loss(vAdvantage1_a) And Not f2.fAdvantage_loss(vAdvantage1_b) Then

                                            ' Second table-15 row with the same key. Both orders
                                            ' of any two rows are visited, and they are not
                                            ' equivalent: vPoz2 feeds t4 and vPoz1 feeds t5.
                                            For i_cont2 = 0 To vNumPozicIgrok15 - 1

                                                ' The second scan restarts at row 0, so each ordered
                                                ' pair of rows is tried. Example: with three rows
                                                ' keyed on vSled1, three different cages and all
                                                ' advantage tests passing, i_cont2 reaches nine
                                                ' rows, three are rejected by vCage2 <> vCage1, and
                                                ' six ordered pairs go deeper.
                                                i = vPozicIgrok15(i_cont2, 0)
                                                If i = vSled1 Then
                                                    vPoz2 = vPozicIgrok15(i_cont2, 0)
                                                    vPoz2_a = vPozicIgrok15(i_cont2, 1)
                                                    vPoz2_b = vPozicIgrok15(i_cont2, 2)
                                                    vAdvantage2_a = vPozicIgrok15(i_cont2, 6)
                                                    vAdvantage2_b = vPozicIgrok15(i_cont2, 7)
                                                    vCage2 = vPozicIgrok15(i_cont2, 3)

                                                    ' vCage2 <> vCage1 keeps the row already picked at
                                                    ' i_cont1 from being picked again. It also rejects
                                                    ' any other row that shares its vCage.
                                                    If (vCage2 <> figT4) And (vCage2 <> figT5) And (vCage2 <> figT4_b) And (vCage2 <> figT5_b) And _
                                                    (vCage2 <> vCage1) And Not f2.fAdvantage_loss(vAdvantage2_a) And Not f2.fAdvantage_loss(vAdvantage2_b) Then

                                                        ' Table-31 layout as read here: column 0 is the key,
                                                        ' columns 1 to 3 are a triple, and column 4 is
                                                        ' vCage3. This row has no advantage columns, so only
                                                        ' its cage is filtered here; its triple is tested
                                                        ' later through vT4_a and vT4_b.
                                                        For i_cont3 = 0 To vNumPozicIgrok31 - 1

                                                            ' This scan overwrites i with a table-31 key. The
                                                            ' key read at the i_cont2 line is not read again
                                                            ' after its own test, so nothing that the deeper
                                                            ' steps need is lost here.
                                                            i = vPozicIgrok31(i_cont3, 0)
                                                            ' The key is figT1 from the partner row. This lookup
                                                            ' changes with i_end, while the table-12 lookup
                                                            ' below stays fixed for a given t.
                                                            If i = figT1 Then
                                                                vPoz3 = vPozicIgrok31(i_cont3, 0)
                                                                ' The order of vPoz3_a, vPoz3_b and vPoz3_c matters
                                                                ' in t4, where the earliest slot equal to a vPoz2
                                                                ' value decides which two slots become vT4_a and
                                                                ' vT4_b.
                                                                vPoz3_a = vPozicIgrok31(i_cont3, 1)
                                                                vPoz3_b = vPozicIgrok31(i_cont3, 2)
                                                                vPoz3_c = vPozicIgrok31(i_cont3, 3)
                                                                ' vCage3 must also differ from vCage1 and vCage2.
                                                                ' Together with the later tests, the five vCage
                                                                ' values all end up pairwise distinct.
                                                                vCage3 = vPozicIgrok31(i_cont3, 4)

                                                                'Дополнительные условия для создания предположения
                                                                If (vCage3 <> figT4) And (vCage3 <> figT5) And (vCage3 <> figT4_b) And (vCage3 <> figT5_b) And _
                                                                (vCage3 <> vCage1) And (vCage3 <> vCage2) Then

                                                                    ' Table-12 layout as read here: column 0 is the key,
                                                                    ' columns 1 to 3 are a triple, and columns 4 and 5
                                                                    ' are the advantage values. This row has no cage, so
                                                                    ' it is filtered only by the advantage test.
                                                                    For i_cont4 = 0 To vNumPozicIgrok12 - 1

                                                                        ' Every table-12 row keyed on figT is tried. Nothing
                                                                        ' from the rows picked so far enters this lookup, so
                                                                        ' the same table-12 rows are read again for each
                                                                        ' combination of the loops outside it.
                                                                        i = vPozicIgrok12(i_cont4, 0)
                                                                        ' The key is figT, column 1 of row t itself.
                                                                        If i = figT Then
                                                                            vPoz4 = vPozicIgrok12(i_cont4, 0)
                                                                            ' The order of the triple shapes the t2 result: the
                                                                            ' slot matched by the fifth table-15 row is dropped,
                                                                            ' and the other two, kept in a, b, c order, become
                                                                            ' vT2 and vT2_a.
                                                                            vPoz4_a = vPozicIgrok12(i_cont4, 1)
                                                                            vPoz4_b = vPozicIgrok12(i_cont4, 2)
                                                                            vPoz4_c = vPozicIgrok12(i_cont4, 3)
                                                                            ' A table-12 row keeps its advantage values in
                                                                            ' columns 4 and 5, where a table-15 row keeps them
                                                                            ' in columns 6 and 7.
                                                                            vAdvantage4_a = vPozicIgrok12(i_cont4, 4)
                                                                            vAdvantage4_b = vPozicIgrok12(i_cont4, 5)

                                                                            ' Only the two advantage columns are tested here.
                                                                            ' The triple is tested later through vT2 and vT2_a,
                                                                            ' and through the vPoz5 rows.
                                                                            If Not f2.fAdvantage_loss(vAdvantage4_a) And Not f2.fAdvantage_loss(vAdvantage4_b) Then
                                                                                ' A table-15 row matches when its key equals any one
                                                                                ' of the three table-12 values. The t2 step then
                                                                                ' uses i to tell which one matched.
                                                                                For i_cont5 = 0 To vNumPozicIgrok15 - 1

                                                                                    ' i now holds a table-15 key. It has to stay
                                                                                    ' untouched until the t2 step, which runs inside
                                                                                    ' this same pass and before the i_cont6 scan
                                                                                    ' replaces i with a table-20 key.
                                                                                    i = vPozicIgrok15(i_cont5, 0)
                                                                                    ' If two of vPoz4_a..c are equal, the same table-15
                                                                                    ' row still matches only once per i_cont5 pass. The
                                                                                    ' t2 step then takes the first equal slot.
                                                                                    If i = vPoz4_a Or i = vPoz4_b Or i = vPoz4_c Then
                                                                                        ' vPoz5 is the matched key, so it equals whichever
                                                                                        ' of vPoz4_a, vPoz4_b or vPoz4_c the row was found
                                                                                        ' through.
                                                                                        vPoz5 = vPozicIgrok15(i_cont5, 0)
                                                                                        vPoz5_a = vPozicIgrok15(i_cont5, 1)
                                                                                        vPoz5_b = vPozicIgrok15(i_cont5, 2)
                                                                                        vAdvantage5_a = vPozicIgrok15(i_cont5, 6)
                                                                                        vAdvantage5_b = vPozicIgrok15(i_cont5, 7)
                                                                                        ' vCage5 is the fourth cage in the distinct set and
                                                                                        ' is tested against vCage1, vCage2, vCage3 and the
                                                                                        ' two outer cells.
                                                                                        vCage5 = vPozicIgrok15(i_cont5, 3)

                                                                                        ' vCage5 joins the distinct set. Its pair
                                                                                        ' vPoz5_a/vPoz5_b keys the table-20 lookup and gives
                                                                                        ' t3.
                                                                                        If (vCage5 <> figT4) And (vCage5 <> figT5) And (vCage5 <> figT4_b) And (vCage5 <> figT5_b) And _
                                                                                        (vCage5 <> vCage1) And (vCage5 <> vCage2) And (vCage5 <> vCage3) And Not f2.fAdvantage_loss(vAdvantage5_a) And _
                                                                                        Not f2.fAdvantage_loss(vAdvantage5_b) Then

                                                                                            '==== Алгоритм получения t2
                                                                                            vFlag_t2 = 0
                                                                                            ' The reset above matters. Because the locals keep
                                                                                            ' their values across iterations, a 1 left from an
                                                                                            ' earlier candidate would skip all three tests and
                                                                                            ' pass on stale vT2/vT2_a. The t2 step reads i,
                                                                                            ' which still holds the key read at the i_cont5
                                                                                            ' line, and it must run before the i_cont6 loop
                                                                                            ' overwrites i.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                ' t2 is the two table-12 values the matched key did
                                                                                                ' not use. Example: vPoz4 = (10, 20, 30) and i = 20
                                                                                                ' give vT2 = 10 and vT2_a = 30. The first equal slot
                                                                                                ' in a, b, c order wins.
                                                                                                If i = vPoz4_a Then
                                                                                                    ' Reached when the matched key is the first triple
                                                                                                    ' value; the remaining values keep their b, c order
                                                                                                    ' as vT2 and vT2_a.
                                                                                                    vT2 = vPoz4_b
                                                                                                    vT2_a = vPoz4_c
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' The b test runs only if the a test did not fire.
                                                                                            ' Example with a repeated value: vPoz4 = (10, 10,
                                                                                            ' 30) and i = 10 fire the a test and give vT2 = 10
                                                                                            ' and vT2_a = 30, so vT2 can equal the matched key
                                                                                            ' itself.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                If i = vPoz4_b Then
                                                                                                    vT2 = vPoz4_a
                                                                                                    vT2_a = vPoz4_c
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' This test is reached only when i differs from both
                                                                                            ' vPoz4_a and vPoz4_b, and the row filter then
                                                                                            ' leaves vPoz4_c as the only value i can equal.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                If i = vPoz4_c Then
                                                                                                    vT2 = vPoz4_a
                                                                                                    vT2_a = vPoz4_b
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' This test always passes: the row filter above
                                                                                            ' guarantees i equals one of the three values, so
                                                                                            ' one branch of the t2 step always sets the flag.
                                                                                            If vFlag_t2 = 1 Then
                                                                                                ' The condition is constant, so every t2 result that
                                                                                                ' reaches this point goes on to the table-20 scan.
                                                                                                If True Then
                                                                                                    ' Table-20 layout as read here: column 0 is the key,
                                                                                                    ' column 1 is figT0_a, column 3 is figT0_b, and
                                                                                                    ' columns 4 and 5 are advantage values. A row
                                                                                                    ' matches when its key is either vPoz5 value.
                                                                                                    For i_cont6 = 0 To vNumPozicIgrok20 - 1

                                                                                                        ' The table-20 scan may meet rows for both vPoz5
                                                                                                        ' values. Example: vPoz5 = (14, 22) with one row
                                                                                                        ' keyed 14 and one keyed 22 gives a pass with figT0
                                                                                                        ' = 14 and vT3 = 22, then a pass with figT0 = 22 and
                                                                                                        ' vT3 = 14, each followed by its own third table-15
                                                                                                        ' lookup.
                                                                                                        i = vPozicIgrok20(i_cont6, 0)
                                                                                                        ' figT0 takes this key, so it always equals
                                                                                                        ' whichever of vPoz5_a/vPoz5_b matched. The t3 step
                                                                                                        ' and the i_cont7 lookup both depend on that.
                                                                                                        If i = vPoz5_a Or i = vPoz5_b Then

                                                                                                            figT0 = vPozicIgrok20(i_cont6, 0)
                                                                                                            ' figT0_a comes from column 1 and is the second
                                                                                                            ' argument of fPosRoundPos, with figT0 as the first,
                                                                                                            ' so both arguments always come from the same
                                                                                                            ' table-20 row.
                                                                                                            figT0_a = vPozicIgrok20(i_cont6, 1)
                                                                                                            figT0_b = vPozicIgrok20(i_cont6, 3)
                                                                                                            vAdvantage0_a = vPozicIgrok20(i_cont6, 4)
                                                                                                            vAdvantage0_b = vPozicIgrok20(i_cont6, 5)

                                                                                                            ' Both tests use figT0_a, column 1 of the table-20
                                                                                                            ' row. The columns 4 and 5 read just above are not
                                                                                                            ' part of this condition.
                                                                                                            If f2.fPosRoundPos(figT0, figT0_a) And Not f2.fAdvantage_loss(figT0_a) Then

                                                                                                                'Получение t3
                                                                                                                vFlag_t3 = 0
                                                                                                                ' The reset above is needed for the same reason as
                                                                                                                ' in t2. i still holds the table-20 key from the
                                                                                                                ' i_cont6 line. t3 is the other vPoz5 value.
                                                                                                                ' Example: vPoz5 = (14, 22) and i = 22 give vT3 =
                                                                                                                ' 14.
                                                                                                                If vFlag_t3 = 0 Then
                                                                                                                    ' Because the a test runs first, a pair with two
                                                                                                                    ' equal values gives vT3 equal to the matched key.
                                                                                                                    ' Example: vPoz5 = (14, 14) and i = 14 give vT3 =
                                                                                                                    ' 14.
                                                                                                                    If i = vPoz5_a Then
                                                                                                                        vT3 = vPoz5_b
                                                                                                                        vFlag_t3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' Reached only when i differs from vPoz5_a, which by
                                                                                                                ' the i_cont6 filter leaves vPoz5_b as the value i
                                                                                                                ' matched.
                                                                                                                If vFlag_t3 = 0 Then
                                                                                                                    If i = vPoz5_b Then
                                                                                                                        vT3 = vPoz5_a
                                                                                                                        vFlag_t3 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' This test always passes, by the same argument as
                                                                                                                ' for t2: the i_cont6 filter guarantees i is vPoz5_a
                                                                                                                ' or vPoz5_b.
                                                                                                                If vFlag_t3 = 1 Then
                                                                                                                    ' vT3 is checked once here and used nowhere after,
                                                                                                                    ' so this test only prunes. It sits before the
                                                                                                                    ' i_cont7 loop, so a rejected t3 skips that whole
                                                                                                                    ' scan.
                                                                                                                    If Not f2.fAdvantage_loss(vT3) Then
                                                                                                                        ' The i_cont7 loop overwrites i. After this point
                                                                                                                        ' nothing reads the i from the t2 or t3 steps.
                                                                                                                        For i_cont7 = 0 To vNumPozicIgrok15 - 1

                                                                                                                            ' The last table-15 scan restarts at row 0 for each
                                                                                                                            ' table-20 row that passes. When the row that gave
                                                                                                                            ' vPoz5 has a key equal to figT0, this scan meets
                                                                                                                            ' that row again, and the vCage6 <> vCage5 test
                                                                                                                            ' rejects it.
                                                                                                                            i = vPozicIgrok15(i_cont7, 0)
                                                                                                                            ' The key is figT0, the vPoz5 value that t3 was
                                                                                                                            ' derived against, so this third table-15 row is
                                                                                                                            ' tied to the same value t3 is tied to.
                                                                                                                            If i = figT0 Then
                                                                                                                                vPoz6 = vPozicIgrok15(i_cont7, 0)
                                                                                                                                ' vPoz6_a and vPoz6_b are compared with vT2 and
                                                                                                                                ' vT2_a in t6, which closes the loop from the last
                                                                                                                                ' table-15 row back to the table-12 triple.
                                                                                                                                vPoz6_a = vPozicIgrok15(i_cont7, 1)
                                                                                                                                vPoz6_b = vPozicIgrok15(i_cont7, 2)
                                                                                                                                vAdvantage6_a = vPozicIgrok15(i_cont7, 6)
                                                                                                                                vAdvantage6_b = vPozicIgrok15(i_cont7, 7)
                                                                                                                                vCage6 = vPozicIgrok15(i_cont7, 3)

                                                                                                                                ' vCage6 completes the distinct set. vCage1, 2, 3, 5
                                                                                                                                ' and 6 are pairwise different, and none of them
                                                                                                                                ' equals a cell in columns 2 and 3 of row t or the
                                                                                                                                ' partner row.
                                                                                                                                If (vCage6 <> figT4) And (vCage6 <> figT5) And (vCage6 <> figT4_b) And (vCage6 <> figT5_b) _
                                                                                                                                And (vCage6 <> vCage1) And (vCage6 <> vCage2) And (vCage6 <> vCage3) And (vCage6 <> vCage5) And _
                                                                                                                                Not f2.fAdvantage_loss(vAdvantage6_a) And Not f2.fAdvantage_loss(vAdvantage6_b) Then

                                                                                                                                    'Получение t4
                                                                                                                                    vFlag_t4 = 0
                                                                                                                                    ' The reset above keeps stale t4 values from an
                                                                                                                                    ' earlier candidate out of this step. t4 needs one
                                                                                                                                    ' value shared by the table-31 triple and the vPoz2
                                                                                                                                    ' pair. With none, the flag stays 0 and this
                                                                                                                                    ' table-15 row is dropped.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        ' The six tests go through vPoz3_a, then b, then c,
                                                                                                                                        ' each against vPoz2_a and then vPoz2_b. The first
                                                                                                                                        ' shared value wins. vT4 is the other vPoz2 value,
                                                                                                                                        ' and vT4_a/vT4_b are the two triple values that
                                                                                                                                        ' were not shared. Example: vPoz3 = (5, 7, 9) and
                                                                                                                                        ' vPoz2 = (7, 3) match at vPoz3_b = vPoz2_a, giving
                                                                                                                                        ' vT4 = 3, vT4_a = 5, vT4_b = 9.
                                                                                                                                        If vPoz3_a = vPoz2_a Then
                                                                                                                                            ' The first branch covers a shared value in the
                                                                                                                                            ' first slot of both. Example: vPoz3 = (7, 7, 9) and
                                                                                                                                            ' vPoz2 = (7, 3) fire here and give vT4 = 3, vT4_a =
                                                                                                                                            ' 7 and vT4_b = 9, so a repeated triple value can
                                                                                                                                            ' survive into the leftovers.
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_b
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' Reached only when vPoz3_a differs from vPoz2_a. If
                                                                                                                                    ' vPoz2_a and vPoz2_b are equal, this test can never
                                                                                                                                    ' fire, because the previous one would already have
                                                                                                                                    ' matched.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_a = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_b
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' From here vPoz3_a has matched neither pair value,
                                                                                                                                    ' so any shared value lies in a later triple slot
                                                                                                                                    ' and vPoz3_a always lands in vT4_a.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_b = vPoz2_a Then
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_b = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' The last two tests try vPoz3_c. When either fires,
                                                                                                                                    ' vT4_a and vT4_b are vPoz3_a and vPoz3_b in their
                                                                                                                                    ' original order.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_c = vPoz2_a Then
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_b
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' If this test also fails, vFlag_t4 stays 0 and
                                                                                                                                    ' everything from t5 to the final gate is skipped
                                                                                                                                    ' for this i_cont7 row.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_c = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_b
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' A flag of 0 means the triple and the pair share no
                                                                                                                                    ' value. That ends this i_cont7 row, and the next
                                                                                                                                    ' one is tried.
                                                                                                                                    If vFlag_t4 = 1 Then
                                                                                                                                        ' Only the two leftover triple values are tested.
                                                                                                                                        ' vT4 itself is not read by any later step.
                                                                                                                                        If Not f2.fAdvantage_loss(vT4_a) And Not f2.fAdvantage_loss(vT4_b) Then
                                                                                                                                            'Получение t5
                                                                                                                                            vFlag_t5 = 0
                                                                                                                                            ' The reset above is needed for the same reason as
                                                                                                                                            ' in t2. t5 needs one value shared by (vT4_a, vT4_b)
                                                                                                                                            ' and the vPoz1 pair from the i_cont1 row.
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                ' The tests run vT4_a against vPoz1_a then vPoz1_b,
                                                                                                                                                ' then vT4_b against the same two. vT5 is the other
                                                                                                                                                ' vPoz1 value and vT5_a is the other t4 leftover.
                                                                                                                                                ' Example: vT4_a = 5, vT4_b = 9 and vPoz1 = (9, 4)
                                                                                                                                                ' match at vT4_b = vPoz1_a, giving vT5 = 4 and vT5_a
                                                                                                                                                ' = 5.
                                                                                                                                                If vT4_a = vPoz1_a Then
                                                                                                                                                    vT5 = vPoz1_b
                                                                                                                                                    vT5_a = vT4_b
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' Reached only when vT4_a differs from vPoz1_a.
                                                                                                                                            ' Example with repeats: vT4_a = vT4_b = 5 and vPoz1
                                                                                                                                            ' = (5, 4) fire the previous test, giving vT5 = 4
                                                                                                                                            ' and vT5_a = 5, and this test is never reached.
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                If vT4_a = vPoz1_b Then
                                                                                                                                                    vT5 = vPoz1_a
                                                                                                                                                    vT5_a = vT4_b
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' From here vT4_a has matched neither vPoz1 value,
                                                                                                                                            ' so vT5_a is always vT4_a and the shared value must
                                                                                                                                            ' come from vT4_b.
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                If vT4_b = vPoz1_a Then
                                                                                                                                                    vT5 = vPoz1_b
                                                                                                                                                    vT5_a = vT4_a
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            ' If this test fails as well, no value links the t4
                                                                                                                                            ' leftovers to the first table-15 row, and vFlag_t5
                                                                                                                                            ' stays 0.
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                If vT4_b = vPoz1_b Then
                                                                                                                                                    vT5 = vPoz1_a
                                                                                                                                                    vT5_a = vT4_a
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If

                                                                                                                                            ' No shared value means this combination of i_cont1
                                                                                                                                            ' and i_cont3 rows cannot chain, and the next
                                                                                                                                            ' i_cont7 row is tried.
                                                                                                                                            If vFlag_t5 = 1 Then
                                                                                                                                                ' Both outputs of t5 must pass the advantage test
                                                                                                                                                ' before t6 is derived.
                                                                                                                                                If Not f2.fAdvantage_loss(vT5) And Not f2.fAdvantage_loss(vT5_a) Then
                                                                                                                                                    'Получение t6
                                                                                                                                                    vFlag_t6 = 0
                                                                                                                                                    ' The reset above is needed for the same reason as
                                                                                                                                                    ' in t2. t6 links the last table-15 row back to t2:
                                                                                                                                                    ' one vPoz6 value must equal vT2 or vT2_a.
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        ' The tests run vPoz6_a against vT2 then vT2_a, then
                                                                                                                                                        ' vPoz6_b against the same two. vT6 is the other t2
                                                                                                                                                        ' value and vT6_a is the other vPoz6 value. Example:
                                                                                                                                                        ' vT2 = 10, vT2_a = 30 and vPoz6 = (30, 8) give vT6
                                                                                                                                                        ' = 10 and vT6_a = 8.
                                                                                                                                                        If vPoz6_a = vT2 Then
                                                                                                                                                            vT6 = vT2_a
                                                                                                                                                            vT6_a = vPoz6_b
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' Reached only when vPoz6_a differs from vT2. When
                                                                                                                                                    ' vT2 equals vT2_a, this test can never fire,
                                                                                                                                                    ' because the previous one would have matched first.
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        If vPoz6_a = vT2_a Then
                                                                                                                                                            vT6 = vT2
                                                                                                                                                            vT6_a = vPoz6_b
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' From here vPoz6_a has matched neither t2 value, so
                                                                                                                                                    ' vT6_a is always vPoz6_a and the shared value must
                                                                                                                                                    ' be vPoz6_b.
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        If vPoz6_b = vT2 Then
                                                                                                                                                            vT6 = vT2_a
                                                                                                                                                            vT6_a = vPoz6_a
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    ' A failure here leaves vFlag_t6 at 0, which ends
                                                                                                                                                    ' the path for this i_cont7 row before t7 and t8 are
                                                                                                                                                    ' reached.
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        If vPoz6_b = vT2_a Then
                                                                                                                                                            vT6 = vT2
                                                                                                                                                            vT6_a = vPoz6_a
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    ' A flag of 0 means the vPoz6 pair shares nothing
                                                                                                                                                    ' with the t2 pair.
                                                                                                                                                    If vFlag_t6 = 1 Then
                                                                                                                                                        ' vT6 is the t2 value that the vPoz6 row did not
                                                                                                                                                        ' use, and vT6_a is the vPoz6 value that t2 did not
                                                                                                                                                        ' use; both must clear the advantage test.
                                                                                                                                                        If Not f2.fAdvantage_loss(vT6) And Not f2.fAdvantage_loss(vT6_a) Then
                                                                                                                                                            'Получение t7
                                                                                                                                                            vFlag_t7 = 0
                                                                                                                                                            ' The reset above is needed for the same reason as
                                                                                                                                                            ' in t2. t7 reads only the outer rows: figT1 from
                                                                                                                                                            ' the partner row must be one of row t's pair
                                                                                                                                                            ' figT2/figT3.
                                                                                                                                                            If vFlag_t7 = 0 Then
                                                                                                                                                                ' vT7 is the other member of row t's pair. Example:
                                                                                                                                                                ' figT2 = 6, figT3 = 11 and figT1 = 11 give vT7 = 6.
                                                                                                                                                                ' Because t7 depends only on t and i_end, a failure
                                                                                                                                                                ' here repeats for every inner combination under the
                                                                                                                                                                ' same two rows.
                                                                                                                                                                If figT2 = figT1 Then
                                                                                                                                                                    ' figT1 matched the first member of row t's pair, so
                                                                                                                                                                    ' the second member becomes vT7.
                                                                                                                                                                    vT7 = figT3
                                                                                                                                                                    vFlag_t7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If vFlag_t7 = 0 Then
                                                                                                                                                                ' Reached only when figT2 differs from figT1; if
                                                                                                                                                                ' both pair members equal figT1, the previous test
                                                                                                                                                                ' has already fired.
                                                                                                                                                                If figT3 = figT1 Then
                                                                                                                                                                    vT7 = figT2
                                                                                                                                                                    vFlag_t7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            ' A flag of 0 means figT1 is not in row t's pair.
                                                                                                                                                            If vFlag_t7 = 1 Then
                                                                                                                                                                ' vT7 is the only member of row t's pair that
                                                                                                                                                                ' reaches the advantage test; figT1, the member it
                                                                                                                                                                ' was matched against, is never tested itself.
                                                                                                                                                                If Not f2.fAdvantage_loss(vT7) Then
                                                                                                                                                                    'Получение t8
                                                                                                                                                                    vFlag_t8 = 0
                                                                                                                                                                    ' The reset above is needed for the same reason as
                                                                                                                                                                    ' in t2. t8 mirrors t7 in the other direction: figT
                                                                                                                                                                    ' from row t must be one of the partner row's pair
                                                                                                                                                                    ' figT2_b/figT3_b.
                                                                                                                                                                    If vFlag_t8 = 0 Then
                                                                                                                                                                        ' vT8 is the other member of the partner's pair.
                                                                                                                                                                        ' Example: figT2_b = 4, figT3_b = 15 and figT = 4
                                                                                                                                                                        ' give vT8 = 15.
                                                                                                                                                                        If figT2_b = figT Then
                                                                                                                                                                            ' figT matched the first member of the partner's
                                                                                                                                                                            ' pair, so the second member becomes vT8.
                                                                                                                                                                            vT8 = figT3_b
                                                                                                                                                                            vFlag_t8 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If vFlag_t8 = 0 Then
                                                                                                                                                                        ' Reached only when figT2_b differs from figT.
                                                                                                                                                                        If figT3_b = figT Then
                                                                                                                                                                            vT8 = figT2_b
                                                                                                                                                                            vFlag_t8 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    ' A flag of 0 means figT is not in the partner row's
                                                                                                                                                                    ' pair.
                                                                                                                                                                    If vFlag_t8 = 1 Then
                                                                                                                                                                        ' Because And and Or in VB evaluate every operand,
                                                                                                                                                                        ' the gate below calls fCourseIsResolved_2 and
                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger on every pass that
                                                                                                                                                                        ' reaches it, whatever value Igrok holds.
                                                                                                                                                                        If Not f2.fAdvantage_loss(vT8) Then

                                                                                                                                                                            ' The final gate reads only vSled1, n and the class
                                                                                                                                                                            ' field Igrok. Igrok "+" also requires
                                                                                                                                                                            ' fCheck_DangerousCagesAtDagger to be false, Igrok
                                                                                                                                                                            ' "0" needs only fCourseIsResolved_2, and any other
                                                                                                                                                                            ' Igrok value never passes. Nothing here comes from
                                                                                                                                                                            ' the inner loops, so a failing vSled1 is re-tested
                                                                                                                                                                            ' for every remaining inner combination.
                                                                                                                                                                            If f2.fCourseIsResolved_2(vSled1, n) And (((Igrok = "+") And Not f2.fCheck_DangerousCagesAtDagger(vSled1)) Or (Igrok = "0")) Then
                                                                                                                                                                                ' vPozicIgrok and vFlag3 are written only here, on
                                                                                                                                                                                ' success. When nothing passes, they keep the values
                                                                                                                                                                                ' they held before the call, so a caller that reads
                                                                                                                                                                                ' vFlag3 needs it cleared beforehand.
                                                                                                                                                                                vPozicIgrok = vSled1
                                                                                                                                                                                ' On this path vPozicIgrok and vFlag3 change
                                                                                                                                                                                ' together, with no step between them, right before
                                                                                                                                                                                ' the Sub exits.
                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                ' Leaving here makes the first passing combination
                                                                                                                                                                                ' in loop order the answer. Later rows of any table
                                                                                                                                                                                ' are never examined.
                                                                                                                                                                                Exit Sub
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                            End If
                                                                                                                        Next i_cont7

                                                                                                                    End If

                                                                                                                End If 'vFlag_t3 = 1

                                                                                                            End If

                                                                                                        End If

                                                                                                    Next i_cont6

                                                                                                End If
                                                                                            End If 'vFlag_t2 = 1
                                                                                        End If

                                                                                    End If
                                                                                Next i_cont5
                                                                            End If
                                                                        End If
                                                                    Next i_cont4

                                                                End If
                                                            End If
                                                        Next i_cont3

                                                    End If
                                                End If
                                            Next i_cont2

                                        End If
                                    End If
                                Next i_cont1

                            End If
                        End If
                    Next i_end

                End If

            Next t
        ElseIf n = 1 Then
            ' Opponent branch. The table layouts, key links and derivations are the same as in the
            ' player branch. Every advantage test here calls f2.fAdvantage_prize_4Z where the
            ' player branch calls f2.fAdvantage_loss.
            For t = 0 To vNumPozicProtivnik24 - 1
                ' figT here is column 1 of the vPozicProtivnik24 row, and it later keys the
                ' vPozicProtivnik12 lookup and takes part in t8, in the same roles it has on the
                ' player side.
                figT = vPozicProtivnik24(t, 1)
                ' figT2 and figT3 come from columns 4 and 5; the partner filter and the t7 step
                ' read them as an unordered pair.
                figT2 = vPozicProtivnik24(t, 4)
                figT3 = vPozicProtivnik24(t, 5)
                ' figT4 and figT5 are the two cells every opponent-side vCage must avoid.
                figT4 = vPozicProtivnik24(t, 2)
                figT5 = vPozicProtivnik24(t, 3)
                ' vSled1 keys both vPozicProtivnik15 scans on vSled1 and is the value written to
                ' vPozicIgrok when a combination passes.
                vSled1 = vPozicProtivnik24(t, 0)

                ' The condition is constant, so every vPozicProtivnik24 row gets its full partner
                ' scan.
                If True Then
                    '=== Алгоритм получения t1

                    For i_end = 0 To vNumPozicProtivnik24 - 1

                        ' As in the player branch, row t also meets itself here and is rejected by
                        ' the first test below.
                        i = vPozicProtivnik24(i_end, 0)
                        ' Row t meets every row of vPozicProtivnik24 that carries its key, itself
                        ' included; a key held by only one row therefore never finds a partner.
                        If i = vSled1 Then
                            ' figT1 keys the vPozicProtivnik31 lookup and must lie in row t's pair
                            ' for the t7 step to pass.
                            figT1 = vPozicProtivnik24(i_end, 1)
                            ' figT2_b and figT3_b take part in both the difference test below and
                            ' the t8 step.
                            figT2_b = vPozicProtivnik24(i_end, 4)
                            figT3_b = vPozicProtivnik24(i_end, 5)
                            ' After the filter accepts a partner, these two cells equal figT4 and
                            ' figT5 in some order.
                            figT4_b = vPozicProtivnik24(i_end, 2)
                            figT5_b = vPozicProtivnik24(i_end, 3)
                            vSled1_b = vPozicProtivnik24(i_end, 0)

                            ' The same unordered-pair rule applies: the partner row's (4,5) must
                            ' differ from row t's, and its (2,3) must equal row t's.
                            If ((figT2_b = figT2) And (figT3_b = figT3)) Or ((figT2_b = figT3) And (figT3_b = figT2)) Then
                            ElseIf ((figT4_b = figT4) And (figT5_b = figT5)) Or ((figT4_b = figT5) And (figT5_b = figT4)) Then

                                ' First table-15 row keyed on vSled1. Only its pair
                                ' vPoz1_a/vPoz1_b is used again, in the t5 step.
                                For i_cont1 = 0 To vNumPozicProtivnik15 - 1

                                    ' All vPozicProtivnik15 rows keyed on vSled1 are tried as the
                                    ' first row, and each one fixes vPoz1_a, vPoz1_b and vCage1
                                    ' for every loop inside it.
                                    i = vPozicProtivnik15(i_cont1, 0)
                                    If i = vSled1 Then
                                        vPoz1 = vPozicProtivnik15(i_cont1, 0)
                                        vPoz1_a = vPozicProtivnik15(i_cont1, 1)
                                        vPoz1_b = vPozicProtivnik15(i_cont1, 2)
                                        vAdvantage1_a = vPozicProtivnik15(i_cont1, 6)
                                        vAdvantage1_b = vPozicProtivnik15(i_cont1, 7)
                                        vCage1 = vPozicProtivnik15(i_cont1, 3)

                                        ' The four-cell cage test is unchanged. Only the advantage
                                        ' function differs from the player branch.
                                        If (vCage1 <> figT4) And (vCage1 <> figT5) And (vCage1 <> figT4_b) And (vCage1 <> figT5_b) And _
                                         Not f2.fAdvantage_prize_4Z(vAdvantage1_a) And Not f2.fAdvantage_prize_4Z(vAdvantage1_b) Then

                                            ' Both orders of a row pair are visited here as well.
                                            ' vPoz2 feeds t4 and vPoz1 feeds t5.
                                            For i_cont2 = 0 To vNumPozicProtivnik15 - 1

                                                ' This scan restarts at row 0, so ordered pairs of
                                                ' rows are tried, and the row picked at i_cont1 is
                                                ' rejected here by vCage2 <> vCage1.
                                                i = vPozicProtivnik15(i_cont2, 0)
                                                If i = vSled1 Then
                                                    vPoz2 = vPozicProtivnik15(i_cont2, 0)
                                                    vPoz2_a = vPozicProtivnik15(i_cont2, 1)
                                                    vPoz2_b = vPozicProtivnik15(i_cont2, 2)
                                                    vAdvantage2_a = vPozicProtivnik15(i_cont2, 6)
                                                    vAdvantage2_b = vPozicProtivnik15(i_cont2, 7)
                                                    vCage2 = vPozicProtivnik15(i_cont2, 3)

                                                    ' And evaluates every operand here too, so
                                                    ' fAdvantage_prize_4Z runs for both advantage values
                                                    ' of every keyed row, even when a cage test has
                                                    ' already failed.
                                                    If (vCage2 <> figT4) And (vCage2 <> figT5) And (vCage2 <> figT4_b) And (vCage2 <> figT5_b) And _
                                                    (vCage2 <> vCage1) And Not f2.fAdvantage_prize_4Z(vAdvantage2_a) And Not f2.fAdvantage_prize_4Z(vAdvantage2_b) Then

                                                        ' The table-31 row is keyed by figT1 from the
                                                        ' partner row. It has no advantage columns, so only
                                                        ' its cage is filtered here.
                                                        For i_cont3 = 0 To vNumPozicProtivnik31 - 1

                                                            ' i now holds a vPozicProtivnik31 key; the key read
                                                            ' at the i_cont2 line is not read again.
                                                            i = vPozicProtivnik31(i_cont3, 0)
                                                            If i = figT1 Then
                                                                vPoz3 = vPozicProtivnik31(i_cont3, 0)
                                                                ' The order of this triple decides which slots
                                                                ' become vT4_a and vT4_b in the t4 step.
                                                                vPoz3_a = vPozicProtivnik31(i_cont3, 1)
                                                                vPoz3_b = vPozicProtivnik31(i_cont3, 2)
                                                                vPoz3_c = vPozicProtivnik31(i_cont3, 3)
                                                                ' The cage of a vPozicProtivnik31 row is in column
                                                                ' 4, and it must differ from vCage1, vCage2 and the
                                                                ' two outer cells.
                                                                vCage3 = vPozicProtivnik31(i_cont3, 4)

                                                                'Дополнительные условия для создания предположения
                                                                If (vCage3 <> figT4) And (vCage3 <> figT5) And (vCage3 <> figT4_b) And (vCage3 <> figT5_b) And _
                                                                (vCage3 <> vCage1) And (vCage3 <> vCage2) Then

                                                                    ' The table-12 row is keyed by figT from row t. It
                                                                    ' has no cage, so it is filtered only through its
                                                                    ' advantage columns.
                                                                    For i_cont4 = 0 To vNumPozicProtivnik12 - 1

                                                                        ' Every vPozicProtivnik12 row keyed on figT is read
                                                                        ' again for each combination of the loops outside
                                                                        ' it.
                                                                        i = vPozicProtivnik12(i_cont4, 0)
                                                                        If i = figT Then
                                                                            vPoz4 = vPozicProtivnik12(i_cont4, 0)
                                                                            ' The slot of this triple that the next
                                                                            ' vPozicProtivnik15 row matches is dropped in t2,
                                                                            ' and the other two become vT2 and vT2_a.
                                                                            vPoz4_a = vPozicProtivnik12(i_cont4, 1)
                                                                            vPoz4_b = vPozicProtivnik12(i_cont4, 2)
                                                                            vPoz4_c = vPozicProtivnik12(i_cont4, 3)
                                                                            ' Columns 4 and 5 hold the two values passed to
                                                                            ' fAdvantage_prize_4Z for this row.
                                                                            vAdvantage4_a = vPozicProtivnik12(i_cont4, 4)
                                                                            vAdvantage4_b = vPozicProtivnik12(i_cont4, 5)

                                                                            ' The triple vPoz4_a..c is tested later through vT2,
                                                                            ' vT2_a and the vPoz5 rows.
                                                                            If Not f2.fAdvantage_prize_4Z(vAdvantage4_a) And Not f2.fAdvantage_prize_4Z(vAdvantage4_b) Then
                                                                                ' A vPozicProtivnik15 row is taken when its key
                                                                                ' equals any of the three triple values, and the
                                                                                ' scan restarts at row 0 for each table-12 row.
                                                                                For i_cont5 = 0 To vNumPozicProtivnik15 - 1

                                                                                    i = vPozicProtivnik15(i_cont5, 0)
                                                                                    ' The t2 step below reads this i, so nothing may
                                                                                    ' overwrite i before it runs.
                                                                                    If i = vPoz4_a Or i = vPoz4_b Or i = vPoz4_c Then
                                                                                        ' vPoz5 equals the triple value the key matched.
                                                                                        vPoz5 = vPozicProtivnik15(i_cont5, 0)
                                                                                        vPoz5_a = vPozicProtivnik15(i_cont5, 1)
                                                                                        vPoz5_b = vPozicProtivnik15(i_cont5, 2)
                                                                                        vAdvantage5_a = vPozicProtivnik15(i_cont5, 6)
                                                                                        vAdvantage5_b = vPozicProtivnik15(i_cont5, 7)
                                                                                        ' vCage5 must differ from vCage1, vCage2, vCage3 and
                                                                                        ' the two outer cells.
                                                                                        vCage5 = vPozicProtivnik15(i_cont5, 3)

                                                                                        If (vCage5 <> figT4) And (vCage5 <> figT5) And (vCage5 <> figT4_b) And (vCage5 <> figT5_b) And _
                                                                                        (vCage5 <> vCage1) And (vCage5 <> vCage2) And (vCage5 <> vCage3) And Not f2.fAdvantage_prize_4Z(vAdvantage5_a) And _
                                                                                        Not f2.fAdvantage_prize_4Z(vAdvantage5_b) Then

                                                                                            '==== Алгоритм получения t2
                                                                                            vFlag_t2 = 0
                                                                                            ' The reset above keeps stale t2 values out. The
                                                                                            ' derivation is the same as in the player branch:
                                                                                            ' vT2 and vT2_a are the two table-12 values that i
                                                                                            ' did not match.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                ' Example from this branch: vPoz4 = (10, 20, 30) and
                                                                                                ' i = 10 fire here, giving vT2 = 20 and vT2_a = 30.
                                                                                                If i = vPoz4_a Then
                                                                                                    vT2 = vPoz4_b
                                                                                                    vT2_a = vPoz4_c
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' Runs only when the a test did not fire, so a
                                                                                            ' repeated triple value is always treated as the
                                                                                            ' earlier slot.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                If i = vPoz4_b Then
                                                                                                    vT2 = vPoz4_a
                                                                                                    vT2_a = vPoz4_c
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' Reached only when i differs from vPoz4_a and
                                                                                            ' vPoz4_b; the row filter then leaves vPoz4_c as the
                                                                                            ' match.
                                                                                            If vFlag_t2 = 0 Then
                                                                                                If i = vPoz4_c Then
                                                                                                    vT2 = vPoz4_a
                                                                                                    vT2_a = vPoz4_b
                                                                                                    vFlag_t2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' This always passes, because the row filter
                                                                                            ' guarantees i equals one of vPoz4_a..c.
                                                                                            If vFlag_t2 = 1 Then
                                                                                                ' The condition is constant, so every t2 result that
                                                                                                ' reaches this point goes on to the
                                                                                                ' vPozicProtivnik20 scan.
                                                                                                If True Then
                                                                                                    ' Rows keyed on either vPoz5 value are tried in
                                                                                                    ' table order, and each gives its own figT0 and its
                                                                                                    ' own t3.
                                                                                                    For i_cont6 = 0 To vNumPozicProtivnik20 - 1

                                                                                                        ' figT0 takes this key, so it equals the matched
                                                                                                        ' vPoz5 value, the one t3 is derived against.
                                                                                                        i = vPozicProtivnik20(i_cont6, 0)
                                                                                                        If i = vPoz5_a Or i = vPoz5_b Then

                                                                                                            figT0 = vPozicProtivnik20(i_cont6, 0)
                                                                                                            ' figT0_a is column 1 and is both the second
                                                                                                            ' argument of fPosRoundPos and the value given to
                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                            figT0_a = vPozicProtivnik20(i_cont6, 1)
                                                                                                            figT0_b = vPozicProtivnik20(i_cont6, 3)
                                                                                                            vAdvantage0_a = vPozicProtivnik20(i_cont6, 4)
                                                                                                            vAdvantage0_b = vPozicProtivnik20(i_cont6, 5)

                                                                                                            ' As in the player branch, both tests use figT0_a.
                                                                                                            ' The columns 4 and 5 read just above are not part
                                                                                                            ' of this condition.
                                                                                                            If f2.fPosRoundPos(figT0, figT0_a) And Not f2.fAdvantage_prize_4Z(figT0_a) Then

                                                                                                                'Получение t3
                                                                                                                vFlag_t3 = 0
                                                                                                                ' The reset above keeps stale t3 values out. i still
                                                                                                                ' holds the table-20 key here, and vT3 is the other
                                                                                                                ' vPoz5 value.
                                                                                                                If vFlag_t3 = 0 Then
                                                                                                                    ' If vPoz5_a and vPoz5_b are equal, this first test
                                                                                                                    ' fires and vT3 equals the matched key.
                                                                                                                    If i = vPoz5_a Then
                                                                                                                        vT3 = vPoz5_b
                                                                                                                        vFlag_t3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFlag_t3 = 0 Then
                                                                                                                    ' Reached only when i differs from vPoz5_a.
                                                                                                                    If i = vPoz5_b Then
                                                                                                                        vT3 = vPoz5_a
                                                                                                                        vFlag_t3 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                ' Only vT3 is tested from this step; the matched
                                                                                                                ' value figT0 goes on as the key of the next scan.
                                                                                                                If vFlag_t3 = 1 Then
                                                                                                                    ' A vT3 rejected by fAdvantage_prize_4Z skips the
                                                                                                                    ' whole vPozicProtivnik15 scan below for this
                                                                                                                    ' table-20 row.
                                                                                                                    If Not f2.fAdvantage_prize_4Z(vT3) Then
                                                                                                                        ' The third table-15 row is keyed on figT0. From
                                                                                                                        ' here on, i no longer holds the t2 or t3 key.
                                                                                                                        For i_cont7 = 0 To vNumPozicProtivnik15 - 1

                                                                                                                            ' The last vPozicProtivnik15 scan restarts at row 0
                                                                                                                            ' for each table-20 row that passes.
                                                                                                                            i = vPozicProtivnik15(i_cont7, 0)
                                                                                                                            If i = figT0 Then
                                                                                                                                ' vPoz6 equals figT0, the key just matched.
                                                                                                                                vPoz6 = vPozicProtivnik15(i_cont7, 0)
                                                                                                                                ' vPoz6_a and vPoz6_b are matched against vT2 and
                                                                                                                                ' vT2_a in the t6 step.
                                                                                                                                vPoz6_a = vPozicProtivnik15(i_cont7, 1)
                                                                                                                                vPoz6_b = vPozicProtivnik15(i_cont7, 2)
                                                                                                                                vAdvantage6_a = vPozicProtivnik15(i_cont7, 6)
                                                                                                                                vAdvantage6_b = vPozicProtivnik15(i_cont7, 7)
                                                                                                                                vCage6 = vPozicProtivnik15(i_cont7, 3)

                                                                                                                                ' This completes the pairwise-distinct vCage set
                                                                                                                                ' against the four outer cells and the four earlier
                                                                                                                                ' cages.
                                                                                                                                If (vCage6 <> figT4) And (vCage6 <> figT5) And (vCage6 <> figT4_b) And (vCage6 <> figT5_b) _
                                                                                                                                And (vCage6 <> vCage1) And (vCage6 <> vCage2) And (vCage6 <> vCage3) And (vCage6 <> vCage5) And _
                                                                                                                                Not f2.fAdvantage_prize_4Z(vAdvantage6_a) And Not f2.fAdvantage_prize_4Z(vAdvantage6_b) Then

                                                                                                                                    'Получение t4
                                                                                                                                    vFlag_t4 = 0
                                                                                                                                    ' The reset above keeps stale t4 values out. The
                                                                                                                                    ' same six tests in a, b, c order take the first
                                                                                                                                    ' value shared by the triple and the vPoz2 pair. A
                                                                                                                                    ' flag of 0 drops this row.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        ' Example: vPoz3 = (5, 7, 9) and vPoz2 = (5, 2) fire
                                                                                                                                        ' here, giving vT4 = 2, vT4_a = 7 and vT4_b = 9.
                                                                                                                                        If vPoz3_a = vPoz2_a Then
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_b
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' Reached only when vPoz3_a differs from vPoz2_a.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_a = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_b
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' From here vPoz3_a has matched neither pair value,
                                                                                                                                    ' so it always becomes vT4_a.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_b = vPoz2_a Then
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_b = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_c
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' The last two tests try vPoz3_c; when either fires,
                                                                                                                                    ' vPoz3_a and vPoz3_b keep their order as vT4_a and
                                                                                                                                    ' vT4_b.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_c = vPoz2_a Then
                                                                                                                                            vT4 = vPoz2_b
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_b
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' If this test fails, vFlag_t4 stays 0 and the rest
                                                                                                                                    ' of the chain is skipped for this row.
                                                                                                                                    If vFlag_t4 = 0 Then
                                                                                                                                        If vPoz3_c = vPoz2_b Then
                                                                                                                                            vT4 = vPoz2_a
                                                                                                                                            vT4_a = vPoz3_a
                                                                                                                                            vT4_b = vPoz3_b
                                                                                                                                            vFlag_t4 = 1
                                                                                                                                        End If
                                                                                                                                    End If

                                                                                                                                    ' Only vT4_a and vT4_b go on. vT4 is not read later.
                                                                                                                                    If vFlag_t4 = 1 Then
                                                                                                                                        ' Both t4 leftovers must pass fAdvantage_prize_4Z
                                                                                                                                        ' before t5 looks for a value shared with the vPoz1
                                                                                                                                        ' pair.
                                                                                                                                        If Not f2.fAdvantage_prize_4Z(vT4_a) And Not f2.fAdvantage_prize_4Z(vT4_b) Then
                                                                                                                                            'Получение t5
                                                                                                                                            vFlag_t5 = 0
                                                                                                                                            ' The reset above keeps stale t5 values out. The
                                                                                                                                            ' same four tests take the first value shared by the
                                                                                                                                            ' t4 leftovers and the vPoz1 pair.
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                ' Example: vT4_a = 7, vT4_b = 9 and vPoz1 = (7, 1)
                                                                                                                                                ' fire here, giving vT5 = 1 and vT5_a = 9.
                                                                                                                                                If vT4_a = vPoz1_a Then
                                                                                                                                                    vT5 = vPoz1_b
                                                                                                                                                    vT5_a = vT4_b
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                ' Reached only when vT4_a differs from vPoz1_a.
                                                                                                                                                If vT4_a = vPoz1_b Then
                                                                                                                                                    vT5 = vPoz1_a
                                                                                                                                                    vT5_a = vT4_b
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                ' From here vT4_a has matched neither vPoz1 value,
                                                                                                                                                ' so vT5_a is always vT4_a.
                                                                                                                                                If vT4_b = vPoz1_a Then
                                                                                                                                                    vT5 = vPoz1_b
                                                                                                                                                    vT5_a = vT4_a
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                            If vFlag_t5 = 0 Then
                                                                                                                                                ' A failure here leaves vFlag_t5 at 0, and the next
                                                                                                                                                ' row of the i_cont7 scan is tried.
                                                                                                                                                If vT4_b = vPoz1_b Then
                                                                                                                                                    vT5 = vPoz1_a
                                                                                                                                                    vT5_a = vT4_a
                                                                                                                                                    vFlag_t5 = 1
                                                                                                                                                End If
                                                                                                                                            End If

                                                                                                                                            ' Both vT5 and vT5_a must pass fAdvantage_prize_4Z.
                                                                                                                                            If vFlag_t5 = 1 Then
                                                                                                                                                If Not f2.fAdvantage_prize_4Z(vT5) And Not f2.fAdvantage_prize_4Z(vT5_a) Then
                                                                                                                                                    'Получение t6
                                                                                                                                                    vFlag_t6 = 0
                                                                                                                                                    ' The reset above keeps stale t6 values out. One
                                                                                                                                                    ' vPoz6 value must equal vT2 or vT2_a. vT6 and vT6_a
                                                                                                                                                    ' are the two values that were not shared.
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        ' Example: vT2 = 20, vT2_a = 30 and vPoz6 = (20, 8)
                                                                                                                                                        ' fire here, giving vT6 = 30 and vT6_a = 8.
                                                                                                                                                        If vPoz6_a = vT2 Then
                                                                                                                                                            vT6 = vT2_a
                                                                                                                                                            vT6_a = vPoz6_b
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        ' Reached only when vPoz6_a differs from vT2.
                                                                                                                                                        If vPoz6_a = vT2_a Then
                                                                                                                                                            vT6 = vT2
                                                                                                                                                            vT6_a = vPoz6_b
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        ' From here vPoz6_a has matched neither t2 value, so
                                                                                                                                                        ' vT6_a is always vPoz6_a.
                                                                                                                                                        If vPoz6_b = vT2 Then
                                                                                                                                                            vT6 = vT2_a
                                                                                                                                                            vT6_a = vPoz6_a
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                    If vFlag_t6 = 0 Then
                                                                                                                                                        If vPoz6_b = vT2_a Then
                                                                                                                                                            vT6 = vT2
                                                                                                                                                            vT6_a = vPoz6_a
                                                                                                                                                            vFlag_t6 = 1
                                                                                                                                                        End If
                                                                                                                                                    End If

                                                                                                                                                    ' Passing needs one value common to the vPoz6 pair
                                                                                                                                                    ' and the t2 pair.
                                                                                                                                                    If vFlag_t6 = 1 Then
                                                                                                                                                        ' vT6 and vT6_a are the two unshared values, one
                                                                                                                                                        ' from each pair, and both go through
                                                                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(vT6) And Not f2.fAdvantage_prize_4Z(vT6_a) Then
                                                                                                                                                            'Получение t7
                                                                                                                                                            vFlag_t7 = 0
                                                                                                                                                            ' The reset above keeps stale t7 values out. figT1
                                                                                                                                                            ' must lie in row t's pair, and vT7 is the other
                                                                                                                                                            ' member. This depends only on t and i_end.
                                                                                                                                                            If vFlag_t7 = 0 Then
                                                                                                                                                                ' Example: figT2 = 6, figT3 = 11 and figT1 = 6 give
                                                                                                                                                                ' vT7 = 11.
                                                                                                                                                                If figT2 = figT1 Then
                                                                                                                                                                    vT7 = figT3
                                                                                                                                                                    vFlag_t7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                            If vFlag_t7 = 0 Then
                                                                                                                                                                ' Reached only when figT2 differs from figT1.
                                                                                                                                                                If figT3 = figT1 Then
                                                                                                                                                                    vT7 = figT2
                                                                                                                                                                    vFlag_t7 = 1
                                                                                                                                                                End If
                                                                                                                                                            End If

                                                                                                                                                            ' A flag of 0 here means figT1 is in neither slot of
                                                                                                                                                            ' row t's pair.
                                                                                                                                                            If vFlag_t7 = 1 Then
                                                                                                                                                                ' vT7 is the only member of row t's pair that
                                                                                                                                                                ' reaches fAdvantage_prize_4Z.
                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(vT7) Then
                                                                                                                                                                    'Получение t8
                                                                                                                                                                    vFlag_t8 = 0
                                                                                                                                                                    ' The reset above keeps stale t8 values out. figT
                                                                                                                                                                    ' must lie in the partner's pair, and vT8 is the
                                                                                                                                                                    ' other member.
                                                                                                                                                                    If vFlag_t8 = 0 Then
                                                                                                                                                                        ' Example: figT2_b = 15, figT3_b = 4 and figT = 4
                                                                                                                                                                        ' skip this test and fire the next one, giving vT8 =
                                                                                                                                                                        ' 15.
                                                                                                                                                                        If figT2_b = figT Then
                                                                                                                                                                            vT8 = figT3_b
                                                                                                                                                                            vFlag_t8 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                    If vFlag_t8 = 0 Then
                                                                                                                                                                        ' Reached only when figT2_b differs from figT.
                                                                                                                                                                        If figT3_b = figT Then
                                                                                                                                                                            vT8 = figT2_b
                                                                                                                                                                            vFlag_t8 = 1
                                                                                                                                                                        End If
                                                                                                                                                                    End If

                                                                                                                                                                    ' A flag of 0 means figT lies in neither slot of the
                                                                                                                                                                    ' partner's pair.
                                                                                                                                                                    If vFlag_t8 = 1 Then
                                                                                                                                                                        ' Because And and Or evaluate every operand, the
                                                                                                                                                                        ' gate below calls fCourseIsResolved_2 twice and
                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger once on every pass
                                                                                                                                                                        ' that reaches it, whatever value Igrok holds.
                                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(vT8) Then

                                                                                                                                                                            ' Unlike the player branch, this gate calls
                                                                                                                                                                            ' fCourseIsResolved_2 twice, with n (here 1) and
                                                                                                                                                                            ' with 2, and both calls must return true. The Igrok
                                                                                                                                                                            ' rule is the same: "+" also needs
                                                                                                                                                                            ' fCheck_DangerousCagesAtDagger false, "0" does not,
                                                                                                                                                                            ' and any other value never passes.
                                                                                                                                                                            If f2.fCourseIsResolved_2(vSled1, n) And f2.fCourseIsResolved_2(vSled1, 2) And (((Igrok = "+") And Not f2.fCheck_DangerousCagesAtDagger(vSled1)) Or (Igrok = "0")) Then
                                                                                                                                                                                ' A hit found in the opponent tables is still stored
                                                                                                                                                                                ' in vPozicIgrok, the same field the player branch
                                                                                                                                                                                ' writes.
                                                                                                                                                                                vPozicIgrok = vSled1
                                                                                                                                                                                ' vFlag3 is set right after vPozicIgrok, so on this
                                                                                                                                                                                ' path both values change together just before the
                                                                                                                                                                                ' Sub exits.
                                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                                ' As in the player branch, the first passing
                                                                                                                                                                                ' combination in loop order is final, and no later
                                                                                                                                                                                ' row is examined.
                                                                                                                                                                                Exit Sub
                                                                                                                                                                            End If
                                                                                                                                                                        End If
                                                                                                                                                                    End If
                                                                                                                                                                End If
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                            End If
                                                                                                                        Next i_cont7

                                                                                                                    End If

                                                                                                                End If 'vFlag_t3 = 1

                                                                                                            End If

                                                                                                        End If

                                                                                                    Next i_cont6

                                                                                                End If
                                                                                            End If 'vFlag_t2 = 1
                                                                                        End If

                                                                                    End If
                                                                                Next i_cont5
                                                                            End If
                                                                        End If
                                                                    Next i_cont4

                                                                End If
                                                            End If
                                                        Next i_cont3

                                                    End If
                                                End If
                                            Next i_cont2

                                        End If
                                    End If
                                Next i_cont1

                            End If
                        End If
                    Next i_end

                End If

            Next t
        End If

    End Sub

End Class

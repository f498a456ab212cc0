Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a chain of linked table rows: a 20-row, then a 27-row, a 15-row, a 24-row, a
    ''' 12-row, another 15-row and two more 24-rows. Each row is found by matching its key
    ''' column against a cell of the row before it. n = 2 searches the Igrok tables and n = 1
    ''' the Protivnik tables. Any other n does nothing and leaves vFlag3 and vPozicIgrok
    ''' untouched.
    ''' </summary>
    Private Sub fCombo170(ByVal n As Integer)
        'Найдено 3-е комбо (два надежных, одно из 15-й на свободу) — сходить на шестой ход с любой фигуры
        If n = 2 Then
            'один из ходов — фигурой, противник — надежной, и находится в полностью освобожденном поле - это прорыв
            For k As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 2 of the 20-table is skipped. p20 is the cell stored as the move when
                ' the whole chain succeeds.
                Dim p20 As Integer = myGlobalData.vPozicIgrok20(k, 0)
                ' p20a2 comes from column 1 and is the only extra cell of the 20-row used in the
                ' test below. It is paired with p20 in fPosRoundPos and also screened on its own
                ' by fAdvantage_loss. The rest of the chain starts from p20, not from p20a2, so
                ' changing which column feeds p20a2 changes only this gate and not any later
                ' lookup.
                Dim p20a2 As Integer = myGlobalData.vPozicIgrok20(k, 1)
                ' Columns 3 to 5 are read for every row the loop visits. The 20-table's second
                ' dimension must therefore reach index 5, or the indexing throws on the first row,
                ' before any check runs.
                Dim p20a4 As Integer = myGlobalData.vPozicIgrok20(k, 3)
                Dim p20a5 As Integer = myGlobalData.vPozicIgrok20(k, 4)
                Dim p20a6 As Integer = myGlobalData.vPozicIgrok20(k, 5)
                ' The row needs fPosRoundPos(p20, p20a2) to be True and p20a2 not flagged by
                ' fAdvantage_loss. And evaluates both calls on every row, whatever the first
                ' one returns.
                If (myGlobalData.f2.fPosRoundPos(p20, p20a2) = True) And (myGlobalData.f2.fAdvantage_loss(p20a2) = False) Then
                    ' Every 27-row whose first column equals p20 is tried in turn. Several
                    ' such rows multiply the number of deeper searches.
                    For m As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        ' Column 0 of the 27-row is evaluated once per row. The Select has no Case
                        ' Else, so a row keyed on anything but p20 leaves it with no effect and
                        ' the loop goes on to the next m. The end value vNumPozicIgrok27 - 1 is
                        ' read once, when the loop starts, and a count of 0 skips the scan
                        ' entirely.
                        Select Case myGlobalData.vPozicIgrok27(m, 0)
                            ' The Case value is the p20 of the current k iteration, so which
                            ' 27-rows qualify changes with every 20-row. Example: with p20 = 14, a
                            ' 27-row whose column 0 is 14 enters here. A row keyed on 15 is passed
                            ' over, even if it matched the previous 20-row.
                            Case p20
                                ' Always equal to p20, because the Case matched this column
                                ' against it.
                                Dim p27 As Integer = myGlobalData.vPozicIgrok27(m, 0)
                                ' p27a2 from column 1 and p27a4 from column 2 are the two keys the
                                ' first 15-row may hang from. Their order matters further down:
                                ' vFlagA tests p27a2 before p27a4, so swapping these two reads
                                ' would swap which test classifies a row.
                                Dim p27a2 As Integer = myGlobalData.vPozicIgrok27(m, 1)
                                Dim p27a4 As Integer = myGlobalData.vPozicIgrok27(m, 2)
                                ' Columns 3 and 4 form the p27 pair, the first pair every later
                                ' link is measured against. p15a5 and p11a5 may equal neither of
                                ' its cells. The p24, p14 and p13 pairs may not equal it in either
                                ' order.
                                Dim p27a5 As Integer = myGlobalData.vPozicIgrok27(m, 3)
                                Dim p27a6 As Integer = myGlobalData.vPozicIgrok27(m, 4)

                                ' A Select Case True whose only arm is Case True always runs its
                                ' body. The block adds a level of nesting but no condition, so the
                                ' 15-table scan below runs for every 27-row that matched p20.
                                Select Case True
                                    Case True
                                        ' The first 15-row must be keyed on one of the two
                                        ' cells p27a2 or p27a4.
                                        For q15 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            ' The 15-table is scanned from row 0 for each matching
                                            ' 27-row. The same 15-row can therefore be reached
                                            ' again under another 27-row or another 20-row, and
                                            ' each time it is checked afresh against that path's
                                            ' cells. The cost of the whole search grows with the
                                            ' product of the rows matched at each level.
                                            Select Case myGlobalData.vPozicIgrok15(q15, 0)
                                                ' A Case with two values matches when the key equals
                                                ' either of them. Example: p27a2 = 9 and p27a4 = 17
                                                ' admit 15-rows keyed on 9 or 17. A row keyed on 12
                                                ' is skipped for this 27-row, but may still match
                                                ' under another one.
                                                Case p27a2, p27a4
                                                    ' The 15-table takes columns 0 to 3 and 6 to 7.
                                                    ' Columns 4 and 5 are not read.
                                                    Dim p15 As Integer = myGlobalData.vPozicIgrok15(q15, 0)
                                                    ' p15a2 from column 1 and p15a4 from column 2 are
                                                    ' the two keys offered to the first 24-table lookup.
                                                    ' The vFlagB tests later find out which of them the
                                                    ' chosen 24-row used.
                                                    Dim p15a2 As Integer = myGlobalData.vPozicIgrok15(q15, 1)
                                                    Dim p15a4 As Integer = myGlobalData.vPozicIgrok15(q15, 2)
                                                    ' p15a6 and p15a7 come from columns 6 and 7, so the
                                                    ' 15-table's second dimension must reach index 7.
                                                    ' They are the two cells of this row that
                                                    ' fAdvantage_loss screens before the row can extend
                                                    ' the chain.
                                                    Dim p15a6 As Integer = myGlobalData.vPozicIgrok15(q15, 6)
                                                    Dim p15a7 As Integer = myGlobalData.vPozicIgrok15(q15, 7)
                                                    ' p15a5 is a single cell, not a pair. Once it passes
                                                    ' the p27 test below, it becomes a cell that every
                                                    ' later pair must keep off: both cells of the p24,
                                                    ' p14 and p13 pairs are compared with it, and p11a5
                                                    ' may not equal it either.
                                                    Dim p15a5 As Integer = myGlobalData.vPozicIgrok15(q15, 3)

                                                    ' p15a5 must not be either cell of the p27 pair, and
                                                    ' the cells in columns 6 and 7 must pass
                                                    ' fAdvantage_loss. Because And does not
                                                    ' short-circuit, both calls run even when the cell
                                                    ' comparison already failed.
                                                    If (p15a5 <> p27a5) And (p15a5 <> p27a6) _
                                                    And (myGlobalData.f2.fAdvantage_loss(p15a6) = False) _
                                                    And (myGlobalData.f2.fAdvantage_loss(p15a7) = False) Then

                                                        ' p15 was matched to p27a2 or p27a4 by the Case, so
                                                        ' one of the two tests below sets vFlagA to 1. If
                                                        ' p27a2 equals p27a4, the first test takes it.
                                                        Dim vFlagA As Integer = 0
                                                        ' vFlagA is declared with = 0 inside the loop body,
                                                        ' so Visual Basic resets it for every 15-row and
                                                        ' this first test always runs. It takes rows keyed
                                                        ' on p27a2.
                                                        If (vFlagA = 0) Then
                                                            If (p15 = p27a2) Then
                                                                Dim p15at As Integer = p27a4
                                                                ' With vFlagA at 1 the p27a4 test below is skipped,
                                                                ' so each 15-row is classified by exactly one of the
                                                                ' two tests.
                                                                vFlagA = 1
                                                            End If
                                                        End If
                                                        ' Reached only when the p27a2 test failed. Given the
                                                        ' Case above, that means the row is keyed on p27a4.
                                                        If (vFlagA = 0) Then
                                                            If (p15 = p27a4) Then
                                                                Dim p15at As Integer = p27a2
                                                                vFlagA = 1
                                                            End If
                                                        End If

                                                        ' Always reached for rows that pass the check above,
                                                        ' because the Case already forced p15 onto one of
                                                        ' the two p27 cells.
                                                        If (vFlagA = 1) Then
                                                            'Выбран юнит15. Он в свободном поле.
                                                            Select Case True
                                                                ' The single Case True arm always matches. The first
                                                                ' 24-table scan therefore runs once for every 15-row
                                                                ' that reached this point, with no further
                                                                ' condition.
                                                                Case True
                                                                    ' The first 24-row must be keyed on p15a2 or p15a4.
                                                                    For m24 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                        ' Column 0 of each 24-row is its key cell and is
                                                                        ' read once per row. Rows keyed on anything but
                                                                        ' p15a2 or p15a4 are passed over without effect, and
                                                                        ' a vNumPozicIgrok24 of 0 skips the scan.
                                                                        Select Case myGlobalData.vPozicIgrok24(m24, 0)
                                                                            ' Example: p15a2 = 22 and p15a4 = 30 admit 24-rows
                                                                            ' whose column 0 is 22 or 30. The scan starts again
                                                                            ' at row 0 for each accepted 15-row.
                                                                            Case p15a2, p15a4
                                                                                ' The 24-table keeps its piece cell in column 1 and
                                                                                ' its key cell in column 0. The a5/a6 pair sits in
                                                                                ' columns 2 and 3, and the a2/a4 cells in columns 4
                                                                                ' and 5. This differs from the 20, 27, 15 and 12
                                                                                ' tables, whose piece cell is column 0. Swapping
                                                                                ' these indexes would link the chain through the
                                                                                ' wrong cells.
                                                                                Dim p24 As Integer = myGlobalData.vPozicIgrok24(m24, 1)
                                                                                ' p24a2 and p24a4 come from columns 4 and 5. They
                                                                                ' are the cells screened by fAdvantage_loss in the
                                                                                ' test below, and they are not compared with any
                                                                                ' other link's cells.
                                                                                Dim p24a2 As Integer = myGlobalData.vPozicIgrok24(m24, 4)
                                                                                Dim p24a4 As Integer = myGlobalData.vPozicIgrok24(m24, 5)
                                                                                ' p24a5 and p24a6, from columns 2 and 3, form the
                                                                                ' p24 pair. It is compared with the p27 pair just
                                                                                ' below, with p11a5 in the second 15-row test, and
                                                                                ' with both the p14 pair and the p13 pair further
                                                                                ' in.
                                                                                Dim p24a5 As Integer = myGlobalData.vPozicIgrok24(m24, 2)
                                                                                Dim p24a6 As Integer = myGlobalData.vPozicIgrok24(m24, 3)
                                                                                ' Key cell. It is matched against p15a2 or p15a4 in
                                                                                ' the tests below.
                                                                                Dim p24at As Integer = myGlobalData.vPozicIgrok24(m24, 0)

                                                                                ' And binds tighter than Or, so this is (p24a5 =
                                                                                ' p27a5 And p24a6 = p27a6) Or (p24a5 = p27a6 And
                                                                                ' p24a6 = p27a5). That is an unordered comparison of
                                                                                ' two pairs. For example, with p24a5 = 3, p24a6 = 8,
                                                                                ' p27a5 = 8 and p27a6 = 3 the pairs count as equal,
                                                                                ' and the row lands in the empty obstacle branch and
                                                                                ' is skipped.
                                                                                If (p24a5 = p27a5) And (p24a6 = p27a6) Or (p24a5 = p27a6) And (p24a6 = p27a5) Then
                                                                                    'будет преграда на 6-й клетке
                                                                                Else
                                                                                    ' The p24 pair must avoid p15a5, and its a2/a4 cells
                                                                                    ' must pass fAdvantage_loss. The piece cell p24 is
                                                                                    ' not screened here.
                                                                                    If (p24a5 <> p15a5) And (p24a6 <> p15a5) _
                                                                                    And (myGlobalData.f2.fAdvantage_loss(p24a2) = False) _
                                                                                    And (myGlobalData.f2.fAdvantage_loss(p24a4) = False) Then

                                                                                        ' The key column matched p15a2 or p15a4, so one of
                                                                                        ' the two tests below sets vFlagB to 1. The first
                                                                                        ' test wins when both cells are equal.
                                                                                        Dim vFlagB As Integer = 0

                                                                                        ' Declared with = 0, vFlagB starts over for each
                                                                                        ' 24-row that passed its screens, so the p15a2 test
                                                                                        ' always comes first.
                                                                                        If (vFlagB = 0) Then
                                                                                            ' Example: p15a2 = 22, p15a4 = 30 and key 22 match
                                                                                            ' here. With key 30 this test fails and the next one
                                                                                            ' matches.
                                                                                            If (p24at = p15a2) Then
                                                                                                Dim p24ot As Integer = p15a4
                                                                                                ' Once vFlagB is 1, the p15a4 test below is skipped,
                                                                                                ' even if p15a4 holds the same value as p15a2.
                                                                                                vFlagB = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Runs only for rows not keyed on p15a2. By the Case
                                                                                        ' above, such rows are keyed on p15a4.
                                                                                        If (vFlagB = 0) Then
                                                                                            If (p24at = p15a4) Then
                                                                                                Dim p24ot As Integer = p15a2
                                                                                                vFlagB = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' Reached whenever the checks above passed, for the
                                                                                        ' reason given at vFlagB.
                                                                                        If (vFlagB = 1) Then
                                                                                            ' Always enters its body, so whether the 12-table is
                                                                                            ' scanned depends only on vFlagB.
                                                                                            Select Case True
                                                                                                Case True
                                                                                                    ' The 12-table is keyed on p24, which is the piece
                                                                                                    ' cell from column 1 of the 24-row, not its key
                                                                                                    ' cell.
                                                                                                    For m1 As Integer = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                                                                        ' Each 12-row's column 0 is compared with a single
                                                                                                        ' value, p24, unlike the two-key and three-key
                                                                                                        ' lookups around it. The scan restarts from row 0
                                                                                                        ' for every accepted 24-row.
                                                                                                        Select Case myGlobalData.vPozicIgrok12(m1, 0)
                                                                                                            ' Example: a 24-row whose column 1 holds 40 admits
                                                                                                            ' only 12-rows whose column 0 is 40, whatever that
                                                                                                            ' 24-row's own key cell was.
                                                                                                            Case p24
                                                                                                                ' Equal to p24 here, because the Case matched this
                                                                                                                ' column against it.
                                                                                                                Dim p12 As Integer = myGlobalData.vPozicIgrok12(m1, 0)
                                                                                                                ' p12a2, p12a4 and p12a5 from columns 1 to 3 are the
                                                                                                                ' three keys the third 24-row may use. The two it
                                                                                                                ' does not use become p14ot1 and p14ot2, and one of
                                                                                                                ' those must later meet a cell of the p13 row.
                                                                                                                Dim p12a2 As Integer = myGlobalData.vPozicIgrok12(m1, 1)
                                                                                                                Dim p12a4 As Integer = myGlobalData.vPozicIgrok12(m1, 2)
                                                                                                                Dim p12a5 As Integer = myGlobalData.vPozicIgrok12(m1, 3)
                                                                                                                ' p12a6 and p12a7 from columns 4 and 5 are the only
                                                                                                                ' cells of this row sent to fAdvantage_loss. The
                                                                                                                ' 12-table's second dimension must reach index 5.
                                                                                                                Dim p12a6 As Integer = myGlobalData.vPozicIgrok12(m1, 4)
                                                                                                                Dim p12a7 As Integer = myGlobalData.vPozicIgrok12(m1, 5)

                                                                                                                ' Only the column 4 and 5 cells are screened here.
                                                                                                                ' Columns 1, 2 and 3 become the keys for the next
                                                                                                                ' 24-table lookup.
                                                                                                                If (myGlobalData.f2.fAdvantage_loss(p12a6) = False) _
                                                                                                                And (myGlobalData.f2.fAdvantage_loss(p12a7) = False) Then

                                                                                                                    ' A second pass over the 15-table, this time keyed
                                                                                                                    ' on p12. The p11 names hold this row, which is
                                                                                                                    ' separate from the p15 row found earlier.
                                                                                                                    For m11 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                                        ' Each 15-row's key is compared with p12. By the
                                                                                                                        ' 12-table Case, p12 equals p24, so this second
                                                                                                                        ' 15-row is in effect keyed on the piece cell of the
                                                                                                                        ' first 24-row.
                                                                                                                        Select Case myGlobalData.vPozicIgrok15(m11, 0)
                                                                                                                            ' A 15-row whose column 3 equals p15a5 is rejected
                                                                                                                            ' by the test below. The row chosen as p15 can
                                                                                                                            ' therefore never serve again as p11, because its
                                                                                                                            ' column 3 is p15a5 itself.
                                                                                                                            Case p12
                                                                                                                                ' By the Case, p11 holds the same value as p12, and
                                                                                                                                ' so as p24.
                                                                                                                                Dim p11 As Integer = myGlobalData.vPozicIgrok15(m11, 0)
                                                                                                                                ' p11a2 and p11a4 are the two keys allowed for the
                                                                                                                                ' fourth 24-row. Whichever of them that row does not
                                                                                                                                ' use becomes p13ot and is screened on its own.
                                                                                                                                Dim p11a2 As Integer = myGlobalData.vPozicIgrok15(m11, 1)
                                                                                                                                Dim p11a4 As Integer = myGlobalData.vPozicIgrok15(m11, 2)
                                                                                                                                ' Columns 6 and 7 again supply the two cells
                                                                                                                                ' screened by fAdvantage_loss, the same layout as
                                                                                                                                ' for the p15 row.
                                                                                                                                Dim p11a6 As Integer = myGlobalData.vPozicIgrok15(m11, 6)
                                                                                                                                Dim p11a7 As Integer = myGlobalData.vPozicIgrok15(m11, 7)
                                                                                                                                ' p11a5 becomes the second single cell that later
                                                                                                                                ' pairs must keep off: the p14 pair and the p13 pair
                                                                                                                                ' each test both of their cells against it.
                                                                                                                                Dim p11a5 As Integer = myGlobalData.vPozicIgrok15(m11, 3)

                                                                                                                                ' p11a5 must be a new cell. It has to differ from
                                                                                                                                ' every cell already used by earlier rows: the p27
                                                                                                                                ' pair, p15a5 and the p24 pair. A link added to the
                                                                                                                                ' chain before this point would need its cells added
                                                                                                                                ' to this list.
                                                                                                                                If (p11a5 <> p27a5) And (p11a5 <> p27a6) _
                                                                                                                                And (p11a5 <> p15a5) _
                                                                                                                                And (p11a5 <> p24a5) And (p11a5 <> p24a6) _
                                                                                                                                And (myGlobalData.f2.fAdvantage_loss(p11a6) = False) _
                                                                                                                                And (myGlobalData.f2.fAdvantage_loss(p11a7) = False) Then

                                                                                                                                    ' The third 24-row may be keyed on any of the three
                                                                                                                                    ' p12 cells, unlike the first one, which allows two.
                                                                                                                                    For m12 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                                        ' This scan of the 24-table restarts at row 0, so
                                                                                                                                        ' the row chosen as p24 can come up again here if
                                                                                                                                        ' its key is one of the three p12 cells. Its pair
                                                                                                                                        ' then equals the p24 pair, and the obstacle test
                                                                                                                                        ' below drops it.
                                                                                                                                        Select Case myGlobalData.vPozicIgrok24(m12, 0)
                                                                                                                                            ' Three-value Case. Example: p12a2 = 3, p12a4 = 4
                                                                                                                                            ' and p12a5 = 11 admit 24-rows keyed on 3, 4 or 11.
                                                                                                                                            ' A row keyed on any other cell is passed over.
                                                                                                                                            Case p12a2, p12a4, p12a5
                                                                                                                                                ' Same column layout as the first 24-row: piece cell
                                                                                                                                                ' in column 1, key in column 0.
                                                                                                                                                Dim p14 As Integer = myGlobalData.vPozicIgrok24(m12, 1)
                                                                                                                                                ' p14a2 and p14a4 from columns 4 and 5 are screened
                                                                                                                                                ' by fAdvantage_loss together with the piece cell
                                                                                                                                                ' p14, before vFlagC is worked out.
                                                                                                                                                Dim p14a2 As Integer = myGlobalData.vPozicIgrok24(m12, 4)
                                                                                                                                                Dim p14a4 As Integer = myGlobalData.vPozicIgrok24(m12, 5)
                                                                                                                                                ' p14a5 and p14a6 form the p14 pair. It must not
                                                                                                                                                ' equal the p27 or p24 pair, must keep clear of
                                                                                                                                                ' p15a5 and p11a5, and may not be equal to the p13
                                                                                                                                                ' pair found later.
                                                                                                                                                Dim p14a5 As Integer = myGlobalData.vPozicIgrok24(m12, 2)
                                                                                                                                                Dim p14a6 As Integer = myGlobalData.vPozicIgrok24(m12, 3)
                                                                                                                                                ' p14at, the key from column 0, decides through the
                                                                                                                                                ' vFlagC tests which two of the three p12 cells are
                                                                                                                                                ' left over as p14ot1 and p14ot2.
                                                                                                                                                Dim p14at As Integer = myGlobalData.vPozicIgrok24(m12, 0)

                                                                                                                                                ' The p14 pair is rejected if it equals the p27 pair
                                                                                                                                                ' or the p24 pair, in either order. The precedence
                                                                                                                                                ' is the same as for the p24 test: each And-pair is
                                                                                                                                                ' one alternative.
                                                                                                                                                If (p14a5 = p27a5) And (p14a6 = p27a6) Or (p14a5 = p27a6) And (p14a6 = p27a5) _
                                                                                                                                                Or (p14a5 = p24a5) And (p14a6 = p24a6) Or (p14a5 = p24a6) And (p14a6 = p24a5) _
                                                                                                                                                Or (p14a5 = p24a5) And (p14a6 = p24a6) Or (p14a5 = p24a6) And (p14a6 = p24a5) Then
                                                                                                                                                    'будет преграда на 6-й клетке
                                                                                                                                                Else
                                                                                                                                                    ' The p14 pair must avoid the single cells p15a5 and
                                                                                                                                                    ' p11a5. The piece cell p14 and both of its a2/a4
                                                                                                                                                    ' cells must pass fAdvantage_loss.
                                                                                                                                                    If (p14a5 <> p15a5) And (p14a6 <> p15a5) _
                                                                                                                                                    And (p14a5 <> p11a5) And (p14a6 <> p11a5) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_loss(p14) = False) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_loss(p14a2) = False) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_loss(p14a4) = False) Then

                                                                                                                                                        ' Both start at 0 until the matching test below
                                                                                                                                                        ' assigns them. They are read only when vFlagC is 1.
                                                                                                                                                        Dim p14ot1 As Integer
                                                                                                                                                        Dim p14ot2 As Integer
                                                                                                                                                        ' p14at is always one of p12a2, p12a4 or p12a5,
                                                                                                                                                        ' because the Case above matched column 0 against
                                                                                                                                                        ' exactly those. The three tests put the other two
                                                                                                                                                        ' cells into p14ot1 and p14ot2, keeping the a2, a4,
                                                                                                                                                        ' a5 order. Example: p12a2 = 5, p12a4 = 6, p12a5 = 7
                                                                                                                                                        ' and p14at = 6 give p14ot1 = 5 and p14ot2 = 7. If
                                                                                                                                                        ' two of the p12 cells hold the same value, the
                                                                                                                                                        ' earliest test wins.
                                                                                                                                                        Dim vFlagC As Integer = 0

                                                                                                                                                        ' First of three tests: a key on p12a2 leaves p12a4
                                                                                                                                                        ' and p12a5 as the leftovers.
                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            If (p14at = p12a2) Then
                                                                                                                                                                p14ot1 = p12a4
                                                                                                                                                                p14ot2 = p12a5
                                                                                                                                                                ' Once vFlagC is 1 the remaining two tests are
                                                                                                                                                                ' skipped, even if another p12 cell holds the same
                                                                                                                                                                ' value.
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' Reached only when the key was not p12a2.
                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            ' Example: p12a2 = 3, p12a4 = 4, p12a5 = 11 and key
                                                                                                                                                            ' 4. The first test fails, and this one gives p14ot1
                                                                                                                                                            ' = 3 and p14ot2 = 11.
                                                                                                                                                            If (p14at = p12a4) Then
                                                                                                                                                                p14ot1 = p12a2
                                                                                                                                                                p14ot2 = p12a5
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' The third possible key, p12a5. The leftovers are
                                                                                                                                                        ' then p12a2 and p12a4.
                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            ' Example: with the same three cells and key 11,
                                                                                                                                                            ' both earlier tests fail, and this one gives p14ot1
                                                                                                                                                            ' = 3 and p14ot2 = 4.
                                                                                                                                                            If (p14at = p12a5) Then
                                                                                                                                                                p14ot1 = p12a2
                                                                                                                                                                p14ot2 = p12a4
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If

                                                                                                                                                        ' Reached for every row that got this far, because
                                                                                                                                                        ' the key of the p14 row was one of the three p12
                                                                                                                                                        ' cells.
                                                                                                                                                        If (vFlagC = 1) Then
                                                                                                                                                            ' Always enters its body, so the fourth 24-table
                                                                                                                                                            ' scan depends only on vFlagC.
                                                                                                                                                            Select Case True
                                                                                                                                                                Case True
                                                                                                                                                                    ' The fourth 24-row is keyed on p11a2 or p11a4, so
                                                                                                                                                                    ' it hangs off the second 15-row.
                                                                                                                                                                    For m13 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                                                                        ' The fourth scan of the 24-table also starts at row
                                                                                                                                                                        ' 0. Its key is compared with the two p11 cells and
                                                                                                                                                                        ' nothing else, which ties this row to the second
                                                                                                                                                                        ' 15-row and not to the p14 row.
                                                                                                                                                                        Select Case myGlobalData.vPozicIgrok24(m13, 0)
                                                                                                                                                                            ' Example: p11a2 = 6 and p11a4 = 19 admit 24-rows
                                                                                                                                                                            ' keyed on 6 or 19.
                                                                                                                                                                            Case p11a2, p11a4
                                                                                                                                                                                ' Same column layout as the other 24-rows.
                                                                                                                                                                                Dim p13 As Integer = myGlobalData.vPozicIgrok24(m13, 1)
                                                                                                                                                                                ' p13a2 and p13a4 from columns 4 and 5 are the cells
                                                                                                                                                                                ' the vFlagE search compares with p14ot1 and p14ot2.
                                                                                                                                                                                ' At least one of them has to equal a leftover p12
                                                                                                                                                                                ' cell for this row to go on.
                                                                                                                                                                                Dim p13a2 As Integer = myGlobalData.vPozicIgrok24(m13, 4)
                                                                                                                                                                                Dim p13a4 As Integer = myGlobalData.vPozicIgrok24(m13, 5)
                                                                                                                                                                                ' p13a5 and p13a6 form the p13 pair. Just below, it
                                                                                                                                                                                ' is compared with the p27, p24 and p14 pairs.
                                                                                                                                                                                Dim p13a5 As Integer = myGlobalData.vPozicIgrok24(m13, 2)
                                                                                                                                                                                Dim p13a6 As Integer = myGlobalData.vPozicIgrok24(m13, 3)
                                                                                                                                                                                ' p13at, the key from column 0, tells through vFlagD
                                                                                                                                                                                ' which p11 cell was used, so that the other one can
                                                                                                                                                                                ' be screened as p13ot.
                                                                                                                                                                                Dim p13at As Integer = myGlobalData.vPozicIgrok24(m13, 0)

                                                                                                                                                                                ' The p13 pair must not equal the p27, p24 or p14
                                                                                                                                                                                ' pair, each compared in either order. A match falls
                                                                                                                                                                                ' into the empty obstacle branch.
                                                                                                                                                                                If (p13a5 = p27a5) And (p13a6 = p27a6) Or (p13a5 = p27a6) And (p13a6 = p27a5) _
                                                                                                                                                                                Or (p13a5 = p24a5) And (p13a6 = p24a6) Or (p13a5 = p24a6) And (p13a6 = p24a5) _
                                                                                                                                                                                Or (p13a5 = p24a5) And (p13a6 = p24a6) Or (p13a5 = p24a6) And (p13a6 = p24a5) _
                                                                                                                                                                                Or (p13a5 = p14a5) And (p13a6 = p14a6) Or (p13a5 = p14a6) And (p13a6 = p14a5) _
                                                                                                                                                                                Or (p13a5 = p14a5) And (p13a6 = p14a6) Or (p13a5 = p14a6) And (p13a6 = p14a5) _
                                                                                                                                                                                Then
                                                                                                                                                                                    'будет преграда на 6-й клетке
                                                                                                                                                                                Else
                                                                                                                                                                                    ' The p13 pair must avoid both single cells, p15a5
                                                                                                                                                                                    ' and p11a5. Only p13 itself is screened here. Its
                                                                                                                                                                                    ' a2 and a4 cells are screened further down, once it
                                                                                                                                                                                    ' is known which of them is shared with p14.
                                                                                                                                                                                    If (p13a5 <> p15a5) And (p13a6 <> p15a5) _
                                                                                                                                                                                    And (p13a5 <> p11a5) And (p13a6 <> p11a5) _
                                                                                                                                                                                    And (myGlobalData.f2.fAdvantage_loss(p13) = False) Then

                                                                                                                                                                                        ' It has no initial value, so Visual Basic sets it
                                                                                                                                                                                        ' to 0. It is read only after vFlagD has become 1.
                                                                                                                                                                                        Dim p13ot As Integer
                                                                                                                                                                                        ' Declared with = 0, so vFlagD starts over for each
                                                                                                                                                                                        ' p13 row that passed the checks above.
                                                                                                                                                                                        Dim vFlagD As Integer = 0

                                                                                                                                                                                        ' p13at is p11a2 or p11a4 through the Case, so p13ot
                                                                                                                                                                                        ' becomes the other p11 cell. The first test wins if
                                                                                                                                                                                        ' the two are equal.
                                                                                                                                                                                        If (vFlagD = 0) Then
                                                                                                                                                                                            ' A key on p11a2 leaves p11a4 as the cell to screen.
                                                                                                                                                                                            If (p13at = p11a2) Then
                                                                                                                                                                                                p13ot = p11a4
                                                                                                                                                                                                vFlagD = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        ' Only rows keyed on p11a4 get here.
                                                                                                                                                                                        If (vFlagD = 0) Then
                                                                                                                                                                                            If (p13at = p11a4) Then
                                                                                                                                                                                                ' Example: p11a2 = 6, p11a4 = 19 and key 19. The
                                                                                                                                                                                                ' first test fails, and this one sets p13ot = 6.
                                                                                                                                                                                                p13ot = p11a2
                                                                                                                                                                                                vFlagD = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        ' Set for every row that passed the checks above,
                                                                                                                                                                                        ' since the Case fixed p13at to a p11 cell.
                                                                                                                                                                                        If (vFlagD = 1) Then
                                                                                                                                                                                            ' The p11 cell that the p13 row did not link through
                                                                                                                                                                                            ' must also pass fAdvantage_loss.
                                                                                                                                                                                            If (myGlobalData.f2.fAdvantage_loss(p13ot) = False) Then
                                                                                                                                                                                                ' These stay 0 unless one of the four tests matches.
                                                                                                                                                                                                ' They are read only under vFlagE = 1, so the 0 is
                                                                                                                                                                                                ' never screened.
                                                                                                                                                                                                Dim p13at1 As Integer
                                                                                                                                                                                                Dim p13at2 As Integer
                                                                                                                                                                                                ' Find which cell of p13 (a2 or a4) coincides with
                                                                                                                                                                                                ' one of the two p14 leftovers. The tests run in a
                                                                                                                                                                                                ' fixed order: a2 against ot1, a2 against ot2, a4
                                                                                                                                                                                                ' against ot1, then a4 against ot2, and the first
                                                                                                                                                                                                ' match wins. Example: p14ot1 = 10, p14ot2 = 20,
                                                                                                                                                                                                ' p13a2 = 20, p13a4 = 30. The second test matches,
                                                                                                                                                                                                ' so p13at1 = 10 and p13at2 = 30. If nothing
                                                                                                                                                                                                ' matches, vFlagE stays 0 and this p13 row is
                                                                                                                                                                                                ' dropped.
                                                                                                                                                                                                Dim vFlagE As Integer = 0
                                                                                                                                                                                                ' First overlap test: p13a2 against p14ot1.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    If (p13a2 = p14ot1) Then
                                                                                                                                                                                                        ' On a match, the p14 leftover that was not matched
                                                                                                                                                                                                        ' (p14ot2) and the p13 cell that was not matched
                                                                                                                                                                                                        ' (p13a4) become the two cells screened after the
                                                                                                                                                                                                        ' search.
                                                                                                                                                                                                        p13at1 = p14ot2
                                                                                                                                                                                                        p13at2 = p13a4
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    ' Second test: p13a2 against p14ot2. On a match the
                                                                                                                                                                                                    ' unmatched leftover is p14ot1, and the unmatched
                                                                                                                                                                                                    ' p13 cell is again p13a4.
                                                                                                                                                                                                    If (p13a2 = p14ot2) Then
                                                                                                                                                                                                        p13at1 = p14ot1
                                                                                                                                                                                                        p13at2 = p13a4
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' The p13a4 tests run only when p13a2 matched
                                                                                                                                                                                                ' neither p14 leftover. When both cells match, the
                                                                                                                                                                                                ' a2 result is kept.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    ' Third test: p13a4 against p14ot1. Now p13a2 is the
                                                                                                                                                                                                    ' unmatched p13 cell, and p14ot2 the unmatched
                                                                                                                                                                                                    ' leftover.
                                                                                                                                                                                                    If (p13a4 = p14ot1) Then
                                                                                                                                                                                                        p13at1 = p14ot2
                                                                                                                                                                                                        p13at2 = p13a2
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    ' Example: p14ot1 = 10, p14ot2 = 20, p13a2 = 7 and
                                                                                                                                                                                                    ' p13a4 = 20. The three earlier tests fail, and this
                                                                                                                                                                                                    ' one gives p13at1 = 10 and p13at2 = 7.
                                                                                                                                                                                                    If (p13a4 = p14ot2) Then
                                                                                                                                                                                                        p13at1 = p14ot1
                                                                                                                                                                                                        p13at2 = p13a2
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' Without an overlap between p13 and p14 there are
                                                                                                                                                                                                ' no leftover cells to screen, and the row is
                                                                                                                                                                                                ' dropped.
                                                                                                                                                                                                If (vFlagE = 1) Then
                                                                                                                                                                                                    ' Both cells left over after the p13/p14 overlap
                                                                                                                                                                                                    ' must pass fAdvantage_loss before the move itself
                                                                                                                                                                                                    ' is checked.
                                                                                                                                                                                                    If (myGlobalData.f2.fAdvantage_loss(p13at1) = False) _
                                                                                                                                                                                                    And (myGlobalData.f2.fAdvantage_loss(p13at2) = False) Then
                                                                                                                                                                                                        ' And binds tighter than Or in Visual Basic, so this
                                                                                                                                                                                                        ' reads as fCourseIsResolved_2(p20, n) And ((Igrok =
                                                                                                                                                                                                        ' "+" And not fCheck_DangerousCagesAtDagger(p20)) Or
                                                                                                                                                                                                        ' Igrok = "0"). With Igrok "+" the danger check on
                                                                                                                                                                                                        ' p20 must also come back False. With "0" it is not
                                                                                                                                                                                                        ' consulted at all. Any other Igrok value never
                                                                                                                                                                                                        ' accepts the move, however well the chain matched.
                                                                                                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(p20, n) = True _
                                                                                                                                                                                                        And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(p20) = False _
                                                                                                                                                                                                        Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                                                            ' vPozicIgrok is written only on success. A search
                                                                                                                                                                                                            ' that finds nothing leaves the value from an
                                                                                                                                                                                                            ' earlier call in place.
                                                                                                                                                                                                            myGlobalData.vPozicIgrok = p20
                                                                                                                                                                                                            ' Leaving here means the first combination met in
                                                                                                                                                                                                            ' loop order is the one taken. The order of rows in
                                                                                                                                                                                                            ' each table therefore decides which move wins, and
                                                                                                                                                                                                            ' no later candidate is looked at.
                                                                                                                                                                                                            vFlag3 = 1 : Exit Sub 'Любой из ходов
                                                                                                                                                                                                        End If
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                        End Select
                                                                                                                                                                    Next
                                                                                                                                                            End Select
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                        End Select
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                            End Select
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                            End Select
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
                End If
            Next
        End If

        ' Mirrors the n = 2 branch on the Protivnik tables, screening cells with
        ' fAdvantage_prize_4Z instead of fAdvantage_loss. It differs only in the final move
        ' check.
        If n = 1 Then
            'один из ходов — фигурой, противник — надежной, и находится в полностью освобожденном поле - это прорыв
            For k As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' Same column layout as the Igrok 20-table: column 2 is skipped.
                Dim p20 As Integer = myGlobalData.vPozicProtivnik20(k, 0)
                ' p20a2 is paired with p20 in fPosRoundPos and screened by fAdvantage_prize_4Z. In
                ' this branch p20 only starts the chain: the cell stored at the end is p24, taken
                ' from the first 24-row.
                Dim p20a2 As Integer = myGlobalData.vPozicProtivnik20(k, 1)
                ' Columns 3 to 5 are read as in the Igrok branch, so the Protivnik 20-table needs
                ' a second dimension that reaches index 5.
                Dim p20a4 As Integer = myGlobalData.vPozicProtivnik20(k, 3)
                Dim p20a5 As Integer = myGlobalData.vPozicProtivnik20(k, 4)
                Dim p20a6 As Integer = myGlobalData.vPozicProtivnik20(k, 5)
                ' Both calls run on every row, because And does not short-circuit.
                If (myGlobalData.f2.fPosRoundPos(p20, p20a2) = True) And (myGlobalData.f2.fAdvantage_prize_4Z(p20a2) = False) Then
                    ' Each 20-row that passes starts a full scan of the Protivnik 27-table from
                    ' row 0. The bound is read once when the loop starts, and a count of 0 skips
                    ' the scan, so the k loop moves on.
                    For m As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        ' Column 0 is read once per row. Rows not keyed on p20 fall out of the
                        ' Select, which has no Case Else.
                        Select Case myGlobalData.vPozicProtivnik27(m, 0)
                            ' Example: p20 = 14 admits only 27-rows whose column 0 is 14.
                            Case p20
                                Dim p27 As Integer = myGlobalData.vPozicProtivnik27(m, 0)
                                ' p27a2 and p27a4 are the two keys for the first 15-row. vFlagA
                                ' tests p27a2 first.
                                Dim p27a2 As Integer = myGlobalData.vPozicProtivnik27(m, 1)
                                Dim p27a4 As Integer = myGlobalData.vPozicProtivnik27(m, 2)
                                ' The p27 pair, from columns 3 and 4, is the first pair that every
                                ' later link is measured against.
                                Dim p27a5 As Integer = myGlobalData.vPozicProtivnik27(m, 3)
                                Dim p27a6 As Integer = myGlobalData.vPozicProtivnik27(m, 4)

                                ' Always enters its body. The arm adds nesting but no condition.
                                Select Case True
                                    Case True
                                        ' The first Protivnik 15-row is keyed on p27a2 or
                                        ' p27a4, as in the n = 2 branch.
                                        For q15 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            ' The Protivnik 15-table is scanned from row 0 for
                                            ' every matched 27-row, so a row can be reached again
                                            ' under another path.
                                            Select Case myGlobalData.vPozicProtivnik15(q15, 0)
                                                ' Example: p27a2 = 9 and p27a4 = 17 admit 15-rows
                                                ' keyed on 9 or 17.
                                                Case p27a2, p27a4
                                                    Dim p15 As Integer = myGlobalData.vPozicProtivnik15(q15, 0)
                                                    ' p15a2 and p15a4 become the keys for the first
                                                    ' 24-row lookup.
                                                    Dim p15a2 As Integer = myGlobalData.vPozicProtivnik15(q15, 1)
                                                    Dim p15a4 As Integer = myGlobalData.vPozicProtivnik15(q15, 2)
                                                    ' Columns 6 and 7 are screened by
                                                    ' fAdvantage_prize_4Z below, so the table's second
                                                    ' dimension must reach index 7.
                                                    Dim p15a6 As Integer = myGlobalData.vPozicProtivnik15(q15, 6)
                                                    Dim p15a7 As Integer = myGlobalData.vPozicProtivnik15(q15, 7)
                                                    ' p15a5, from column 3, is the single cell that
                                                    ' later pairs must keep off. p11a5 may not equal it
                                                    ' either.
                                                    Dim p15a5 As Integer = myGlobalData.vPozicProtivnik15(q15, 3)

                                                    ' p15a5 must stay off the p27 pair, and the column 6
                                                    ' and 7 cells must pass fAdvantage_prize_4Z.
                                                    If (p15a5 <> p27a5) And (p15a5 <> p27a6) _
                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p15a6) = False) _
                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p15a7) = False) Then

                                                        ' Reset to 0 for each 15-row. One of the two tests
                                                        ' below sets it to 1, since the Case put the key on
                                                        ' p27a2 or p27a4.
                                                        Dim vFlagA As Integer = 0
                                                        If (vFlagA = 0) Then
                                                            ' The key on p27a2 is tested first, so if p27a2
                                                            ' equals p27a4 this test takes the row.
                                                            If (p15 = p27a2) Then
                                                                Dim p15at As Integer = p27a4
                                                                vFlagA = 1
                                                            End If
                                                        End If
                                                        ' Reached only for a row keyed on p27a4.
                                                        If (vFlagA = 0) Then
                                                            If (p15 = p27a4) Then
                                                                Dim p15at As Integer = p27a2
                                                                vFlagA = 1
                                                            End If
                                                        End If

                                                        ' True for every row that passed the p15 checks,
                                                        ' because the Case forced its key onto one of the
                                                        ' two p27 cells.
                                                        If (vFlagA = 1) Then
                                                            'Выбран юнит15. Он в свободном поле.
                                                            Select Case True
                                                                ' Always matches, so the first Protivnik 24-table
                                                                ' scan runs for every accepted 15-row.
                                                                Case True
                                                                    ' Keyed on p15a2 or p15a4. One of the two flag tests
                                                                    ' below will match.
                                                                    For m24 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                        ' Column 0 of the 24-row is its key. Rows keyed on
                                                                        ' neither p15 cell are passed over without effect.
                                                                        Select Case myGlobalData.vPozicProtivnik24(m24, 0)
                                                                            ' Example: p15a2 = 22 and p15a4 = 30 admit 24-rows
                                                                            ' keyed on 22 or 30.
                                                                            Case p15a2, p15a4
                                                                                ' The piece cell is in column 1, the key in column
                                                                                ' 0, and the pair in columns 2 and 3, as in the
                                                                                ' Igrok 24-table.
                                                                                Dim p24 As Integer = myGlobalData.vPozicProtivnik24(m24, 1)
                                                                                ' p24a2 and p24a4, from columns 4 and 5, are the
                                                                                ' cells screened by fAdvantage_prize_4Z below.
                                                                                Dim p24a2 As Integer = myGlobalData.vPozicProtivnik24(m24, 4)
                                                                                Dim p24a4 As Integer = myGlobalData.vPozicProtivnik24(m24, 5)
                                                                                ' p24a5 and p24a6 form the p24 pair. It is later
                                                                                ' compared with p11a5 and with the p14 and p13
                                                                                ' pairs.
                                                                                Dim p24a5 As Integer = myGlobalData.vPozicProtivnik24(m24, 2)
                                                                                Dim p24a6 As Integer = myGlobalData.vPozicProtivnik24(m24, 3)
                                                                                ' p24at, the key, tells through vFlagB which p15
                                                                                ' cell this row hung from.
                                                                                Dim p24at As Integer = myGlobalData.vPozicProtivnik24(m24, 0)

                                                                                ' Unordered pair comparison: And binds before Or.
                                                                                If (p24a5 = p27a5) And (p24a6 = p27a6) Or (p24a5 = p27a6) And (p24a6 = p27a5) Then
                                                                                    'будет преграда на 6-й клетке
                                                                                Else
                                                                                    ' The p24 pair must avoid p15a5, and its a2/a4 cells
                                                                                    ' must pass fAdvantage_prize_4Z.
                                                                                    If (p24a5 <> p15a5) And (p24a6 <> p15a5) _
                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p24a2) = False) _
                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p24a4) = False) Then

                                                                                        ' Reset to 0 for each 24-row that passed its
                                                                                        ' screens.
                                                                                        Dim vFlagB As Integer = 0

                                                                                        If (vFlagB = 0) Then
                                                                                            ' The key on p15a2 is tested first. A match here
                                                                                            ' skips the p15a4 test.
                                                                                            If (p24at = p15a2) Then
                                                                                                Dim p24ot As Integer = p15a4
                                                                                                vFlagB = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Reached only for rows keyed on p15a4.
                                                                                        If (vFlagB = 0) Then
                                                                                            If (p24at = p15a4) Then
                                                                                                Dim p24ot As Integer = p15a2
                                                                                                vFlagB = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' True for every row that got this far, because the
                                                                                        ' key is one of the two p15 cells.
                                                                                        If (vFlagB = 1) Then
                                                                                            ' Always enters its body.
                                                                                            Select Case True
                                                                                                Case True
                                                                                                    ' Keyed on p24, the piece cell of the first 24-row.
                                                                                                    ' That cell is also the one stored if the chain
                                                                                                    ' succeeds.
                                                                                                    For m1 As Integer = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                                                        ' Compared with one value, p24, so only 12-rows
                                                                                                        ' keyed on the first 24-row's piece cell are taken.
                                                                                                        ' The same p24 is what gets stored if the chain
                                                                                                        ' completes.
                                                                                                        Select Case myGlobalData.vPozicProtivnik12(m1, 0)
                                                                                                            ' Example: p24 = 40 admits 12-rows whose column 0 is
                                                                                                            ' 40.
                                                                                                            Case p24
                                                                                                                Dim p12 As Integer = myGlobalData.vPozicProtivnik12(m1, 0)
                                                                                                                ' p12a2, p12a4 and p12a5 are the three keys allowed
                                                                                                                ' for the third 24-row. The two it does not use
                                                                                                                ' become the p14 leftovers.
                                                                                                                Dim p12a2 As Integer = myGlobalData.vPozicProtivnik12(m1, 1)
                                                                                                                Dim p12a4 As Integer = myGlobalData.vPozicProtivnik12(m1, 2)
                                                                                                                Dim p12a5 As Integer = myGlobalData.vPozicProtivnik12(m1, 3)
                                                                                                                ' p12a6 and p12a7, from columns 4 and 5, are the
                                                                                                                ' cells screened by fAdvantage_prize_4Z below.
                                                                                                                Dim p12a6 As Integer = myGlobalData.vPozicProtivnik12(m1, 4)
                                                                                                                Dim p12a7 As Integer = myGlobalData.vPozicProtivnik12(m1, 5)

                                                                                                                ' Columns 1 to 3 are used as keys for the next
                                                                                                                ' 24-row, not screened here.
                                                                                                                If (myGlobalData.f2.fAdvantage_prize_4Z(p12a6) = False) _
                                                                                                                And (myGlobalData.f2.fAdvantage_prize_4Z(p12a7) = False) Then

                                                                                                                    ' A second pass over the Protivnik 15-table, keyed
                                                                                                                    ' on p12.
                                                                                                                    For m11 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                                        ' Column 0 is compared with p12, which equals p24 by
                                                                                                                        ' the 12-table Case.
                                                                                                                        Select Case myGlobalData.vPozicProtivnik15(m11, 0)
                                                                                                                            ' The row chosen as p15 cannot be taken again here:
                                                                                                                            ' its column 3 would equal p15a5, and the test below
                                                                                                                            ' would reject it.
                                                                                                                            Case p12
                                                                                                                                Dim p11 As Integer = myGlobalData.vPozicProtivnik15(m11, 0)
                                                                                                                                ' p11a2 and p11a4 are the keys for the fourth
                                                                                                                                ' 24-row. The one it does not use becomes p13ot.
                                                                                                                                Dim p11a2 As Integer = myGlobalData.vPozicProtivnik15(m11, 1)
                                                                                                                                Dim p11a4 As Integer = myGlobalData.vPozicProtivnik15(m11, 2)
                                                                                                                                ' Columns 6 and 7 are screened by
                                                                                                                                ' fAdvantage_prize_4Z, as for p15.
                                                                                                                                Dim p11a6 As Integer = myGlobalData.vPozicProtivnik15(m11, 6)
                                                                                                                                Dim p11a7 As Integer = myGlobalData.vPozicProtivnik15(m11, 7)
                                                                                                                                ' p11a5 is the second single cell that the p14 and
                                                                                                                                ' p13 pairs must keep off.
                                                                                                                                Dim p11a5 As Integer = myGlobalData.vPozicProtivnik15(m11, 3)

                                                                                                                                ' p11a5 must differ from every cell already used:
                                                                                                                                ' the p27 pair, p15a5 and the p24 pair.
                                                                                                                                If (p11a5 <> p27a5) And (p11a5 <> p27a6) _
                                                                                                                                And (p11a5 <> p15a5) _
                                                                                                                                And (p11a5 <> p24a5) And (p11a5 <> p24a6) _
                                                                                                                                And (myGlobalData.f2.fAdvantage_prize_4Z(p11a6) = False) _
                                                                                                                                And (myGlobalData.f2.fAdvantage_prize_4Z(p11a7) = False) Then

                                                                                                                                    ' Keyed on any of p12a2, p12a4 or p12a5. vFlagC
                                                                                                                                    ' below always finds which one.
                                                                                                                                    For m12 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                                        ' The 24-table is scanned again from row 0. The row
                                                                                                                                        ' chosen as p24 may reappear, but its pair then
                                                                                                                                        ' equals the p24 pair, and the obstacle test drops
                                                                                                                                        ' it.
                                                                                                                                        Select Case myGlobalData.vPozicProtivnik24(m12, 0)
                                                                                                                                            ' Example: p12a2 = 3, p12a4 = 4 and p12a5 = 11 admit
                                                                                                                                            ' 24-rows keyed on 3, 4 or 11.
                                                                                                                                            Case p12a2, p12a4, p12a5
                                                                                                                                                Dim p14 As Integer = myGlobalData.vPozicProtivnik24(m12, 1)
                                                                                                                                                ' p14a2 and p14a4 are screened by
                                                                                                                                                ' fAdvantage_prize_4Z together with p14 itself.
                                                                                                                                                Dim p14a2 As Integer = myGlobalData.vPozicProtivnik24(m12, 4)
                                                                                                                                                Dim p14a4 As Integer = myGlobalData.vPozicProtivnik24(m12, 5)
                                                                                                                                                ' p14a5 and p14a6 form the p14 pair. The p13 pair
                                                                                                                                                ' found later may not equal it in either order.
                                                                                                                                                Dim p14a5 As Integer = myGlobalData.vPozicProtivnik24(m12, 2)
                                                                                                                                                Dim p14a6 As Integer = myGlobalData.vPozicProtivnik24(m12, 3)
                                                                                                                                                ' p14at decides which two p12 cells become p14ot1
                                                                                                                                                ' and p14ot2.
                                                                                                                                                Dim p14at As Integer = myGlobalData.vPozicProtivnik24(m12, 0)

                                                                                                                                                ' The p14 pair must not equal the p27 or p24 pair,
                                                                                                                                                ' in either order.
                                                                                                                                                If (p14a5 = p27a5) And (p14a6 = p27a6) Or (p14a5 = p27a6) And (p14a6 = p27a5) _
                                                                                                                                                Or (p14a5 = p24a5) And (p14a6 = p24a6) Or (p14a5 = p24a6) And (p14a6 = p24a5) _
                                                                                                                                                Or (p14a5 = p24a5) And (p14a6 = p24a6) Or (p14a5 = p24a6) And (p14a6 = p24a5) Then
                                                                                                                                                    'будет преграда на 6-й клетке
                                                                                                                                                Else
                                                                                                                                                    ' The p14 pair must avoid p15a5 and p11a5. p14 and
                                                                                                                                                    ' its a2/a4 cells must pass fAdvantage_prize_4Z.
                                                                                                                                                    If (p14a5 <> p15a5) And (p14a6 <> p15a5) _
                                                                                                                                                    And (p14a5 <> p11a5) And (p14a6 <> p11a5) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p14) = False) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p14a2) = False) _
                                                                                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p14a4) = False) Then

                                                                                                                                                        Dim p14ot1 As Integer
                                                                                                                                                        Dim p14ot2 As Integer
                                                                                                                                                        ' Reset for each p14 row that passed its screens.
                                                                                                                                                        ' The three tests below set it to 1 for a key on
                                                                                                                                                        ' p12a2, p12a4 or p12a5, and the earliest matching
                                                                                                                                                        ' test wins.
                                                                                                                                                        Dim vFlagC As Integer = 0

                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            ' A key on p12a2 leaves p12a4 and p12a5.
                                                                                                                                                            If (p14at = p12a2) Then
                                                                                                                                                                p14ot1 = p12a4
                                                                                                                                                                p14ot2 = p12a5
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' Reached only when the key was not p12a2. Example:
                                                                                                                                                        ' p12a2 = 3, p12a4 = 4, p12a5 = 11 and key 4 give
                                                                                                                                                        ' p14ot1 = 3 and p14ot2 = 11.
                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            If (p14at = p12a4) Then
                                                                                                                                                                p14ot1 = p12a2
                                                                                                                                                                p14ot2 = p12a5
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If
                                                                                                                                                        ' A key on p12a5 leaves p12a2 and p12a4. With the
                                                                                                                                                        ' cells above and key 11, this gives p14ot1 = 3 and
                                                                                                                                                        ' p14ot2 = 4.
                                                                                                                                                        If (vFlagC = 0) Then
                                                                                                                                                            If (p14at = p12a5) Then
                                                                                                                                                                p14ot1 = p12a2
                                                                                                                                                                p14ot2 = p12a4
                                                                                                                                                                vFlagC = 1
                                                                                                                                                            End If
                                                                                                                                                        End If

                                                                                                                                                        ' True for every row that reached here, since the
                                                                                                                                                        ' key is one of the three p12 cells.
                                                                                                                                                        If (vFlagC = 1) Then
                                                                                                                                                            ' Always enters its body.
                                                                                                                                                            Select Case True
                                                                                                                                                                Case True
                                                                                                                                                                    ' Keyed on p11a2 or p11a4, so vFlagD below is always
                                                                                                                                                                    ' set.
                                                                                                                                                                    For m13 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                                                                        ' The fourth scan of the Protivnik 24-table starts
                                                                                                                                                                        ' at row 0 and compares each key with the two p11
                                                                                                                                                                        ' cells.
                                                                                                                                                                        Select Case myGlobalData.vPozicProtivnik24(m13, 0)
                                                                                                                                                                            ' Example: p11a2 = 6 and p11a4 = 19 admit 24-rows
                                                                                                                                                                            ' keyed on 6 or 19.
                                                                                                                                                                            Case p11a2, p11a4
                                                                                                                                                                                Dim p13 As Integer = myGlobalData.vPozicProtivnik24(m13, 1)
                                                                                                                                                                                ' p13a2 and p13a4 are compared with the p14
                                                                                                                                                                                ' leftovers in the vFlagE search. At least one of
                                                                                                                                                                                ' them must match for this row to go on.
                                                                                                                                                                                Dim p13a2 As Integer = myGlobalData.vPozicProtivnik24(m13, 4)
                                                                                                                                                                                Dim p13a4 As Integer = myGlobalData.vPozicProtivnik24(m13, 5)
                                                                                                                                                                                ' p13a5 and p13a6 form the p13 pair, checked against
                                                                                                                                                                                ' the three earlier pairs.
                                                                                                                                                                                Dim p13a5 As Integer = myGlobalData.vPozicProtivnik24(m13, 2)
                                                                                                                                                                                Dim p13a6 As Integer = myGlobalData.vPozicProtivnik24(m13, 3)
                                                                                                                                                                                ' p13at selects which p11 cell becomes p13ot.
                                                                                                                                                                                Dim p13at As Integer = myGlobalData.vPozicProtivnik24(m13, 0)

                                                                                                                                                                                ' The p13 pair is compared against the p27, p24 and
                                                                                                                                                                                ' p14 pairs, each in either order.
                                                                                                                                                                                If (p13a5 = p27a5) And (p13a6 = p27a6) Or (p13a5 = p27a6) And (p13a6 = p27a5) _
                                                                                                                                                                                Or (p13a5 = p24a5) And (p13a6 = p24a6) Or (p13a5 = p24a6) And (p13a6 = p24a5) _
                                                                                                                                                                                Or (p13a5 = p24a5) And (p13a6 = p24a6) Or (p13a5 = p24a6) And (p13a6 = p24a5) _
                                                                                                                                                                                Or (p13a5 = p14a5) And (p13a6 = p14a6) Or (p13a5 = p14a6) And (p13a6 = p14a5) _
                                                                                                                                                                                Or (p13a5 = p14a5) And (p13a6 = p14a6) Or (p13a5 = p14a6) And (p13a6 = p14a5) _
                                                                                                                                                                                Then
                                                                                                                                                                                    'будет преграда на 6-й клетке
                                                                                                                                                                                Else
                                                                                                                                                                                    ' Only p13 is screened here. Its a2/a4 cells are
                                                                                                                                                                                    ' checked after the overlap with p14 is known.
                                                                                                                                                                                    If (p13a5 <> p15a5) And (p13a6 <> p15a5) _
                                                                                                                                                                                    And (p13a5 <> p11a5) And (p13a6 <> p11a5) _
                                                                                                                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p13) = False) Then

                                                                                                                                                                                        Dim p13ot As Integer
                                                                                                                                                                                        ' Reset to 0 for each p13 row that passed the checks
                                                                                                                                                                                        ' above.
                                                                                                                                                                                        Dim vFlagD As Integer = 0

                                                                                                                                                                                        If (vFlagD = 0) Then
                                                                                                                                                                                            ' A key on p11a2 leaves p11a4 as p13ot.
                                                                                                                                                                                            If (p13at = p11a2) Then
                                                                                                                                                                                                p13ot = p11a4
                                                                                                                                                                                                vFlagD = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                        If (vFlagD = 0) Then
                                                                                                                                                                                            ' A key on p11a4 leaves p11a2. Example: p11a2 = 6,
                                                                                                                                                                                            ' p11a4 = 19 and key 19 give p13ot = 6.
                                                                                                                                                                                            If (p13at = p11a4) Then
                                                                                                                                                                                                p13ot = p11a2
                                                                                                                                                                                                vFlagD = 1
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If

                                                                                                                                                                                        ' Set for every row that got this far, since the
                                                                                                                                                                                        ' Case fixed the key to one of the p11 cells.
                                                                                                                                                                                        If (vFlagD = 1) Then
                                                                                                                                                                                            ' The p11 cell not used as the key of the p13 row
                                                                                                                                                                                            ' must pass fAdvantage_prize_4Z.
                                                                                                                                                                                            If (myGlobalData.f2.fAdvantage_prize_4Z(p13ot) = False) Then
                                                                                                                                                                                                Dim p13at1 As Integer
                                                                                                                                                                                                Dim p13at2 As Integer
                                                                                                                                                                                                ' Same search as vFlagE in the n = 2 branch: the
                                                                                                                                                                                                ' first of the four overlap tests wins. Without an
                                                                                                                                                                                                ' overlap the row is dropped.
                                                                                                                                                                                                Dim vFlagE As Integer = 0
                                                                                                                                                                                                ' First of four tests: p13a2 against p14ot1. A match
                                                                                                                                                                                                ' gives p13at1 = p14ot2 and p13at2 = p13a4.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    If (p13a2 = p14ot1) Then
                                                                                                                                                                                                        p13at1 = p14ot2
                                                                                                                                                                                                        p13at2 = p13a4
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                                ' p13a2 against p14ot2. A match leaves p14ot1 and
                                                                                                                                                                                                ' p13a4 to be screened.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    If (p13a2 = p14ot2) Then
                                                                                                                                                                                                        p13at1 = p14ot1
                                                                                                                                                                                                        p13at2 = p13a4
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' p13a4 against p14ot1. This runs only when p13a2
                                                                                                                                                                                                ' matched neither leftover.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    If (p13a4 = p14ot1) Then
                                                                                                                                                                                                        p13at1 = p14ot2
                                                                                                                                                                                                        p13at2 = p13a2
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                                ' Example: p14ot1 = 10, p14ot2 = 20, p13a2 = 7 and
                                                                                                                                                                                                ' p13a4 = 20 give p13at1 = 10 and p13at2 = 7.
                                                                                                                                                                                                If (vFlagE = 0) Then
                                                                                                                                                                                                    If (p13a4 = p14ot2) Then
                                                                                                                                                                                                        p13at1 = p14ot1
                                                                                                                                                                                                        p13at2 = p13a2
                                                                                                                                                                                                        vFlagE = 1
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If

                                                                                                                                                                                                ' Only rows whose p13 and p14 cells overlap reach
                                                                                                                                                                                                ' the final checks.
                                                                                                                                                                                                If (vFlagE = 1) Then
                                                                                                                                                                                                    ' Both calls run, because And does not
                                                                                                                                                                                                    ' short-circuit. A True from either rejects this p13
                                                                                                                                                                                                    ' row, and the m13 loop moves on to the next 24-row.
                                                                                                                                                                                                    If (myGlobalData.f2.fAdvantage_prize_4Z(p13at1) = False) _
                                                                                                                                                                                                    And (myGlobalData.f2.fAdvantage_prize_4Z(p13at2) = False) Then
                                                                                                                                                                                                        ' Here the cell passed to fCourseIsResolved_2 and
                                                                                                                                                                                                        ' fCheck_DangerousCagesAtDagger is p24, the piece
                                                                                                                                                                                                        ' cell of the first 24-table row, not p20. It must
                                                                                                                                                                                                        ' be resolved both for n and for 2. The Igrok rule
                                                                                                                                                                                                        ' works as in the n = 2 branch: "+" also needs the
                                                                                                                                                                                                        ' danger check to be False, "0" skips it, and any
                                                                                                                                                                                                        ' other value rejects.
                                                                                                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(p24, n) = True _
                                                                                                                                                                                                        And myGlobalData.f2.fCourseIsResolved_2(p24, 2) = True _
                                                                                                                                                                                                        And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(p24) = False _
                                                                                                                                                                                                        Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                                                            ' The result goes into vPozicIgrok in this branch as
                                                                                                                                                                                                            ' well, so both branches report through the same
                                                                                                                                                                                                            ' field.
                                                                                                                                                                                                            myGlobalData.vPozicIgrok = p24
                                                                                                                                                                                                            ' The first match in loop order is taken, and the
                                                                                                                                                                                                            ' rest of the Protivnik tables are not searched.
                                                                                                                                                                                                            vFlag3 = 1 : Exit Sub 'Любой из ходов
                                                                                                                                                                                                        End If
                                                                                                                                                                                                    End If
                                                                                                                                                                                                End If
                                                                                                                                                                                            End If
                                                                                                                                                                                        End If
                                                                                                                                                                                    End If
                                                                                                                                                                                End If
                                                                                                                                                                        End Select
                                                                                                                                                                    Next
                                                                                                                                                            End Select
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                        End Select
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                            End Select
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next
                                                            End Select
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
End Class

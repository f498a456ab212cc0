Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a chain of linked positions for one side: n = 2 searches the player tables and
    ''' n = 1 the opponent tables. Any other value of n does nothing. Only the first chain found
    ''' counts. It stores the last position of that chain in vPozicIgrok, sets vFlag3 to 1 and
    ''' returns at once. If no chain qualifies, neither value is touched. Worst-case cost is the
    ''' product of the row counts over six nested loops, N13 * N20 * N20 * N15 * N13 * N24. With 10
    ''' rows in each table that is up to 1,000,000 innermost passes, so large tables make this slow.
    ''' </summary>
    Private Sub fCombo80(ByVal n As Integer)

        ' Each vRest group holds the positions still left after a step removes the one it just
        ' matched. Four positions give three in vRest1x, then two in vRest2x, then one in vRest31.
        ' The second branch does the same with vRest4x, vRest5x and vRest6x.
        Dim vRest11 As Integer, vRest12 As Integer, vRest13 As Integer
        ' vRest21 and vRest22 are the two first-group positions left after the second link, and
        ' vRest31 is the single one left after the third. Each is written only inside its own vSel
        ' step. A value can survive from an earlier row, but every Case test below reads only
        ' values that the current path through the loops has just written.
        Dim vRest21 As Integer, vRest22 As Integer, vRest31 As Integer
        ' vRest41, vRest42 and vRest43 are the three positions of the second table-13 group other
        ' than vPoz20Card1. The second branch of the chain mirrors the first. Table 24 takes one
        ' of these three, which leaves vRest51 and vRest52.
        Dim vRest41 As Integer, vRest42 As Integer, vRest43 As Integer
        Dim vRest51 As Integer, vRest52 As Integer
        ' vRest61 and vRest62 come from the tie-back with the table-15 row. vRest61 is the one
        ' position of the second group that is still unmatched, and vRest62 is the table-15 column
        ' that did not match. Both must pass a gate before a chain is accepted.
        Dim vRest61 As Integer, vRest62 As Integer

        ' Each vSel flag is reset to 0 before its step and set to 1 by the first test that
        ' matches. Later tests in the same step are then skipped, so exactly one position is
        ' removed even if a value appears twice in a group.
        Dim vSel1 As Integer, vSel2 As Integer, vSel3 As Integer
        ' vSel4, vSel5 and vSel6 follow the same first-match-wins rule for the second group, the
        ' table-24 step and the tie-back step. Each is cleared just before its own step, so a 1
        ' left from an earlier candidate row never skips the tests for the current one.
        Dim vSel4 As Integer, vSel5 As Integer, vSel6 As Integer
        ' n1 walks table 13 and n2 and n3 walk table 20 for the first and second links. n4 walks
        ' table 15, n5 walks table 13 a second time and n6 walks table 24. Each loop sits inside
        ' the one before it, so an inner counter restarts at 0 for every row that the outer loop
        ' accepts.
        Dim n1 As Integer, n2 As Integer, n3 As Integer
        Dim n4 As Integer, n5 As Integer, n6 As Integer
        ' vPoz is reused at every nesting level and is overwritten as soon as an inner loop
        ' starts. Each step compares against vPoz before it enters the next loop. Anything that
        ' needs a value from an outer level keeps its own copy, for example vPoz20Card1.
        Dim vPoz As Integer
        ' vPoz13 and the three Mast values are the four positions of the current table-13 row, and
        ' vPoz13Pair and vPoz13DPair are its two gate values. They are set once per n1 row and
        ' stay fixed while all inner loops run, because no inner loop assigns to them.
        Dim vPoz13 As Integer, vPoz13Mast As Integer, vPoz13Mast1 As Integer, vPoz13Mast2 As Integer
        Dim vPoz13Pair As Integer, vPoz13DPair As Integer
        ' These hold columns 0, 1, 3, 4 and 5 of the table-20 row taken as the first link.
        ' vPoz20Col is its gate value, and vPoz20Card1 is read again much deeper, in the second
        ' pass over table 13.
        Dim vPoz20Card1 As Integer, vPoz20Col As Integer, vPoz20Mast As Integer, vPoz20Mast1 As Integer, vPoz20Mast2 As Integer
        ' These hold the same five columns of the table-20 row taken as the second link, and
        ' vPoz20Col1 is its gate value. Because these names differ from the first-link names, the
        ' second pass cannot overwrite vPoz20Card1.
        Dim vPoz20Card3 As Integer, vPoz20Col1 As Integer, vPoz20Mast3 As Integer, vPoz20Mast31 As Integer, vPoz20Mast32 As Integer
        ' These hold the table-15 row of the third link. vPoz15Col41 and vPoz15Three41 (columns 1
        ' and 2) must survive three loops deeper, into the tie-back step inside the n6 loop.
        ' Nothing between here and there writes them.
        Dim vPoz15Card41 As Integer, vPoz15Col41 As Integer, vPoz15Three41 As Integer
        Dim vPoz15Rez141 As Integer, vPoz15Rez241 As Integer, vPoz15Pair41 As Integer
        ' These hold positions 3, 4 and 5 of the table-13 row in the second pass. Column 0 of that
        ' row goes into the shared vPoz, not into a variable of its own.
        Dim vPoz5Mast As Integer, vPoz5Mast1 As Integer, vPoz5Mast2 As Integer
        ' These repeat columns 0, 3, 4, 5, 8 and 9 of the second-pass table-13 row. vPoz13Pair5
        ' and vPoz13Two55 are that row's gate values.
        Dim vPoz13Card5 As Integer, vPoz13Col5 As Integer, vPoz13Mast51 As Integer, vPoz13Mast52 As Integer
        Dim vPoz13Pair5 As Integer, vPoz13Two55 As Integer
        ' These hold the table-24 row. vT24Card16, vT24Col16 and vT24Mastt16 hold columns 1, 4 and
        ' 5, which are the gate values. vT24Rez16 holds column 0, the same value as vPoz at that
        ' point.
        Dim vT24Card16 As Integer, vT24Col16 As Integer, vT24Mastt16 As Integer
        Dim vT24Mast216 As Integer, vT24Mast226 As Integer, vT24Rez16 As Integer


        ' n = 2 runs the player search and n = 1 runs the opponent search. The two branches match
        ' step for step and differ only in the tables they read and the check function they call.
        If (n = 2) Then
            ' This is a string comparison against "0". When Igrok holds anything else, the player
            ' search is skipped entirely.
            If (Igrok = "0") Then
                ' Rows 0 to vNumPozicIgrok13 - 1 are scanned, so a count of 0 skips the search.
                ' The table must have at least that many rows and columns up to index 9, or the
                ' reads below go out of range.
                For n1 = 0 To (vNumPozicIgrok13 - 1)
                    ' In table 13, columns 0, 3, 4 and 5 form a group of four linked positions,
                    ' and columns 8 and 9 are gate values for the same row.
                    vPoz13 = vPozicIgrok13(n1, 0)
                    ' Only columns 0, 3, 4, 5, 8 and 9 of table 13 are read anywhere in this
                    ' method. Columns 1, 2, 6 and 7 play no part in the search.
                    vPoz13Mast = vPozicIgrok13(n1, 3)
                    vPoz13Mast1 = vPozicIgrok13(n1, 4)
                    vPoz13Mast2 = vPozicIgrok13(n1, 5)

                    ' If either gate value gives True, the row is dropped and n1 moves on. None of
                    ' the inner loops, up to N20 * N20 * N15 * N13 * N24 passes, then run for this
                    ' row, so early gates are what keep the search affordable.
                    vPoz13Pair = vPozicIgrok13(n1, 8)
                    vPoz13DPair = vPozicIgrok13(n1, 9)

                    ' Not binds tighter than And, so both values must give False. And does not
                    ' short-circuit, so f2.fAdvantage_loss is called for both values even when the
                    ' first result already rules the row out.
                    If (Not f2.fAdvantage_loss(vPoz13Pair) And Not f2.fAdvantage_loss(vPoz13DPair)) Then
                        ' First link: find a table-20 row whose column 0 is one of the four
                        ' positions of the current table-13 row. Table 20 needs columns up to
                        ' index 5.
                        For n2 = 0 To (vNumPozicIgrok20 - 1)
                            ' A worked chain runs through the comments below. The table-13 row
                            ' holds 5 in column 0 and 18, 22 and 40 in columns 3 to 5, and the
                            ' table-20 rows have 3 and then 18 in column 0. Row 0 (3) fails the
                            ' Case and row 1 (18) matches, so 18 becomes the first link.
                            vPoz = vPozicIgrok20(n2, 0)
                            ' A Case list with several values matches when vPoz equals any one of
                            ' them.
                            Select Case vPoz
                                ' When vPoz matches none of the four positions, the Case body is
                                ' skipped and nothing is written. The variables of the last
                                ' accepted row keep their old values, and no later step reads them
                                ' until a new match overwrites them.
                                Case vPoz13, vPoz13Mast, vPoz13Mast1, vPoz13Mast2
                                    ' vPoz20Card1 keeps this first link for the later pass over
                                    ' table 13. The second pass over table 20 writes vPoz20Card3
                                    ' instead, so this value survives it.
                                    vPoz20Card1 = vPozicIgrok20(n2, 0)
                                    ' vPoz20Card1 equals vPoz at this point. It needs a copy of
                                    ' its own because vPoz is overwritten as soon as the n3 loop
                                    ' starts.
                                    vPoz20Col = vPozicIgrok20(n2, 1)
                                    vPoz20Mast = vPozicIgrok20(n2, 3)
                                    vPoz20Mast1 = vPozicIgrok20(n2, 4)
                                    vPoz20Mast2 = vPozicIgrok20(n2, 5)

                                    ' Column 1 of the matched table-20 row is the gate for this
                                    ' link.
                                    If Not f2.fAdvantage_loss(vPoz20Col) Then

                                        ' This removes the matched position from the four and
                                        ' keeps the other three. Example: the row holds 7, 12, 30
                                        ' and 41 and vPoz is 30, so vRest11..13 become 7, 12 and
                                        ' 41. The order of the tests matters only when two of the
                                        ' four are equal; the first equal one is removed and the
                                        ' duplicate stays.
                                        vSel1 = 0
                                        ' In the worked chain vPoz is 18, which is vPoz13Mast. The
                                        ' first test fails and the second one sets vRest11,
                                        ' vRest12 and vRest13 to 5, 22 and 40, the three positions
                                        ' the first link did not use.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13) Then
                                                vRest11 = vPoz13Mast
                                                vRest12 = vPoz13Mast1
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' This test is reached only when vPoz differed from
                                        ' vPoz13. Its branch drops vPoz13Mast and keeps column 0
                                        ' together with the other two Mast columns.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast1
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' This test is reached only when neither of the first two
                                        ' matched. It drops vPoz13Mast1 and keeps the other three
                                        ' in their column order.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast1) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' This is the last test. The Case match guarantees that
                                        ' vPoz equals at least one of the four, so this test
                                        ' always succeeds if control gets this far.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast2) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast
                                                vRest13 = vPoz13Mast1
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' The Case match above ensures that one of the four tests
                                        ' succeeded, so vSel1 is always 1 when control reaches
                                        ' here.
                                        If vSel1 = 1 Then
                                            ' The condition 1 = 1 is always True, so vSel1 alone
                                            ' decides whether the second link is searched.
                                            If (1 = 1) Then
                                                ' Second link: scan table 20 again for a row on one
                                                ' of the three remaining positions. The row taken as
                                                ' the first link can match again only if its
                                                ' position also appears among the remaining three.
                                                For n3 = 0 To (vNumPozicIgrok20 - 1)
                                                    ' In the worked chain the remaining positions are 5,
                                                    ' 22 and 40. A second table-20 row on 22 matches. A
                                                    ' row on 18 does not match, because 18 is no longer
                                                    ' among vRest11 to vRest13, unless the group held 18
                                                    ' twice.
                                                    vPoz = vPozicIgrok20(n3, 0)
                                                    Select Case vPoz
                                                        Case vRest11, vRest12, vRest13
                                                            ' vPoz20Card3 repeats vPoz here. The removal tests
                                                            ' below compare against vPoz, which still holds this
                                                            ' row's column 0 because the n4 loop has not started
                                                            ' yet.
                                                            vPoz20Card3 = vPozicIgrok20(n3, 0)
                                                            vPoz20Col1 = vPozicIgrok20(n3, 1)
                                                            vPoz20Mast3 = vPozicIgrok20(n3, 3)
                                                            vPoz20Mast31 = vPozicIgrok20(n3, 4)
                                                            vPoz20Mast32 = vPozicIgrok20(n3, 5)

                                                            ' This gate uses column 1 of the second table-20
                                                            ' row. Column 1 of the first row has already been
                                                            ' checked.
                                                            If Not f2.fAdvantage_loss(vPoz20Col1) Then

                                                                ' From three positions down to two, using the same
                                                                ' first-match-wins rule as the step above.
                                                                vSel2 = 0
                                                                ' If the column-1 gate of this second row gave True,
                                                                ' only this row is dropped; n3 moves on and the
                                                                ' first link from n2 stays in place. In the worked
                                                                ' chain vPoz is 22, so the second test matches and
                                                                ' leaves vRest21 = 5 and vRest22 = 40.
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest11) Then
                                                                        vRest21 = vRest12
                                                                        vRest22 = vRest13
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest12) Then
                                                                        vRest21 = vRest11
                                                                        vRest22 = vRest13
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                ' This test is reached only when the first two
                                                                ' failed. The Case match on vRest11, vRest12 and
                                                                ' vRest13 guarantees that one of the three tests
                                                                ' sets vSel2.
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest13) Then
                                                                        vRest21 = vRest11
                                                                        vRest22 = vRest12
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                If vSel2 = 1 Then
                                                                    ' This condition is also always True. vSel2 is the
                                                                    ' real condition for searching table 15.
                                                                    If (1 = 1) Then
                                                                        ' Third link: find a table-15 row on one of the two
                                                                        ' remaining positions. Columns 1 and 2 of this row
                                                                        ' are kept for the last step, and columns 6 and 7
                                                                        ' are its gate values. Table 15 needs columns up to
                                                                        ' index 7.
                                                                        For n4 = 0 To (vNumPozicIgrok15 - 1)
                                                                            ' In the worked chain the remaining positions are 5
                                                                            ' and 40. A table-15 row whose column 0 is 40
                                                                            ' becomes the third link. Suppose its columns 1 and
                                                                            ' 2 hold 50 and 7; those two values are carried
                                                                            ' unchanged to the tie-back step.
                                                                            vPoz = vPozicIgrok15(n4, 0)
                                                                            Select Case vPoz
                                                                                ' With only two candidates left, a table-15 row
                                                                                ' qualifies when its column 0 is either unused
                                                                                ' first-group position. Later rows are still tried
                                                                                ' if this one fails a deeper step.
                                                                                Case vRest21, vRest22
                                                                                    vPoz15Card41 = vPozicIgrok15(n4, 0)
                                                                                    vPoz15Col41 = vPozicIgrok15(n4, 1)
                                                                                    vPoz15Three41 = vPozicIgrok15(n4, 2)
                                                                                    vPoz15Rez141 = vPozicIgrok15(n4, 6)
                                                                                    vPoz15Rez241 = vPozicIgrok15(n4, 7)
                                                                                    vPoz15Pair41 = vPozicIgrok15(n4, 3)

                                                                                    ' Both gate columns of the table-15 row must give
                                                                                    ' False.
                                                                                    If Not f2.fAdvantage_loss(vPoz15Rez141) And Not f2.fAdvantage_loss(vPoz15Rez241) Then
                                                                                        ' In the worked chain vPoz is 40, so the first test
                                                                                        ' fails and the second one sets vRest31 to 5. The
                                                                                        ' Case match on vRest21 and vRest22 guarantees that
                                                                                        ' one of the two tests succeeds.
                                                                                        vSel3 = 0
                                                                                        If vSel3 = 0 Then
                                                                                            If (vPoz = vRest21) Then
                                                                                                ' vRest31 is the one position of the original four
                                                                                                ' that the chain has not used yet.
                                                                                                vRest31 = vRest22
                                                                                                vSel3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vSel3 = 0 Then
                                                                                            If (vPoz = vRest22) Then
                                                                                                vRest31 = vRest21
                                                                                                vSel3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' vSel3 is always 1 here because of that Case match.
                                                                                        ' This test passes control on without filtering.
                                                                                        If vSel3 = 1 Then
                                                                                            ' The leftover position must also give False before
                                                                                            ' the search goes on. Failing here drops this
                                                                                            ' table-15 row only; the n4 loop moves on to the
                                                                                            ' next one.
                                                                                            If (Not f2.fAdvantage_loss(vRest31)) Then
                                                                                                ' Fourth link: scan table 13 again for a second
                                                                                                ' group that contains vPoz20Card1, the position of
                                                                                                ' the first link. The n1 row is not excluded, so the
                                                                                                ' same group can be picked up here.
                                                                                                For n5 = 0 To (vNumPozicIgrok13 - 1)
                                                                                                    ' In the worked chain vPoz20Card1 is 18. A table-13
                                                                                                    ' row holding 18 in column 0 and 26, 33 and 50 in
                                                                                                    ' columns 3 to 5 qualifies as the second group.
                                                                                                    vPoz = vPozicIgrok13(n5, 0)
                                                                                                    vPoz5Mast = vPozicIgrok13(n5, 3)
                                                                                                    vPoz5Mast1 = vPozicIgrok13(n5, 4)
                                                                                                    vPoz5Mast2 = vPozicIgrok13(n5, 5)

                                                                                                    ' This works the other way round from the first
                                                                                                    ' step. The fixed value vPoz20Card1 is tested
                                                                                                    ' against the four positions of each table-13 row,
                                                                                                    ' and a row qualifies if any of them equals it.
                                                                                                    Select Case vPoz20Card1
                                                                                                        ' When n5 reaches the original n1 row, that row
                                                                                                        ' always matches this Case, because vPoz20Card1 was
                                                                                                        ' taken from its own four positions. Rows that
                                                                                                        ' contain the first-link position in any column
                                                                                                        ' match too.
                                                                                                        Case vPoz, vPoz5Mast, vPoz5Mast1, vPoz5Mast2
                                                                                                            ' vPoz13Card5, vPoz13Col5, vPoz13Mast51 and
                                                                                                            ' vPoz13Mast52 receive the same four values already
                                                                                                            ' held in vPoz, vPoz5Mast, vPoz5Mast1 and
                                                                                                            ' vPoz5Mast2. The removal tests below compare
                                                                                                            ' against the second set of names.
                                                                                                            vPoz13Card5 = vPozicIgrok13(n5, 0)
                                                                                                            vPoz13Col5 = vPozicIgrok13(n5, 3)

                                                                                                            vPoz13Mast51 = vPozicIgrok13(n5, 4)

                                                                                                            vPoz13Mast52 = vPozicIgrok13(n5, 5)

                                                                                                            ' Columns 8 and 9 are read only after the row has
                                                                                                            ' matched, so the gate values are fetched for
                                                                                                            ' matching rows alone.
                                                                                                            vPoz13Pair5 = vPozicIgrok13(n5, 8)

                                                                                                            vPoz13Two55 = vPozicIgrok13(n5, 9)

                                                                                                            ' These are the same gate columns 8 and 9 as in the
                                                                                                            ' outer loop, now checked for the second group.
                                                                                                            If Not f2.fAdvantage_loss(vPoz13Pair5) And Not f2.fAdvantage_loss(vPoz13Two55) Then
                                                                                                                ' Removes vPoz20Card1 from the second group and
                                                                                                                ' keeps the other three in vRest41..43. The Case
                                                                                                                ' match above ensures one of these tests succeeds.
                                                                                                                vSel4 = 0
                                                                                                                ' In the worked chain the second group is 18, 26, 33
                                                                                                                ' and 50, and vPoz20Card1 is 18. The first test
                                                                                                                ' matches and vRest41, vRest42 and vRest43 become
                                                                                                                ' 26, 33 and 50. vPoz still holds this row's column
                                                                                                                ' 0 here, because the n6 loop has not yet
                                                                                                                ' overwritten it.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz) Then
                                                                                                                        vRest41 = vPoz5Mast
                                                                                                                        vRest42 = vPoz5Mast1
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' This test is reached only if column 0 of the
                                                                                                                ' second group is not the first-link position. It
                                                                                                                ' then drops column 3 and keeps columns 0, 4 and 5.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast1
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' Here column 4 is dropped, and columns 0, 3 and 5
                                                                                                                ' remain as the three candidates for the table-24
                                                                                                                ' step.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast1) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' This last test drops column 5. The Case match on
                                                                                                                ' vPoz20Card1 guarantees that one of these four
                                                                                                                ' tests has set vSel4.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast2) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast
                                                                                                                        vRest43 = vPoz5Mast1
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' vSel4 is always 1 at this point because of that
                                                                                                                ' Case match. If the same value appears twice in the
                                                                                                                ' group, the copy that is not removed stays among
                                                                                                                ' the three candidates.
                                                                                                                If vSel4 = 1 Then
                                                                                                                    ' Fifth link: find a table-24 row on one of those
                                                                                                                    ' three positions. Table 24 needs columns up to
                                                                                                                    ' index 5.
                                                                                                                    For n6 = 0 To (vNumPozicIgrok24 - 1)
                                                                                                                        ' From here until the chain is accepted, vPoz holds
                                                                                                                        ' column 0 of the table-24 row. That is the value
                                                                                                                        ' stored as the result.
                                                                                                                        vPoz = vPozicIgrok24(n6, 0)
                                                                                                                        ' In the worked chain the candidates are 26, 33 and
                                                                                                                        ' 50. A table-24 row whose column 0 is 33 matches;
                                                                                                                        ' rows on other values are skipped without any
                                                                                                                        ' reads.
                                                                                                                        Select Case vPoz
                                                                                                                            Case vRest41, vRest42, vRest43
                                                                                                                                ' Columns 2 and 3 of the table-24 row are copied
                                                                                                                                ' too, into vT24Mast216 and vT24Mast226. The gate
                                                                                                                                ' below tests columns 1, 4 and 5, and none of these
                                                                                                                                ' assignments depends on another, so their order has
                                                                                                                                ' no effect.
                                                                                                                                vT24Card16 = vPozicIgrok24(n6, 1)
                                                                                                                                vT24Col16 = vPozicIgrok24(n6, 4)
                                                                                                                                vT24Mastt16 = vPozicIgrok24(n6, 5)
                                                                                                                                vT24Mast216 = vPozicIgrok24(n6, 2)
                                                                                                                                vT24Mast226 = vPozicIgrok24(n6, 3)
                                                                                                                                vT24Rez16 = vPozicIgrok24(n6, 0)
                                                                                                                                ' Columns 1, 4 and 5 of the table-24 row must all
                                                                                                                                ' give False. All three calls run because And does
                                                                                                                                ' not short-circuit.
                                                                                                                                If Not f2.fAdvantage_loss(vT24Card16) And Not f2.fAdvantage_loss(vT24Col16) And Not f2.fAdvantage_loss(vT24Mastt16) Then
                                                                                                                                    ' Removes the table-24 position and keeps the two
                                                                                                                                    ' positions of the second group that are still
                                                                                                                                    ' unused.
                                                                                                                                    vSel5 = 0
                                                                                                                                    ' In the worked chain vPoz is 33. The first test
                                                                                                                                    ' fails and the second one leaves vRest51 = 26 and
                                                                                                                                    ' vRest52 = 50. The Case match on vRest41, vRest42
                                                                                                                                    ' and vRest43 guarantees that one of the three tests
                                                                                                                                    ' sets vSel5.
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest41) Then
                                                                                                                                            vRest51 = vRest42
                                                                                                                                            vRest52 = vRest43
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest42) Then
                                                                                                                                            vRest51 = vRest41
                                                                                                                                            vRest52 = vRest43
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' This is the last of the three tests and is reached
                                                                                                                                    ' only when vPoz matched neither vRest41 nor
                                                                                                                                    ' vRest42.
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest43) Then
                                                                                                                                            vRest51 = vRest41
                                                                                                                                            vRest52 = vRest42
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' Unlike the earlier steps, this last match is not
                                                                                                                                    ' guaranteed. It succeeds only when column 1 or
                                                                                                                                    ' column 2 of the table-15 row equals one of vRest51
                                                                                                                                    ' and vRest52.
                                                                                                                                    If vSel5 = 1 Then
                                                                                                                                        ' This ties the table-15 row back into the second
                                                                                                                                        ' group. Example: vRest51 = 12, vRest52 = 41, column
                                                                                                                                        ' 1 = 41 and column 2 = 9. Then vRest61 = 12, the
                                                                                                                                        ' group position not matched, and vRest62 = 9, the
                                                                                                                                        ' table-15 column not matched. When column 1
                                                                                                                                        ' matches, it takes priority over column 2.
                                                                                                                                        vSel6 = 0
                                                                                                                                        ' In the worked chain the table-15 row holds 50 and
                                                                                                                                        ' 7, and the leftovers are 26 and 50. The first test
                                                                                                                                        ' fails and the second matches, so vRest61 = 26 and
                                                                                                                                        ' vRest62 = 7. If neither column equals either
                                                                                                                                        ' leftover, vSel6 stays 0 and n6 moves to its next
                                                                                                                                        ' row.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Col41 = vRest51) Then
                                                                                                                                                vRest61 = vRest52
                                                                                                                                                vRest62 = vPoz15Three41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' This test still tries column 1, now against
                                                                                                                                        ' vRest52. Column 2 is looked at only if column 1
                                                                                                                                        ' matches neither leftover.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Col41 = vRest52) Then
                                                                                                                                                vRest61 = vRest51
                                                                                                                                                vRest62 = vPoz15Three41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' From here column 2 is tried, first against
                                                                                                                                        ' vRest51. Its partner vRest62 is then column 1, the
                                                                                                                                        ' table-15 value that did not match.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Three41 = vRest51) Then
                                                                                                                                                vRest61 = vRest52
                                                                                                                                                vRest62 = vPoz15Col41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' This is the last test. It pairs column 2 with
                                                                                                                                        ' vRest52, which leaves vRest51 and column 1.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Three41 = vRest52) Then
                                                                                                                                                vRest61 = vRest51
                                                                                                                                                vRest62 = vPoz15Col41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' In the worked chain f2.fAdvantage_loss is called
                                                                                                                                        ' for 26 and for 7. If both give False, the chain is
                                                                                                                                        ' accepted with 33, the table-24 position, as the
                                                                                                                                        ' result.
                                                                                                                                        If vSel6 = 1 Then
                                                                                                                                            ' Both leftovers must give False for the chain to be
                                                                                                                                            ' accepted. If not, the search goes on with the next
                                                                                                                                            ' table-24 row.
                                                                                                                                            If (Not f2.fAdvantage_loss(vRest61) And Not f2.fAdvantage_loss(vRest62)) Then
                                                                                                                                                ' The chosen position is the table-24 position at
                                                                                                                                                ' the end of the chain.
                                                                                                                                                vPozicIgrok = vPoz
                                                                                                                                                ' Exit Sub leaves every nested loop at once, so the
                                                                                                                                                ' result is the first chain in scan order. That
                                                                                                                                                ' order is the table-13 row, then the first table-20
                                                                                                                                                ' row, the second table-20 row, the table-15 row,
                                                                                                                                                ' the second table-13 row and the table-24 row.
                                                                                                                                                ' Changing the order of any loop can change which
                                                                                                                                                ' position is picked.
                                                                                                                                                vFlag3 = 1
                                                                                                                                                ' vPozicIgrok and vFlag3 are the only values that
                                                                                                                                                ' this method writes outside its own locals, and
                                                                                                                                                ' only here and on the matching opponent path. Every
                                                                                                                                                ' other variable is local and is discarded on
                                                                                                                                                ' return.
                                                                                                                                                Exit Sub
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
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
                            End Select
                        Next
                    End If
                Next

            End If

        ElseIf (n = 1) Then
            ' Opponent search. It runs only when Protivnik equals the string "0". From here on
            ' every gate calls f2.fAdvantage_prize_4Z instead of f2.fAdvantage_loss, and every
            ' gate still requires False.
            If (Protivnik = "0") Then
                ' Rows 0 to vNumPozicProtivnik13 - 1 are scanned, and a count of 0 skips the
                ' search. The same column bounds apply as for the player tables.
                For n1 = 0 To (vNumPozicProtivnik13 - 1)
                    ' The opponent table 13 is read at the same columns as the player one:
                    ' positions in columns 0, 3, 4 and 5 and gate values in 8 and 9. Only one
                    ' branch runs per call, so the locals reused here start from their default of
                    ' 0.
                    vPoz13 = vPozicProtivnik13(n1, 0)
                    vPoz13Mast = vPozicProtivnik13(n1, 3)
                    vPoz13Mast1 = vPozicProtivnik13(n1, 4)
                    vPoz13Mast2 = vPozicProtivnik13(n1, 5)

                    vPoz13Pair = vPozicProtivnik13(n1, 8)
                    vPoz13DPair = vPozicProtivnik13(n1, 9)

                    ' Columns 8 and 9 of the opponent group must both give False. Both calls are
                    ' made every time.
                    If (Not f2.fAdvantage_prize_4Z(vPoz13Pair) And Not f2.fAdvantage_prize_4Z(vPoz13DPair)) Then
                        ' Both gate calls above finish before this loop starts. If either gives
                        ' True, the opponent table 20 is never scanned for this group.
                        For n2 = 0 To (vNumPozicProtivnik20 - 1)
                            ' A worked chain for the opponent branch starts here. The opponent
                            ' table-13 row holds 2 in column 0 and 9, 14 and 31 in columns 3 to 5,
                            ' and the first opponent table-20 row whose column 0 is one of them
                            ' has 14.
                            vPoz = vPozicProtivnik20(n2, 0)

                            Select Case vPoz
                                ' Opponent table-20 rows are tried in row order. If several rows
                                ' could complete a chain, the earliest one that does so wins,
                                ' because the method exits as soon as a chain is accepted.
                                Case vPoz13, vPoz13Mast, vPoz13Mast1, vPoz13Mast2
                                    ' As in the player branch, vPoz20Card1 must keep the
                                    ' first-link position until the second pass over table 13.
                                    vPoz20Card1 = vPozicProtivnik20(n2, 0)
                                    ' Column 1 of this row feeds the gate below. Columns 3, 4 and
                                    ' 5 are copied as in the player branch.
                                    vPoz20Col = vPozicProtivnik20(n2, 1)
                                    vPoz20Mast = vPozicProtivnik20(n2, 3)
                                    vPoz20Mast1 = vPozicProtivnik20(n2, 4)
                                    vPoz20Mast2 = vPozicProtivnik20(n2, 5)

                                    ' Gate on column 1 of the first opponent table-20 row.
                                    If Not f2.fAdvantage_prize_4Z(vPoz20Col) Then

                                        ' In the opponent chain vPoz is 14, which is vPoz13Mast1.
                                        ' The first two tests fail, the third matches, and
                                        ' vRest11, vRest12 and vRest13 become 2, 9 and 31.
                                        vSel1 = 0
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13) Then
                                                vRest11 = vPoz13Mast
                                                vRest12 = vPoz13Mast1
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' This test is reached only when vPoz is not column 0 of
                                        ' the group. It keeps column 0 and columns 4 and 5.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast1
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast1) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast
                                                vRest13 = vPoz13Mast2
                                                vSel1 = 1
                                            End If
                                        End If
                                        ' This is the last test. The Case match on the four
                                        ' positions guarantees that one of these four has set
                                        ' vSel1.
                                        If vSel1 = 0 Then
                                            If (vPoz = vPoz13Mast2) Then
                                                vRest11 = vPoz13
                                                vRest12 = vPoz13Mast
                                                vRest13 = vPoz13Mast1
                                                vSel1 = 1
                                            End If
                                        End If
                                        If vSel1 = 1 Then
                                            ' This condition is always True, so vSel1 alone
                                            ' decides whether the opponent table 20 is scanned a
                                            ' second time.
                                            If (1 = 1) Then
                                                ' Second pass over the opponent table 20, limited to
                                                ' the three positions not matched by the first link.
                                                For n3 = 0 To (vNumPozicProtivnik20 - 1)
                                                    ' In the opponent chain the remaining positions are
                                                    ' 2, 9 and 31. A second opponent table-20 row on 31
                                                    ' matches; a row on 14 does not, unless 14 appeared
                                                    ' twice in the group.
                                                    vPoz = vPozicProtivnik20(n3, 0)
                                                    Select Case vPoz
                                                        Case vRest11, vRest12, vRest13
                                                            ' vPoz20Card3 repeats vPoz. vPoz20Card1 still holds
                                                            ' 14 from the first link, because this pass writes
                                                            ' only the Card3 group of names.
                                                            vPoz20Card3 = vPozicProtivnik20(n3, 0)
                                                            vPoz20Col1 = vPozicProtivnik20(n3, 1)
                                                            vPoz20Mast3 = vPozicProtivnik20(n3, 3)
                                                            vPoz20Mast31 = vPozicProtivnik20(n3, 4)
                                                            vPoz20Mast32 = vPozicProtivnik20(n3, 5)

                                                            ' If this gate gives True, only this second row is
                                                            ' dropped. n3 moves on and the first link from n2
                                                            ' stays in place.
                                                            If Not f2.fAdvantage_prize_4Z(vPoz20Col1) Then

                                                                ' In the opponent chain vPoz is 31, so the first two
                                                                ' tests fail and the third one leaves vRest21 = 2
                                                                ' and vRest22 = 9.
                                                                vSel2 = 0
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest11) Then
                                                                        vRest21 = vRest12
                                                                        vRest22 = vRest13
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest12) Then
                                                                        vRest21 = vRest11
                                                                        vRest22 = vRest13
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                If vSel2 = 0 Then
                                                                    If (vPoz = vRest13) Then
                                                                        vRest21 = vRest11
                                                                        vRest22 = vRest12
                                                                        vSel2 = 1
                                                                    End If
                                                                End If
                                                                If vSel2 = 1 Then
                                                                    ' This condition is always True as well. vSel2 is
                                                                    ' the real condition for scanning the opponent table
                                                                    ' 15.
                                                                    If (1 = 1) Then
                                                                        ' The opponent table 15 supplies the third link. Its
                                                                        ' columns 1 and 2 are kept for the final tie-back
                                                                        ' step.
                                                                        For n4 = 0 To (vNumPozicProtivnik15 - 1)
                                                                            ' In the opponent chain the table-15 row must start
                                                                            ' on 2 or 9. Suppose column 0 is 9 and columns 1 and
                                                                            ' 2 hold 60 and 4; those two values wait for the
                                                                            ' tie-back step.
                                                                            vPoz = vPozicProtivnik15(n4, 0)
                                                                            Select Case vPoz
                                                                                Case vRest21, vRest22
                                                                                    ' These copies come from the opponent table 15 at
                                                                                    ' the same columns as in the player branch: 0, 1 and
                                                                                    ' 2 here, then 6, 7 and 3 below.
                                                                                    vPoz15Card41 = vPozicProtivnik15(n4, 0)
                                                                                    vPoz15Col41 = vPozicProtivnik15(n4, 1)
                                                                                    vPoz15Three41 = vPozicProtivnik15(n4, 2)

                                                                                    vPoz15Rez141 = vPozicProtivnik15(n4, 6)

                                                                                    vPoz15Rez241 = vPozicProtivnik15(n4, 7)

                                                                                    vPoz15Pair41 = vPozicProtivnik15(n4, 3)


                                                                                    ' Columns 6 and 7 of the opponent table-15 row are
                                                                                    ' its gate values.
                                                                                    If Not f2.fAdvantage_prize_4Z(vPoz15Rez141) And Not f2.fAdvantage_prize_4Z(vPoz15Rez241) Then
                                                                                        ' In the opponent chain vPoz is 9, so the first test
                                                                                        ' fails and the second one sets vRest31 to 2. The
                                                                                        ' Case match on vRest21 and vRest22 guarantees that
                                                                                        ' one of the two succeeds.
                                                                                        vSel3 = 0
                                                                                        If vSel3 = 0 Then
                                                                                            If (vPoz = vRest21) Then
                                                                                                vRest31 = vRest22
                                                                                                vSel3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vSel3 = 0 Then
                                                                                            If (vPoz = vRest22) Then
                                                                                                vRest31 = vRest21
                                                                                                vSel3 = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' vSel3 is always 1 here. The gate on vRest31 that
                                                                                        ' follows is the real filter at this level.
                                                                                        If vSel3 = 1 Then
                                                                                            ' The last unused position of the first group must
                                                                                            ' also give False.
                                                                                            If (Not f2.fAdvantage_prize_4Z(vRest31)) Then
                                                                                                ' Second pass over the opponent table 13, looking
                                                                                                ' for a group that contains the first-link position
                                                                                                ' vPoz20Card1.
                                                                                                For n5 = 0 To (vNumPozicProtivnik13 - 1)
                                                                                                    ' In the opponent chain vPoz20Card1 is 14. A row
                                                                                                    ' holding 8 in column 0 and 14, 27 and 35 in columns
                                                                                                    ' 3 to 5 qualifies through column 3.
                                                                                                    vPoz = vPozicProtivnik13(n5, 0)
                                                                                                    vPoz5Mast = vPozicProtivnik13(n5, 3)
                                                                                                    vPoz5Mast1 = vPozicProtivnik13(n5, 4)
                                                                                                    vPoz5Mast2 = vPozicProtivnik13(n5, 5)

                                                                                                    ' Here the fixed first-link position is tested
                                                                                                    ' against each row's four positions.
                                                                                                    Select Case vPoz20Card1
                                                                                                        ' A Case list of plain values only asks whether any
                                                                                                        ' one is equal, so the order in which the four
                                                                                                        ' positions are listed has no effect on which rows
                                                                                                        ' match.
                                                                                                        Case vPoz, vPoz5Mast, vPoz5Mast1, vPoz5Mast2

                                                                                                            ' These four copies equal vPoz, vPoz5Mast,
                                                                                                            ' vPoz5Mast1 and vPoz5Mast2, read just above from
                                                                                                            ' the same row. Only columns 8 and 9 bring new
                                                                                                            ' values.
                                                                                                            vPoz13Card5 = vPozicProtivnik13(n5, 0)
                                                                                                            vPoz13Col5 = vPozicProtivnik13(n5, 3)
                                                                                                            vPoz13Mast51 = vPozicProtivnik13(n5, 4)
                                                                                                            vPoz13Mast52 = vPozicProtivnik13(n5, 5)
                                                                                                            vPoz13Pair5 = vPozicProtivnik13(n5, 8)
                                                                                                            vPoz13Two55 = vPozicProtivnik13(n5, 9)

                                                                                                            ' If either gate value of this second opponent group
                                                                                                            ' gives True, the row is dropped and n5 moves on.
                                                                                                            ' The three earlier links stay fixed.
                                                                                                            If Not f2.fAdvantage_prize_4Z(vPoz13Pair5) And Not f2.fAdvantage_prize_4Z(vPoz13Two55) Then
                                                                                                                ' In the opponent chain vPoz20Card1 = 14 is not
                                                                                                                ' column 0 but equals vPoz5Mast. The second test
                                                                                                                ' therefore matches and vRest41, vRest42 and vRest43
                                                                                                                ' become 8, 27 and 35.
                                                                                                                vSel4 = 0
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz) Then
                                                                                                                        vRest41 = vPoz5Mast
                                                                                                                        vRest42 = vPoz5Mast1
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast1
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' This test is reached only when the first-link
                                                                                                                ' position is in neither column 0 nor column 3 of
                                                                                                                ' the second group.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast1) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast
                                                                                                                        vRest43 = vPoz5Mast2
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' This is the last test. The Case match on
                                                                                                                ' vPoz20Card1 guarantees that one of the four tests
                                                                                                                ' has set vSel4.
                                                                                                                If vSel4 = 0 Then
                                                                                                                    If (vPoz20Card1 = vPoz5Mast2) Then
                                                                                                                        vRest41 = vPoz
                                                                                                                        vRest42 = vPoz5Mast
                                                                                                                        vRest43 = vPoz5Mast1
                                                                                                                        vSel4 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' vSel4 is always 1 here, so the opponent table 24
                                                                                                                ' is scanned for every second group that passed its
                                                                                                                ' gates.
                                                                                                                If vSel4 = 1 Then
                                                                                                                    ' The opponent table 24 supplies the fifth link from
                                                                                                                    ' the three unused positions of the second group.
                                                                                                                    For n6 = 0 To (vNumPozicProtivnik24 - 1)
                                                                                                                        ' In the opponent chain the candidates are 8, 27 and
                                                                                                                        ' 35. An opponent table-24 row on 35 matches.
                                                                                                                        vPoz = vPozicProtivnik24(n6, 0)
                                                                                                                        Select Case vPoz
                                                                                                                            Case vRest41, vRest42, vRest43

                                                                                                                                ' The opponent table 24 is read at the same columns
                                                                                                                                ' as the player table. Column 0 is the candidate
                                                                                                                                ' position, and columns 1, 4 and 5 are the gate
                                                                                                                                ' values.
                                                                                                                                vT24Card16 = vPozicProtivnik24(n6, 1)
                                                                                                                                vT24Col16 = vPozicProtivnik24(n6, 4)
                                                                                                                                vT24Mastt16 = vPozicProtivnik24(n6, 5)
                                                                                                                                vT24Mast216 = vPozicProtivnik24(n6, 2)
                                                                                                                                vT24Mast226 = vPozicProtivnik24(n6, 3)
                                                                                                                                vT24Rez16 = vPozicProtivnik24(n6, 0)

                                                                                                                                ' Columns 1, 4 and 5 of the opponent table-24 row
                                                                                                                                ' must all give False.
                                                                                                                                If Not f2.fAdvantage_prize_4Z(vT24Card16) And Not f2.fAdvantage_prize_4Z(vT24Col16) And Not f2.fAdvantage_prize_4Z(vT24Mastt16) Then
                                                                                                                                    ' In the opponent chain vPoz is 35. The first two
                                                                                                                                    ' tests fail and the third one leaves vRest51 = 8
                                                                                                                                    ' and vRest52 = 27.
                                                                                                                                    vSel5 = 0
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest41) Then
                                                                                                                                            vRest51 = vRest42
                                                                                                                                            vRest52 = vRest43
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest42) Then
                                                                                                                                            vRest51 = vRest41
                                                                                                                                            vRest52 = vRest43
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    ' This test is reached only when vPoz matched
                                                                                                                                    ' neither vRest41 nor vRest42. The Case match on the
                                                                                                                                    ' three candidates guarantees that it succeeds then.
                                                                                                                                    If vSel5 = 0 Then
                                                                                                                                        If (vPoz = vRest43) Then
                                                                                                                                            vRest51 = vRest41
                                                                                                                                            vRest52 = vRest42
                                                                                                                                            vSel5 = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If vSel5 = 1 Then
                                                                                                                                        vSel6 = 0
                                                                                                                                        ' Column 1 of the table-15 row takes priority over
                                                                                                                                        ' column 2 in this tie-back. The step may find no
                                                                                                                                        ' match at all, and then this table-24 row is
                                                                                                                                        ' skipped.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            ' In the opponent chain the table-15 columns are 60
                                                                                                                                            ' and 4 and the leftovers are 8 and 27, so none of
                                                                                                                                            ' the four tests match and this table-24 row is
                                                                                                                                            ' skipped. If column 2 were 27 instead, the fourth
                                                                                                                                            ' test would give vRest61 = 8 and vRest62 = 60.
                                                                                                                                            If (vPoz15Col41 = vRest51) Then
                                                                                                                                                vRest61 = vRest52
                                                                                                                                                vRest62 = vPoz15Three41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Col41 = vRest52) Then
                                                                                                                                                vRest61 = vRest51
                                                                                                                                                vRest62 = vPoz15Three41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' Column 2 is tried only after column 1 has failed
                                                                                                                                        ' against both leftovers. Its partner vRest62 is
                                                                                                                                        ' then column 1.
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Three41 = vRest51) Then
                                                                                                                                                vRest61 = vRest52
                                                                                                                                                vRest62 = vPoz15Col41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If vSel6 = 0 Then
                                                                                                                                            If (vPoz15Three41 = vRest52) Then
                                                                                                                                                vRest61 = vRest51
                                                                                                                                                vRest62 = vPoz15Col41
                                                                                                                                                vSel6 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        ' vRest62 is a table-15 column, not a group
                                                                                                                                        ' position. The gate below can therefore test a
                                                                                                                                        ' value that no earlier gate in this method has
                                                                                                                                        ' tested.
                                                                                                                                        If vSel6 = 1 Then
                                                                                                                                            ' Both leftovers of the tie-back must give False
                                                                                                                                            ' before the chain is accepted.
                                                                                                                                            If (Not f2.fAdvantage_prize_4Z(vRest61) And Not f2.fAdvantage_prize_4Z(vRest62)) Then
                                                                                                                                                ' The opponent search also stores its result in
                                                                                                                                                ' vPozicIgrok and sets vFlag3. The stored value is
                                                                                                                                                ' the position from the opponent table 24.
                                                                                                                                                vPozicIgrok = vPoz
                                                                                                                                                ' Whichever branch succeeds, vFlag3 ends as 1. This
                                                                                                                                                ' method never sets it back to 0, so a 1 may also
                                                                                                                                                ' remain from an earlier call.
                                                                                                                                                vFlag3 = 1
                                                                                                                                                ' This returns from the opponent search at once. As
                                                                                                                                                ' in the player branch, the result is the first
                                                                                                                                                ' qualifying chain in scan order.
                                                                                                                                                Exit Sub
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next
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
                            End Select
                        Next
                    End If
                Next
            End If
        End If
    End Sub

End Class

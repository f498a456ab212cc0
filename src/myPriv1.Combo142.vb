Partial Public Class myPriv1

#Region "Study"

    ''' <summary>
    ''' Searches the 20, 31, 27 and 15 position tables for a cell vPoz20 that rows of all four
    ''' tables reach through linked column values. It stores the first cell that passes every test
    ''' in vPozicIgrok. n = 2 searches the Igrok tables and n = 1 the Protivnik tables; any other n
    ''' returns with nothing changed. When no cell qualifies, vPozicIgrok and vFlag3 stay as they
    ''' were. Each nested level rescans a whole table, so the work grows with the product of the
    ''' table sizes.
    ''' </summary>
    Private Sub fCombo142(ByVal n As Integer)
        ' Scratch key for every Select Case below. Each level reassigns it from column 0 of its
        ' own table, so it only holds the current level's cell.
        Dim vPoz As Integer

        ' The candidate cell and its column 1 value from the outer row. Both stay fixed while the
        ' four inner scans run for that row. vPoz20 is the key for the 31 and 27 tables and the
        ' value finally written to vPozicIgrok. vSost20 must differ from the value the 27 and 15
        ' rows share.
        Dim vPoz20 As Integer
        Dim vSost20 As Integer
        Dim vPoz20_ As Integer
        Dim vSost20_ As Integer
        Dim vPoz20__ As Integer

        ' Fields of a 31 row whose cell equals vPoz20. Its three values in columns 1 to 3 become
        ' the keys for the second pass over the 20 table. The column 4 coordinate must differ from
        ' both 27 coordinates and from the 15 coordinate.
        Dim vPoz31 As Integer
        Dim vSost31 As Integer
        Dim vSost31_ As Integer
        Dim vSost31__ As Integer
        Dim vCoord31 As Integer

        ' Fields of a 27 row keyed by the same candidate cell. Columns 1 and 2 are the pair
        ' searched for a value shared with the 15 row. Columns 3 and 4 are coordinates checked
        ' against vCoord31 and later against vCoord15.
        Dim vPoz27 As Integer
        Dim vSost27 As Integer
        Dim vSost27_ As Integer
        Dim vCoord27 As Integer
        Dim vCoord27_ As Integer

        ' Fields of a row found in the second pass over the 20 table. vSostB20, from column 1,
        ' must give False from fAdvantage_loss (fAdvantage_prize_4Z in the n = 1 branch) before
        ' any 15 row is searched for it.
        Dim vPozB20 As Integer
        Dim vSostB20 As Integer
        Dim vCoordB20 As Integer
        Dim vCoordB20_ As Integer
        Dim vCoordB20__ As Integer

        ' Fields of a 15 row whose cell is one of the two kept 31 values. Its column 1 and 2
        ' values take part in the shared-value tests against the 27 row.
        Dim vPoz15 As Integer
        Dim vSost15 As Integer
        Dim vSost15_ As Integer
        Dim vCoord15 As Integer
        Dim vCoord15_ As Integer
        Dim vCoord15__ As Integer

        ' Cells derived by the matching chains. ___ and ____ are the two 31-row values the B20 row
        ' did not match. _____ is whichever of those two the 15 row did not match. ______ and
        ' _______ are the unshared values of the 27 and 15 rows. vSost20______ is the value those
        ' two rows share.
        Dim vPoz20___ As Integer
        ' These derived cells are not reset between rows. Each is read only after its z, s or r
        ' flag has been set to 1 in the same pass, so a value left from an earlier row is always
        ' overwritten before it is used.
        Dim vPoz20____ As Integer
        Dim vPoz20_____ As Integer
        Dim vPoz20______ As Integer
        Dim vPoz20_______ As Integer
        Dim vSost20______ As Integer

        ' Each table scan has its own index. The second pass over the 20 table uses i20, not i, so
        ' it can start again from row 0 without disturbing the outer loop's position.
        Dim i As Integer
        Dim i31 As Integer
        Dim i27 As Integer
        Dim i20 As Integer
        Dim i15 As Integer


        ' n picks both the table set and the advantage test. The two branches are separate If
        ' blocks rather than ElseIf, but n cannot equal both 1 and 2, so at most one runs per
        ' call. Neither branch reads vPozicIgrok or vFlag3, so the search never depends on what
        ' they held before.
        If n = 2 Then
            ' A count of 0 or less skips the For body entirely. Counts must not exceed the first
            ' dimension of their arrays, or indexing throws IndexOutOfRangeException. The columns
            ' read require at least 6 columns in the 20 tables, 5 in the 31 and 27 tables and 8 in
            ' the 15 tables.
            For i = 0 To vNumPozicIgrok20 - 1
                ' Outer row layout: column 0 is the candidate cell, and column 1 is the value
                ' passed with it to fPosRoundPos and alone to fAdvantage_loss. Column 2 is not
                ' read. The outer row fixes vPoz20 for every inner scan beneath it.
                vPoz20 = vPozicIgrok20(i, 0)
                vSost20 = vPozicIgrok20(i, 1)
                vPoz20_ = vPozicIgrok20(i, 3)
                vSost20_ = vPozicIgrok20(i, 4)
                vPoz20__ = vPozicIgrok20(i, 5)

                ' VB's And does not short-circuit, so fAdvantage_loss runs even when fPosRoundPos
                ' returns False.
                If f2.fPosRoundPos(vPoz20, vSost20) = True And f2.fAdvantage_loss(vSost20) = False Then
                    ' For each candidate that passes, the whole 31 table is scanned. Rows whose
                    ' cell differs from vPoz20 fall out of the Select Case with no effect, so the
                    ' table need not be sorted or grouped by cell.
                    For i31 = 0 To vNumPozicIgrok31 - 1
                        vPoz = vPozicIgrok31(i31, 0)
                        ' Every 31 row whose column 0 equals vPoz20 is tried in turn, not only the
                        ' first one.
                        Select Case vPoz
                            ' A Case with a variable expression is a plain equality test against
                            ' vPoz. This arm runs exactly when the 31 row's cell equals the
                            ' candidate cell. If the table holds no such row, nothing deeper runs
                            ' for this candidate.
                            Case vPoz20
                                ' Because the Case matched, vPoz31 here always equals vPoz20.
                                vPoz31 = vPozicIgrok31(i31, 0)
                                vSost31 = vPozicIgrok31(i31, 1)
                                vSost31_ = vPozicIgrok31(i31, 2)
                                vSost31__ = vPozicIgrok31(i31, 3)
                                vCoord31 = vPozicIgrok31(i31, 4)

                                If True Then

                                    ' The 27 table is scanned in full for each matching 31 row, so
                                    ' every 27 row at the same cell is paired with it in turn. The
                                    ' two rows are linked only through vPoz20, not through each
                                    ' other's values.
                                    For i27 = 0 To vNumPozicIgrok27 - 1
                                        vPoz = vPozicIgrok27(i27, 0)
                                        Select Case vPoz
                                            ' Same equality test as for the 31 table: only 27 rows
                                            ' at the candidate cell continue.
                                            Case vPoz20
                                                vPoz27 = vPozicIgrok27(i27, 0)
                                                ' vSost27 and vSost27_ are the only 27-row values
                                                ' that reach the shared-value tests, where each is
                                                ' compared by equality with the 15 row's two values.
                                                vSost27 = vPozicIgrok27(i27, 1)
                                                vSost27_ = vPozicIgrok27(i27, 2)
                                                vCoord27 = vPozicIgrok27(i27, 3)
                                                ' A 27 coordinate equal to vCoord31 rejects only
                                                ' this 27 row. The next 27 row is then tried against
                                                ' the same 31 row.
                                                vCoord27_ = vPozicIgrok27(i27, 4)

                                                ' Neither coordinate of the 27 row may equal the 31
                                                ' row's coordinate. Later, vCoord15 must also differ
                                                ' from all three of these.
                                                If vCoord27 <> vCoord31 And vCoord27_ <> vCoord31 Then
                                                    ' Second pass over the same 20 table, now keyed by
                                                    ' the 31 row's values rather than by vPoz20. It
                                                    ' reads vNumPozicIgrok20 again, so both passes see
                                                    ' the same rows.
                                                    For i20 = 0 To vNumPozicIgrok20 - 1
                                                        vPoz = vPozicIgrok20(i20, 0)
                                                        ' vPoz is reassigned here. From this point it holds
                                                        ' the second-pass row's cell, and the z chain below
                                                        ' compares that cell with the three 31 values.
                                                        Select Case vPoz
                                                            ' Second pass over the same 20 table. A row
                                                            ' qualifies when its cell equals any one of the
                                                            ' three values of the current 31 row. This can be
                                                            ' the candidate row itself if vPoz20 is among those
                                                            ' values.
                                                            Case vSost31, vSost31_, vSost31__
                                                                ' vPozB20 always equals vPoz here, which is one of
                                                                ' the three 31 values.
                                                                vPozB20 = vPozicIgrok20(i20, 0)
                                                                vSostB20 = vPozicIgrok20(i20, 1)
                                                                vCoordB20 = vPozicIgrok20(i20, 3)
                                                                vCoordB20_ = vPozicIgrok20(i20, 4)
                                                                vCoordB20__ = vPozicIgrok20(i20, 5)

                                                                ' The matched row's column 1 value must give False
                                                                ' from fAdvantage_loss. A row that fails is skipped,
                                                                ' and the next second-pass row is tried with the
                                                                ' same 31 and 27 rows.
                                                                If f2.fAdvantage_loss(vSostB20) = False Then

                                                                    ' z records whether one of the three checks below
                                                                    ' has matched, so only the first matching check
                                                                    ' assigns the kept pair.
                                                                    Dim z As Integer
                                                                    ' In VB, a variable declared with Dim inside a loop
                                                                    ' body without an initializer keeps its value
                                                                    ' between iterations. This assignment is what
                                                                    ' restores 0 for each B20 row.
                                                                    z = 0
                                                                    ' The three checks form a first-match chain: the
                                                                    ' value vPoz matched is dropped and the other two
                                                                    ' are kept. Example: vSost31 = 7, vSost31_ = 12,
                                                                    ' vSost31__ = 19 and vPoz = 12 give vPoz20___ = 7
                                                                    ' and vPoz20____ = 19. If two of the three values
                                                                    ' are equal, the earliest case wins and one kept
                                                                    ' value equals vPoz itself.
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31
                                                                                ' The kept pair follows the table's column order:
                                                                                ' the earlier remaining column goes to vPoz20___ and
                                                                                ' the later one to vPoz20____.
                                                                                vPoz20___ = vSost31_
                                                                                vPoz20____ = vSost31__
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    ' Reached only when vPoz did not equal vSost31. This
                                                                    ' case keeps vSost31 and the third value.
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31_
                                                                                vPoz20___ = vSost31
                                                                                vPoz20____ = vSost31__
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    ' Last check of the chain. When vPoz equals
                                                                    ' vSost31__, the first two values are kept in their
                                                                    ' column order.
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31__
                                                                                vPoz20___ = vSost31
                                                                                vPoz20____ = vSost31_
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    ' z = 1 means the kept pair vPoz20___ and vPoz20____
                                                                    ' was set for this B20 row, so the 15 search below
                                                                    ' uses only values from the current pass.
                                                                    If z = 1 Then
                                                                        If True Then
                                                                            ' Full chain example: candidate vPoz20 = 5 with 31
                                                                            ' row (5, 7, 12, 19, coordinate 3) and 27 row (5, 9,
                                                                            ' 22, coordinates 1 and 2) passes the coordinate
                                                                            ' test. A second-pass row at 12 keeps 7 and 19. A 15
                                                                            ' row at 19 with values 4 and 9 leaves 7 as the
                                                                            ' unmatched value. Sharing 9 with the 27 row gives
                                                                            ' vPoz20______ = 22, vPoz20_______ = 4 and
                                                                            ' vSost20______ = 9, which must differ from vSost20.
                                                                            For i15 = 0 To vNumPozicIgrok15 - 1
                                                                                vPoz = vPozicIgrok15(i15, 0)
                                                                                ' The 15 table is scanned in full for each B20 row
                                                                                ' that keeps a pair, so one 15 row can be tried many
                                                                                ' times under different 31, 27 and B20 rows.
                                                                                Select Case vPoz
                                                                                    ' A 15 row qualifies when its cell is either of the
                                                                                    ' two kept values.
                                                                                    Case vPoz20___, vPoz20____
                                                                                        ' Column 3 of the 15 row is its coordinate. Columns
                                                                                        ' 6 and 7 are the two values passed to
                                                                                        ' fAdvantage_loss. Columns 4 and 5 are not read.
                                                                                        vPoz15 = vPozicIgrok15(i15, 0)
                                                                                        vSost15 = vPozicIgrok15(i15, 1)
                                                                                        vSost15_ = vPozicIgrok15(i15, 2)
                                                                                        vCoord15_ = vPozicIgrok15(i15, 6)
                                                                                        vCoord15__ = vPozicIgrok15(i15, 7)
                                                                                        ' If any of the five tests below fails, only this 15
                                                                                        ' row is dropped. Example: vCoord31 = 3, vCoord27 =
                                                                                        ' 1 and vCoord27_ = 2 reject every 15 row whose
                                                                                        ' column 3 is 1, 2 or 3.
                                                                                        vCoord15 = vPozicIgrok15(i15, 3)
                                                                                        ' vCoord15 must differ from every coordinate already
                                                                                        ' used by the 31 and 27 rows. Columns 6 and 7 must
                                                                                        ' both give False from fAdvantage_loss. All five
                                                                                        ' tests run even when an earlier one fails.
                                                                                        If vCoord15 <> vCoord31 And vCoord15 <> vCoord27 And vCoord15 <> vCoord27_ And f2.fAdvantage_loss(vCoord15_) = False And f2.fAdvantage_loss(vCoord15__) = False Then

                                                                                            ' s records whether the 15 row's cell has been
                                                                                            ' matched to one of the two kept values.
                                                                                            Dim s As Integer
                                                                                            ' Reset for each 15 row, for the same reason as z.
                                                                                            s = 0
                                                                                            ' Picks the kept value that the 15 row did not
                                                                                            ' match. With vPoz20___ = 7 and vPoz20____ = 19, a
                                                                                            ' 15 row at 19 gives vPoz20_____ = 7. When both kept
                                                                                            ' values are equal, the first case wins and
                                                                                            ' vPoz20_____ equals the row's own cell.
                                                                                            If s = 0 Then
                                                                                                ' When the row's cell equals vPoz20___, the other
                                                                                                ' kept value, vPoz20____, is the one left unmatched.
                                                                                                Select Case vPoz
                                                                                                    Case vPoz20___
                                                                                                        vPoz20_____ = vPoz20____
                                                                                                        s = 1
                                                                                                End Select
                                                                                            End If
                                                                                            ' Reached only when the first test failed, so
                                                                                            ' vPoz20___ is the kept value left unmatched.
                                                                                            If s = 0 Then
                                                                                                Select Case vPoz
                                                                                                    Case vPoz20____
                                                                                                        vPoz20_____ = vPoz20___
                                                                                                        s = 1
                                                                                                End Select
                                                                                            End If
                                                                                            If s = 1 Then

                                                                                                ' The kept value that the 15 row did not land on
                                                                                                ' must give False from fAdvantage_loss. Otherwise
                                                                                                ' this 15 row is skipped and the scan moves to the
                                                                                                ' next one.
                                                                                                If f2.fAdvantage_loss(vPoz20_____) = False Then

                                                                                                    ' r records whether a value shared by the 27 and 15
                                                                                                    ' rows has been found.
                                                                                                    Dim r As Integer
                                                                                                    ' Reset on every pass, as with z and s.
                                                                                                    r = 0
                                                                                                    ' Looks for a value that the 27 row (vSost27,
                                                                                                    ' vSost27_) and the 15 row (vSost15, vSost15_)
                                                                                                    ' share. Pairs are tested in the order 15/27,
                                                                                                    ' 15/27_, 15_/27, 15_/27_, and the first equal pair
                                                                                                    ' wins. The shared value goes to vSost20______, the
                                                                                                    ' 27 row's other value to vPoz20______ and the 15
                                                                                                    ' row's other value to vPoz20_______. Example:
                                                                                                    ' vSost15 = 4, vSost15_ = 9, vSost27 = 9, vSost27_ =
                                                                                                    ' 22 fails the first two tests, and the third gives
                                                                                                    ' vPoz20______ = 22, vPoz20_______ = 4,
                                                                                                    ' vSost20______ = 9.
                                                                                                    If r = 0 Then
                                                                                                        ' First test: the 15 row's column 1 value against
                                                                                                        ' the 27 row's column 1 value. On a match, both
                                                                                                        ' column 2 values become the unshared ones.
                                                                                                        Select Case vSost15
                                                                                                            Case vSost27
                                                                                                                vPoz20______ = vSost27_
                                                                                                                vPoz20_______ = vSost15_
                                                                                                                vSost20______ = vSost15
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Second test, reached only after the first fails:
                                                                                                    ' column 1 of the 15 row against column 2 of the 27
                                                                                                    ' row. The 27 row's column 1 value then becomes its
                                                                                                    ' unshared one.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15
                                                                                                            Case vSost27_
                                                                                                                vPoz20______ = vSost27
                                                                                                                vPoz20_______ = vSost15_
                                                                                                                vSost20______ = vSost15
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Third test: column 2 of the 15 row against column
                                                                                                    ' 1 of the 27 row. The 15 row's column 1 value is
                                                                                                    ' now its unshared one.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15_
                                                                                                            Case vSost27
                                                                                                                vPoz20______ = vSost27_
                                                                                                                vPoz20_______ = vSost15
                                                                                                                vSost20______ = vSost15_
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Last test: both column 2 values. If this also
                                                                                                    ' fails, neither 15 value equals either 27 value,
                                                                                                    ' and r stays 0.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15_
                                                                                                            Case vSost27_
                                                                                                                vPoz20______ = vSost27
                                                                                                                vPoz20_______ = vSost15
                                                                                                                vSost20______ = vSost15_
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' r stays 0 when the two rows share no value, and
                                                                                                    ' this 15 row is skipped.
                                                                                                    If r = 1 Then
                                                                                                        ' The shared value must differ from the candidate
                                                                                                        ' row's vSost20. Both unshared values must give
                                                                                                        ' False from fAdvantage_loss.
                                                                                                        If f2.fAdvantage_loss(vPoz20______) = False And f2.fAdvantage_loss(vPoz20_______) = False And vSost20______ <> vSost20 Then
                                                                                                            ' And binds tighter than Or, so this reads (Igrok =
                                                                                                            ' "+" And fCheck_DangerousCagesAtDagger False) Or
                                                                                                            ' Igrok = "0". With any other Igrok value no move is
                                                                                                            ' ever accepted. And and Or do not short-circuit, so
                                                                                                            ' fCheck_DangerousCagesAtDagger runs even when Igrok
                                                                                                            ' is "0".
                                                                                                            If f2.fCourseIsResolved_2(vPoz20, n) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or Igrok = "0") Then
                                                                                                                ' The recorded move is always the candidate cell
                                                                                                                ' vPoz20, never one of the derived cells.
                                                                                                                vPozicIgrok = vPoz20
                                                                                                                ' In this method vFlag3 is written only here and at
                                                                                                                ' the matching line of the n = 1 branch, each time
                                                                                                                ' right after vPozicIgrok.
                                                                                                                vFlag3 = 1
                                                                                                                ' Returning here means the first passing
                                                                                                                ' combination, in the order i, i31, i27, i20, i15,
                                                                                                                ' decides the move. Reordering any table can change
                                                                                                                ' the chosen cell.
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If

                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next i15
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next i20
                                                End If
                                        End Select
                                    Next i27
                                End If
                        End Select
                    Next i31
                End If

            Next i
        End If

        ' Mirrors the n = 2 branch over the Protivnik tables. fAdvantage_prize_4Z takes every
        ' place where that branch uses fAdvantage_loss. The result still goes to vPozicIgrok.
        If n = 1 Then
            ' Same column layout as the n = 2 branch: column 0 is the candidate cell and column 1
            ' its value, with columns 3 to 5 read as before. Row counts come from
            ' vNumPozicProtivnik20 and must not exceed the array's first dimension.
            For i = 0 To vNumPozicProtivnik20 - 1
                vPoz20 = vPozicProtivnik20(i, 0)
                vSost20 = vPozicProtivnik20(i, 1)
                vPoz20_ = vPozicProtivnik20(i, 3)
                vSost20_ = vPozicProtivnik20(i, 4)
                vPoz20__ = vPozicProtivnik20(i, 5)

                ' As on the n = 2 side, both calls run whatever the first one returns.
                If f2.fPosRoundPos(vPoz20, vSost20) = True And f2.fAdvantage_prize_4Z(vSost20) = False Then
                    ' Full scan of the Protivnik 31 table for each candidate that passes. Rows are
                    ' matched by equality with vPoz20, as before.
                    For i31 = 0 To vNumPozicProtivnik31 - 1
                        vPoz = vPozicProtivnik31(i31, 0)
                        Select Case vPoz
                            ' Equality test against the candidate cell. A candidate with no
                            ' matching 31 row is dropped here.
                            Case vPoz20
                                vPoz31 = vPozicProtivnik31(i31, 0)
                                vSost31 = vPozicProtivnik31(i31, 1)
                                vSost31_ = vPozicProtivnik31(i31, 2)
                                vSost31__ = vPozicProtivnik31(i31, 3)
                                vCoord31 = vPozicProtivnik31(i31, 4)

                                If True Then

                                    ' For each matching 31 row, the 27 table is scanned again from
                                    ' row 0, so every 27 row at the same cell is paired with it.
                                    For i27 = 0 To vNumPozicProtivnik27 - 1
                                        vPoz = vPozicProtivnik27(i27, 0)
                                        Select Case vPoz
                                            ' Only 27 rows whose cell equals the candidate cell
                                            ' continue.
                                            Case vPoz20
                                                vPoz27 = vPozicProtivnik27(i27, 0)
                                                vSost27 = vPozicProtivnik27(i27, 1)
                                                vSost27_ = vPozicProtivnik27(i27, 2)
                                                vCoord27 = vPozicProtivnik27(i27, 3)
                                                ' A rejected 27 row leaves the 31 row in place, and
                                                ' the scan moves to the next 27 row.
                                                vCoord27_ = vPozicProtivnik27(i27, 4)

                                                ' Same coordinate rule as in the n = 2 branch.
                                                If vCoord27 <> vCoord31 And vCoord27_ <> vCoord31 Then
                                                    ' Second pass over the Protivnik 20 table, using i20
                                                    ' so that the outer index i is left untouched. A row
                                                    ' matches when its cell equals any of the three 31
                                                    ' values, and it may be the candidate row itself.
                                                    For i20 = 0 To vNumPozicProtivnik20 - 1
                                                        vPoz = vPozicProtivnik20(i20, 0)
                                                        Select Case vPoz
                                                            Case vSost31, vSost31_, vSost31__
                                                                vPozB20 = vPozicProtivnik20(i20, 0)
                                                                vSostB20 = vPozicProtivnik20(i20, 1)
                                                                vCoordB20 = vPozicProtivnik20(i20, 3)
                                                                vCoordB20_ = vPozicProtivnik20(i20, 4)
                                                                vCoordB20__ = vPozicProtivnik20(i20, 5)

                                                                ' The matched row's column 1 value must give False
                                                                ' from fAdvantage_prize_4Z. Otherwise the next
                                                                ' second-pass row is tried.
                                                                If f2.fAdvantage_prize_4Z(vSostB20) = False Then

                                                                    ' As in the n = 2 branch, z lets only the first
                                                                    ' matching check assign the kept pair.
                                                                    Dim z As Integer
                                                                    ' Reset for each B20 row; a Dim inside the loop
                                                                    ' would otherwise keep the previous row's value.
                                                                    z = 0
                                                                    ' Same first-match chain as in the n = 2 branch: the
                                                                    ' 31 value equal to vPoz is dropped and the other
                                                                    ' two are kept in column order. When two values are
                                                                    ' equal, the earliest case wins.
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31
                                                                                vPoz20___ = vSost31_
                                                                                vPoz20____ = vSost31__
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31_
                                                                                vPoz20___ = vSost31
                                                                                vPoz20____ = vSost31__
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    If z = 0 Then
                                                                        Select Case vPoz
                                                                            Case vSost31__
                                                                                vPoz20___ = vSost31
                                                                                vPoz20____ = vSost31_
                                                                                z = 1
                                                                        End Select
                                                                    End If
                                                                    ' The kept pair is now set for this B20 row, and the
                                                                    ' 15 search below is keyed on it.
                                                                    If z = 1 Then
                                                                        If True Then
                                                                            ' The Protivnik 15 table is rescanned in full for
                                                                            ' each B20 row that reaches here.
                                                                            For i15 = 0 To vNumPozicProtivnik15 - 1
                                                                                vPoz = vPozicProtivnik15(i15, 0)
                                                                                Select Case vPoz
                                                                                    ' A 15 row continues when its cell equals either
                                                                                    ' kept value. When the two kept values are equal,
                                                                                    ' both Case items are the same test.
                                                                                    Case vPoz20___, vPoz20____
                                                                                        ' Column reads match the n = 2 branch: columns 1 and
                                                                                        ' 2 feed the shared-value tests, column 3 is the
                                                                                        ' coordinate, and columns 6 and 7 are the values
                                                                                        ' passed to fAdvantage_prize_4Z.
                                                                                        vPoz15 = vPozicProtivnik15(i15, 0)
                                                                                        vSost15 = vPozicProtivnik15(i15, 1)
                                                                                        vSost15_ = vPozicProtivnik15(i15, 2)
                                                                                        vCoord15_ = vPozicProtivnik15(i15, 6)
                                                                                        vCoord15__ = vPozicProtivnik15(i15, 7)
                                                                                        ' A 15 row whose coordinate repeats vCoord31,
                                                                                        ' vCoord27 or vCoord27_ is dropped here, as in the n
                                                                                        ' = 2 branch.
                                                                                        vCoord15 = vPozicProtivnik15(i15, 3)
                                                                                        ' Same coordinate and column 6/7 tests as the n = 2
                                                                                        ' branch, using fAdvantage_prize_4Z.
                                                                                        If vCoord15 <> vCoord31 And vCoord15 <> vCoord27 And vCoord15 <> vCoord27_ And f2.fAdvantage_prize_4Z(vCoord15_) = False And f2.fAdvantage_prize_4Z(vCoord15__) = False Then

                                                                                            ' s is reset for each 15 row and set to 1 once the
                                                                                            ' unmatched kept value is found. The first case wins
                                                                                            ' when the kept values are equal.
                                                                                            Dim s As Integer
                                                                                            s = 0
                                                                                            ' With kept values 7 and 19, a row at 7 leaves
                                                                                            ' vPoz20_____ = 19, and a row at 19 leaves 7.
                                                                                            If s = 0 Then
                                                                                                Select Case vPoz
                                                                                                    Case vPoz20___
                                                                                                        vPoz20_____ = vPoz20____
                                                                                                        s = 1
                                                                                                End Select
                                                                                            End If
                                                                                            If s = 0 Then
                                                                                                Select Case vPoz
                                                                                                    Case vPoz20____
                                                                                                        vPoz20_____ = vPoz20___
                                                                                                        s = 1
                                                                                                End Select
                                                                                            End If
                                                                                            If s = 1 Then

                                                                                                ' The unmatched kept value must give False from
                                                                                                ' fAdvantage_prize_4Z before the shared-value search
                                                                                                ' runs.
                                                                                                If f2.fAdvantage_prize_4Z(vPoz20_____) = False Then

                                                                                                    ' r is reset for each pass here too, so a shared
                                                                                                    ' value found for an earlier 15 row cannot carry
                                                                                                    ' over.
                                                                                                    Dim r As Integer
                                                                                                    r = 0
                                                                                                    ' Same first-match order of shared-value tests as in
                                                                                                    ' the n = 2 branch.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15
                                                                                                            Case vSost27
                                                                                                                vPoz20______ = vSost27_
                                                                                                                vPoz20_______ = vSost15_
                                                                                                                vSost20______ = vSost15
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Each later test runs only while r is still 0, so
                                                                                                    ' once a pair matches, the later pairs are not
                                                                                                    ' compared even if they are also equal. Example:
                                                                                                    ' vSost15 = 9, vSost15_ = 9 and vSost27 = 9 match at
                                                                                                    ' the first test, giving vPoz20_______ = 9.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15
                                                                                                            Case vSost27_
                                                                                                                vPoz20______ = vSost27
                                                                                                                vPoz20_______ = vSost15_
                                                                                                                vSost20______ = vSost15
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Third pair: column 2 of the 15 row against column
                                                                                                    ' 1 of the 27 row. The 15 row's column 1 value
                                                                                                    ' becomes its unshared one.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15_
                                                                                                            Case vSost27
                                                                                                                vPoz20______ = vSost27_
                                                                                                                vPoz20_______ = vSost15
                                                                                                                vSost20______ = vSost15_
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If
                                                                                                    ' Last pair: both column 2 values. The two column 1
                                                                                                    ' values then become the unshared ones.
                                                                                                    If r = 0 Then
                                                                                                        Select Case vSost15_
                                                                                                            Case vSost27_
                                                                                                                vPoz20______ = vSost27
                                                                                                                vPoz20_______ = vSost15
                                                                                                                vSost20______ = vSost15_
                                                                                                                r = 1
                                                                                                        End Select
                                                                                                    End If

                                                                                                    ' With r = 0 the rows share no value, and the scan
                                                                                                    ' moves on to the next 15 row under the same 31, 27
                                                                                                    ' and B20 rows.
                                                                                                    If r = 1 Then
                                                                                                        ' The shared value must differ from vSost20, and
                                                                                                        ' both unshared values must give False from
                                                                                                        ' fAdvantage_prize_4Z. All three tests run, because
                                                                                                        ' And does not short-circuit.
                                                                                                        If f2.fAdvantage_prize_4Z(vPoz20______) = False And f2.fAdvantage_prize_4Z(vPoz20_______) = False And vSost20______ <> vSost20 Then
                                                                                                            ' Unlike the n = 2 branch, the cell must pass
                                                                                                            ' fCourseIsResolved_2 both with n (which is 1 here)
                                                                                                            ' and with 2. The same And/Or precedence applies to
                                                                                                            ' Igrok, and every call here runs regardless of the
                                                                                                            ' others' results.
                                                                                                            If f2.fCourseIsResolved_2(vPoz20, n) And f2.fCourseIsResolved_2(vPoz20, 2) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPoz20) = False Or Igrok = "0") Then
                                                                                                                ' This is the same field the n = 2 branch writes, so
                                                                                                                ' vPozicIgrok alone does not show which table set
                                                                                                                ' produced the move; the n passed in does.
                                                                                                                vPozicIgrok = vPoz20
                                                                                                                ' As in the n = 2 branch, vFlag3 is set to 1 only
                                                                                                                ' together with a write of vPozicIgrok.
                                                                                                                vFlag3 = 1
                                                                                                                ' Leaves all five nested loops and their Select
                                                                                                                ' blocks in one step, so no later Protivnik row is
                                                                                                                ' examined once a move is recorded.
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If

                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next i15
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next i20
                                                End If
                                        End Select
                                    Next i27
                                End If
                        End Select
                    Next i31
                End If


            Next i
        End If

    End Sub
#End Region

End Class

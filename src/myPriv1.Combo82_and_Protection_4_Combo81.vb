Imports Microsoft.VisualBasic.ControlChars

Partial Public Class myPriv1

    '----------------------------------------------------------------------------------------------------------------
    Private Sub fCombo82(ByVal n As Integer)
        ' This looks for a chain through the position tables 13, 20, 24, 15 and 24 again. n = 2
        ' reads the Igrok tables, n = 1 the Protivnik tables, and any other value does nothing.
        ' Each level takes only rows whose column 0 is one of the positions left over from the
        ' level above, and passes the positions it did not match down to the next level. The first
        ' chain that passes every check wins: its final position goes into
        ' myGlobalData.vPozicIgrok, vFlag3 becomes 1 and the routine returns. The row order of the
        ' tables therefore decides which move is chosen. When no chain passes, or a row count is 0
        ' (For 0 To -1 runs no times), neither vPozicIgrok nor vFlag3 is touched.
        Dim i3 As Integer, i5 As Integer, i1 As Integer, i2 As Integer, ii1 As Integer, ii0 As Integer
        ' Every local here is a procedure-level Integer and starts at 0 on each call. Values left
        ' by an earlier loop row stay in place, but on each path through this procedure a local is
        ' assigned in the current row before any check reads it. A stale ip_p1, i30b_p or i30bx_p
        ' from an earlier row therefore never decides a later row.
        Dim i0 As Integer, i12 As Integer, i7 As Integer
        ' i10 and i4 take columns 3 and 4 of the matched table-20 row. ii is the 0/1 result of the
        ' table-20 start test, and i2x holds column 6 of the current table-13 row.
        Dim i4 As Integer, i6 As Integer, i10 As Integer, i11 As Integer, i2x As Integer, ii As Integer

        ' i11x and i12x take columns 4 and 5 of the first matching table-24 row and go only to the
        ' side's rejection function. i9 and i20 hold that row's columns 2 and 3 until the next
        ' first-level table-24 row replaces them.
        Dim i13 As Integer, i30 As Integer, i31 As Integer, i9 As Integer, i20 As Integer, i11x As Integer, i12x As Integer
        ' ipr_p is the row index into table 15 for whichever side is running. The n = 1 branch
        ' reuses it to walk vPozicProtivnik15.
        Dim ipr_p As Integer

        ' i44x is the third of the three table-13 positions left after the table-20 match. i45x
        ' takes column 1 of the first table-24 row.
        Dim i44x As Integer, i45x As Integer
        Dim i43 As Integer
        ' iFound24 and iFound24b are 0/1 flags for the two table-24 splits. Each is cleared before
        ' its cascade of equality checks and set by the first check that matches, so the later
        ' checks in that cascade do nothing.
        Dim i1004 As Integer, iFound24b As Integer, iFound24 As Integer

        ' ii260, ii250 and ii251 record whether the current first table-24 row, table-15 row and
        ' second table-24 row starts at an allowed position. A value of 1 means the row is used.
        Dim ii250 As Integer, ii260 As Integer
        Dim ii251 As Integer
        ' ip_p1 and ip_p2 are the two positions still open after the first table-24 match. i7x
        ' keeps column 0 of that same table-24 row, and ii_p holds column 7 of the table-13 row.
        Dim i6x As Integer, ii_p As Integer, i7x As Integer, ip_p1 As Integer, ip_p2 As Integer
        ' The b_p names hold columns of the current table-15 row: 0 in i11b_p, 1 and 2 in i45b_p
        ' and i12b_p, 3 in i7b_p, 6 and 7 in i152b_p and i152bx_p. i30b_p holds whichever of ip_p1
        ' and ip_p2 that row did not start from.
        Dim i11b_p As Integer, i45b_p As Integer, i12b_p As Integer, i152b_p As Integer, i152bx_p As Integer, i7b_p As Integer, i30b_p As Integer
        ' These hold the second table-24 row: i43b_p is column 0, i11bx_p column 1, i93b_p and
        ' i63b_p columns 2 and 3, i45bx_p and i12bx_p columns 4 and 5. i30bx_p is whichever of
        ' i45b_p and i12b_p that row did not start from, and i7b_px is its row index.
        Dim i7b_px As Integer, i11bx_p As Integer, i45bx_p As Integer, i12bx_p As Integer, i93b_p As Integer, i63b_p As Integer, i43b_p As Integer, i30bx_p As Integer
        '==========================================================================
        If n = 2 Then
            ' Rows of table 13 are read up to column 9, so vPozicIgrok13 must hold at least
            ' vNumPozicIgrok13 rows of 10 columns. Columns 0, 3, 4 and 5 are the four positions a
            ' chain may start from. Columns 8 and 9 gate the row, and columns 6 and 7 are kept for
            ' the exclusion test at the table-15 level.
            For i3 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                i0 = myGlobalData.vPozicIgrok13(i3, 0) '第一个
                i2 = myGlobalData.vPozicIgrok13(i3, 3)
                ii1 = myGlobalData.vPozicIgrok13(i3, 4)
                ii0 = myGlobalData.vPozicIgrok13(i3, 5)
                ' Columns 8 and 9 are tested before table 20 is scanned. A row that fails here
                ' costs two calls instead of a full walk through tables 20, 24, 15 and 24.
                i1 = myGlobalData.vPozicIgrok13(i3, 8)
                i5 = myGlobalData.vPozicIgrok13(i3, 9)
                ' Columns 6 and 7 are held unchanged through the table-20 and table-24 levels.
                ' Example: if they hold 40 and 41, any table-15 row whose column 3 is 40 or 41 is
                ' rejected further down.
                i2x = myGlobalData.vPozicIgrok13(i3, 6)
                ii_p = myGlobalData.vPozicIgrok13(i3, 7)
                ' VB's Or evaluates both operands, so fAdvantage_loss runs for both i1 and i5 even
                ' when the first call already rejects the row.
                If Not (myGlobalData.f2.fAdvantage_loss(i1) Or myGlobalData.f2.fAdvantage_loss(i5)) Then
                    ' The table-20 scan starts again at row 0 for each table-13 row that passes,
                    ' so one table-20 row can be tried under several table-13 rows. With R13 and
                    ' R20 rows, the start test runs up to R13 × R20 times. The upper bound is
                    ' evaluated once, when the loop begins.
                    For i6 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        ' i12 serves twice: as the key for the Select Case below and, after a
                        ' match, as the position that is dropped from the four.
                        i12 = myGlobalData.vPozicIgrok20(i6, 0) '第二个
                        ' A table-20 row takes part only when its column 0 equals one of the four
                        ' positions of the current table-13 row.
                        Select Case i12
                            ' A Case list matches when i12 equals any listed value. If several of
                            ' the four positions are equal, the row still matches, and ii records
                            ' only yes or no.
                            Case i0, i2, ii1, ii0
                                ii = 1
                            Case Else
                                ii = 0
                        End Select
                        If ii = 1 Then
                            ' i6x receives the same column 0 as i12, so both hold the matched
                            ' position of this table-20 row.
                            i6x = myGlobalData.vPozicIgrok20(i6, 0)
                            ' Column 1, held in i30, is the only table-20 column that any check at
                            ' this level tests. The row is dropped when fAdvantage_loss(i30)
                            ' returns True.
                            i30 = myGlobalData.vPozicIgrok20(i6, 1)
                            i10 = myGlobalData.vPozicIgrok20(i6, 3)
                            i4 = myGlobalData.vPozicIgrok20(i6, 4)
                            i31 = myGlobalData.vPozicIgrok20(i6, 5)
                            If Not myGlobalData.f2.fAdvantage_loss(i30) Then
                                ' i1004 is reused further down, at the table-15 level. This works
                                ' only because the value set here is read once, at the If before
                                ' the table-24 loop starts, and is reset for every table-20 row.
                                ' Reading i1004 again after the inner loops would see the inner
                                ' value.
                                i1004 = 0
                                '=====================================
                                If i1004 = 0 Then
                                    ' These four checks split the four table-13 positions into the
                                    ' one that matched (i12) and the three others (i13, i43,
                                    ' i44x), tested in the fixed order i0, i2, ii1, ii0. Example:
                                    ' columns 0, 3, 4, 5 = 10, 11, 12, 13 with i12 = 12 give i13 =
                                    ' 10, i43 = 11, i44x = 13. When two of the four positions are
                                    ' equal, the first check that matches wins, so the matched
                                    ' value can still appear among the three others.
                                    If i12 = i0 Then
                                        ' When the match is on column 0, the other three keep
                                        ' their column order 3, 4, 5.
                                        i13 = i2 : i43 = ii1 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = i2 Then
                                        ' When the match is on column 3, the others come out in
                                        ' column order 0, 4, 5.
                                        i13 = i0 : i43 = ii1 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = ii1 Then
                                        ' When the match is on column 4, the others come out in
                                        ' column order 0, 3, 5.
                                        i13 = i0 : i43 = i2 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = ii0 Then
                                        ' When the match is on column 5, the others come out in
                                        ' column order 0, 3, 4.
                                        i13 = i0 : i43 = i2 : i44x = ii1
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 1 Then
                                    ' A table-20 row reaches this point only when i12 equals one
                                    ' of the four positions, so one of the four checks above
                                    ' always sets i1004 to 1. This block therefore runs for every
                                    ' accepted table-20 row, and the constant condition adds no
                                    ' further test.
                                    If (True) Then
                                        ' Table-24 rows are read up to column 5, and only rows
                                        ' whose column 0 is one of the three remaining positions
                                        ' are used. Columns 1, 4 and 5 gate the row. Columns 2 and
                                        ' 3 (i9, i20) are kept for comparison with the second
                                        ' table-24 row, and column 0 is kept as i7x.
                                        For i7 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                            ' The first table-24 scan starts at row 0 for every
                                            ' accepted table-20 row, independent of any earlier
                                            ' scan.
                                            i11 = myGlobalData.vPozicIgrok24(i7, 0) '第三个
                                            Select Case i11
                                                ' Only i13, i43 and i44x are allowed here. The
                                                ' position matched at table 20 is left out unless a
                                                ' duplicate in the table-13 row also puts it among
                                                ' these three.
                                                Case i13, i43, i44x
                                                    ii260 = 1
                                                Case Else
                                                    ii260 = 0
                                            End Select
                                            If ii260 = 1 Then
                                                i45x = myGlobalData.vPozicIgrok24(i7, 1)
                                                i11x = myGlobalData.vPozicIgrok24(i7, 4)
                                                i12x = myGlobalData.vPozicIgrok24(i7, 5)
                                                i9 = myGlobalData.vPozicIgrok24(i7, 2)
                                                i20 = myGlobalData.vPozicIgrok24(i7, 3)
                                                ' i7x, column 0 of this row, stays fixed for the
                                                ' rest of the chain. It is compared with columns 4
                                                ' and 5 of the second table-24 row, so that row
                                                ' cannot point back to this start.
                                                i7x = myGlobalData.vPozicIgrok24(i7, 0)
                                                ' Not applies to each call before And combines them.
                                                ' Since And does not short-circuit, all three
                                                ' fAdvantage_loss calls run for every row that
                                                ' reaches this line, even when the first already
                                                ' returns True.
                                                If Not (myGlobalData.f2.fAdvantage_loss(i45x)) And Not (myGlobalData.f2.fAdvantage_loss(i11x)) And Not (myGlobalData.f2.fAdvantage_loss(i12x)) Then
                                                    ' iFound24 is cleared for each first-level table-24
                                                    ' row, so a split from an earlier row cannot carry
                                                    ' into this one. Since ii260 = 1 means i11 equals
                                                    ' one of i13, i43 and i44x, one of the three checks
                                                    ' below always sets it.
                                                    iFound24 = 0
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        ' This is the same split one level down: the matched
                                                        ' position is dropped and the other two go to ip_p1
                                                        ' and ip_p2. Continuing the example, i13, i43, i44x
                                                        ' = 10, 11, 13 with i11 = 11 give ip_p1 = 10 and
                                                        ' ip_p2 = 13. The order of the checks is i13, i43,
                                                        ' i44x, so duplicates resolve to the first match.
                                                        If i11 = i13 Then
                                                            ip_p1 = i43
                                                            ip_p2 = i44x
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        If i11 = i43 Then
                                                            ' When the match is on i43, i13 and i44x stay open,
                                                            ' in that order.
                                                            ip_p1 = i13
                                                            ip_p2 = i44x
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        If i11 = i44x Then
                                                            ' When the match is on i44x, i13 and i43 stay open,
                                                            ' in that order.
                                                            ip_p1 = i13
                                                            ip_p2 = i43
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 1 Then
                                                        ' Every row that passed the three gate calls reaches
                                                        ' this point with iFound24 = 1, so the constant
                                                        ' condition opens the table-15 scan for each of
                                                        ' them.
                                                        If (True) Then
                                                            ' The table-15 row must start at one of the two
                                                            ' positions still open, ip_p1 or ip_p2. Its rows are
                                                            ' read up to column 7.
                                                            For ipr_p = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                ii250 = 1
                                                                ' ii250 starts at 1 and only Case Else clears it.
                                                                ' The empty Case arm is what keeps a matching row;
                                                                ' without it every row would fall into Case Else.
                                                                Select Case myGlobalData.vPozicIgrok15(ipr_p, 0)
                                                                    ' ip_p1 and ip_p2 can be equal when the table-13 row
                                                                    ' repeats a position. A row starting at that one
                                                                    ' value is then accepted.
                                                                    Case ip_p1, ip_p2
                                                                    Case Else
                                                                        ii250 = 0
                                                                End Select
                                                                If ii250 = 1 Then
                                                                    ' i11b_p is the start of the row. It is used only to
                                                                    ' decide which of ip_p1 and ip_p2 is left over.
                                                                    i11b_p = myGlobalData.vPozicIgrok15(ipr_p, 0)
                                                                    ' i45b_p and i12b_p also fix i30bx_p later:
                                                                    ' whichever of the two the second table-24 row does
                                                                    ' not start from must make fAdvantage_loss return
                                                                    ' False.
                                                                    i45b_p = myGlobalData.vPozicIgrok15(ipr_p, 1)
                                                                    i12b_p = myGlobalData.vPozicIgrok15(ipr_p, 2)
                                                                    ' Columns 6 and 7 are checked with
                                                                    ' fNotToLoseAdvantage, which must return True.
                                                                    ' Table-13 columns 8 and 9 and the first table-24
                                                                    ' gates use fAdvantage_loss, which must return
                                                                    ' False.
                                                                    i152b_p = myGlobalData.vPozicIgrok15(ipr_p, 6)
                                                                    i152bx_p = myGlobalData.vPozicIgrok15(ipr_p, 7)
                                                                    ' i7b_p, column 3, serves two exclusions: here
                                                                    ' against columns 6 and 7 of the table-13 row, and
                                                                    ' later against columns 2 and 3 of the second
                                                                    ' table-24 row.
                                                                    i7b_p = myGlobalData.vPozicIgrok15(ipr_p, 3)

                                                                    ' Column 3 of the table-15 row must not equal column
                                                                    ' 6 or 7 of the current table-13 row. Columns 6 and
                                                                    ' 7 of the table-15 row are tested with
                                                                    ' fNotToLoseAdvantage. All the And operands are
                                                                    ' evaluated, so both fNotToLoseAdvantage calls run
                                                                    ' whenever this line is reached.
                                                                    If (Not (i7b_p = i2x) And Not (i7b_p = ii_p) And _
                                                                        myGlobalData.f2.fNotToLoseAdvantage(i152b_p, -1, -1, 0) And _
                                                                        myGlobalData.f2.fNotToLoseAdvantage(i152bx_p, -1, -1, 0)) Then
                                                                        ' ii250 = 1 already means column 0 equals ip_p1 or
                                                                        ' ip_p2, so one of the next two checks always sets
                                                                        ' i1004 to 1.
                                                                        i1004 = 0
                                                                        '=====================================
                                                                        If i1004 = 0 Then
                                                                            ' The last open position is whichever of ip_p1,
                                                                            ' ip_p2 this row did not start from. In the running
                                                                            ' example ip_p1 = 10 and ip_p2 = 13, so a row
                                                                            ' starting at 13 leaves i30b_p = 10. That position
                                                                            ' must also pass fNotToLoseAdvantage before the
                                                                            ' search goes on.
                                                                            If i11b_p = ip_p1 Then
                                                                                ' When ip_p1 equals ip_p2, both checks could match.
                                                                                ' The first wins, and i30b_p then equals the start
                                                                                ' position itself.
                                                                                i30b_p = ip_p2
                                                                                i1004 = 1
                                                                            End If
                                                                        End If
                                                                        '=====================================
                                                                        If i1004 = 0 Then
                                                                            If i11b_p = ip_p2 Then
                                                                                i30b_p = ip_p1
                                                                                i1004 = 1
                                                                            End If
                                                                        End If
                                                                        '=====================================
                                                                        If i1004 = 1 Then
                                                                            ' The leftover position is tested in the same sense
                                                                            ' as columns 6 and 7: fNotToLoseAdvantage must
                                                                            ' return True. The trailing arguments -1, -1, 0 are
                                                                            ' the same as in both column tests above.
                                                                            If myGlobalData.f2.fNotToLoseAdvantage(i30b_p, -1, -1, 0) Then
                                                                                '===================
                                                                                For i7b_px = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                    ' The second pass over table 24 looks for a row
                                                                                    ' starting at column 1 or 2 of the table-15 row
                                                                                    ' (i45b_p or i12b_p). i9, i20 and i7x from the first
                                                                                    ' pass stay fixed meanwhile.
                                                                                    ii251 = 1
                                                                                    ' Rows are matched only on column 0. If this scan
                                                                                    ' reaches the row the first table-24 scan chose,
                                                                                    ' that row's columns 2 and 3 equal i9 and i20, so
                                                                                    ' the pair test below skips it.
                                                                                    Select Case myGlobalData.vPozicIgrok24(i7b_px, 0)
                                                                                        Case i45b_p, i12b_p
                                                                                        Case Else
                                                                                            ii251 = 0
                                                                                    End Select
                                                                                    If ii251 = 1 Then
                                                                                        ' The column layout is that of the first scan under
                                                                                        ' new names: column 1 goes to i11bx_p, column 4 to
                                                                                        ' i45bx_p and column 5 to i12bx_p.
                                                                                        i11bx_p = myGlobalData.vPozicIgrok24(i7b_px, 1)
                                                                                        i45bx_p = myGlobalData.vPozicIgrok24(i7b_px, 4)
                                                                                        i12bx_p = myGlobalData.vPozicIgrok24(i7b_px, 5)
                                                                                        ' i93b_p, column 2, is also the second argument of
                                                                                        ' all three fNotToLoseAdvantage calls below, so the
                                                                                        ' gate on this row depends on its own column 2.
                                                                                        i93b_p = myGlobalData.vPozicIgrok24(i7b_px, 2)
                                                                                        i63b_p = myGlobalData.vPozicIgrok24(i7b_px, 3)
                                                                                        ' i43b_p, column 0, is the candidate that is stored
                                                                                        ' as the move if every remaining test passes.
                                                                                        i43b_p = myGlobalData.vPozicIgrok24(i7b_px, 0)
                                                                                        ' And binds tighter than Or, so this reads (i9 =
                                                                                        ' i93b_p And i20 = i63b_p) Or (i20 = i93b_p And i9 =
                                                                                        ' i63b_p). A row whose columns 2 and 3 form the same
                                                                                        ' pair as the first table-24 row, in either order,
                                                                                        ' falls into the empty Then and is skipped. Example:
                                                                                        ' i9 = 5 and i20 = 7 skip rows holding 5, 7 and 7,
                                                                                        ' 5, but not 5, 8. A row that remains must also have
                                                                                        ' columns 2 and 3 unequal to column 3 of the
                                                                                        ' table-15 row and columns 4 and 5 unequal to i7x.
                                                                                        ' Its columns 1, 4 and 5 must pass
                                                                                        ' fNotToLoseAdvantage with i93b_p as the second
                                                                                        ' argument.
                                                                                        If i9 = i93b_p And i20 = i63b_p Or i20 = i93b_p And i9 = i63b_p Then
                                                                                        Else

                                                                                            '=====================================
                                                                                            If (Not (i93b_p = i7b_p)) And _
                                                                                                (Not (i63b_p = i7b_p)) And _
                                                                                                (Not (i45bx_p = i7x)) And _
                                                                                                (Not (i12bx_p = i7x)) And _
                                                                                                myGlobalData.f2.fNotToLoseAdvantage(i11bx_p, i93b_p, -1, 0) And _
                                                                                                myGlobalData.f2.fNotToLoseAdvantage(i45bx_p, i93b_p, -1, 0) And _
                                                                                                myGlobalData.f2.fNotToLoseAdvantage(i12bx_p, i93b_p, -1, 0) Then
                                                                                                ' ii251 = 1 means i43b_p equals i45b_p or i12b_p, so
                                                                                                ' one of the two checks below always sets iFound24b
                                                                                                ' to 1.
                                                                                                iFound24b = 0
                                                                                                '=====================================
                                                                                                If iFound24b = 0 Then
                                                                                                    ' i30bx_p becomes whichever of i45b_p, i12b_p this
                                                                                                    ' second table-24 row did not start from. If the two
                                                                                                    ' are equal, the first check wins.
                                                                                                    If i43b_p = i45b_p Then
                                                                                                        ' Example: with i45b_p = 8 and i12b_p = 9, a row
                                                                                                        ' starting at 9 skips this check and gets i30bx_p =
                                                                                                        ' 8 from the next one.
                                                                                                        i30bx_p = i12b_p
                                                                                                        iFound24b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                '=====================================
                                                                                                If iFound24b = 0 Then
                                                                                                    If i43b_p = i12b_p Then
                                                                                                        i30bx_p = i45b_p
                                                                                                        iFound24b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                '=====================================
                                                                                                If iFound24b = 1 Then
                                                                                                    ' And binds tighter than Or, so the side test reads
                                                                                                    ' Igrok = "0" Or (Igrok = "+" And
                                                                                                    ' fCourseIsResolved_2(...)). Any other value of
                                                                                                    ' Igrok rejects every chain. And and Or do not
                                                                                                    ' short-circuit, so fCourseIsResolved_2 and
                                                                                                    ' fAdvantage_loss are both called even when Igrok is
                                                                                                    ' "0". AndAlso or OrElse would skip those calls.
                                                                                                    If (Not (myGlobalData.f2.fAdvantage_loss(i30bx_p)) And _
                                                                                                        (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And myGlobalData.f2.fCourseIsResolved_2(i43b_p, n))) Then
                                                                                                        ' The stored move is column 0 of the second table-24
                                                                                                        ' row, which is always i45b_p or i12b_p. Exit Sub
                                                                                                        ' leaves all five loops, so later rows are never
                                                                                                        ' tried.
                                                                                                        myGlobalData.vPozicIgrok = i43b_p
                                                                                                        ' A failed search leaves vFlag3 unchanged. A value
                                                                                                        ' of 1 after the call therefore shows that this call
                                                                                                        ' found a move only when the flag was not already 1
                                                                                                        ' before it.
                                                                                                        vFlag3 = 1
                                                                                                        ' Leaving here also skips the n = 1 block, which
                                                                                                        ' would not run for n = 2 anyway.
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If

                                                                                    End If
                                                                                Next
                                                                                '=======================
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
            Next
        End If
        ' This is a separate If rather than ElseIf. Since n cannot be both 1 and 2, at most one of
        ' the two blocks runs per call.
        If n = 1 Then
            ' This is the opponent side: the same chain as for n = 2, run over the Protivnik
            ' tables. fAdvantage_prize_4Z and fAdvantage_prize stand where fAdvantage_loss and
            ' fNotToLoseAdvantage stand above, and the column layout is the same, up to column 9.
            For i3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' The opponent branch reads the same columns into the same locals, so each local
                ' keeps its meaning from the player branch.
                i0 = myGlobalData.vPozicProtivnik13(i3, 0) '第一个
                i2 = myGlobalData.vPozicProtivnik13(i3, 3)
                ii1 = myGlobalData.vPozicProtivnik13(i3, 4)
                ii0 = myGlobalData.vPozicProtivnik13(i3, 5)
                i1 = myGlobalData.vPozicProtivnik13(i3, 8)
                ' Example: if fAdvantage_prize_4Z returns False for both column 8 and column 9,
                ' the Not of the Or is True and the table-20 scan runs. One True result skips the
                ' whole table-13 row.
                i5 = myGlobalData.vPozicProtivnik13(i3, 9)
                i2x = myGlobalData.vPozicProtivnik13(i3, 6)
                ii_p = myGlobalData.vPozicProtivnik13(i3, 7)
                ' Both calls run, since Or does not short-circuit.
                If Not (myGlobalData.f2.fAdvantage_prize_4Z(i1) Or myGlobalData.f2.fAdvantage_prize_4Z(i5)) Then
                    ' As in the player branch, the table-20 scan restarts at row 0 for each
                    ' accepted table-13 row.
                    For i6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        i12 = myGlobalData.vPozicProtivnik20(i6, 0) '第二个
                        Select Case i12
                            ' A table-20 row joins only when its column 0 matches one of the four
                            ' table-13 positions. Duplicates among the four still give a single
                            ' yes.
                            Case i0, i2, ii1, ii0
                                ii = 1
                            Case Else
                                ii = 0
                        End Select
                        If ii = 1 Then
                            ' i6x again receives the same column 0 as i12.
                            i6x = myGlobalData.vPozicProtivnik20(i6, 0)
                            ' Column 1 is the only table-20 value that is tested at this level.
                            i30 = myGlobalData.vPozicProtivnik20(i6, 1)
                            i10 = myGlobalData.vPozicProtivnik20(i6, 3)
                            i4 = myGlobalData.vPozicProtivnik20(i6, 4)
                            i31 = myGlobalData.vPozicProtivnik20(i6, 5)
                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(i30)) Then
                                ' i1004 is cleared for each accepted table-20 row. ii = 1
                                ' guarantees a match, so one of the four checks below always sets
                                ' it.
                                i1004 = 0
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = i0 Then
                                        ' The split keeps the same order as in the player branch,
                                        ' so the same four positions yield the same three open
                                        ' positions on either side.
                                        i13 = i2 : i43 = ii1 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = i2 Then
                                        i13 = i0 : i43 = ii1 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = ii1 Then
                                        i13 = i0 : i43 = i2 : i44x = ii0
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 0 Then
                                    If i12 = ii0 Then
                                        i13 = i0 : i43 = i2 : i44x = ii1
                                        i1004 = 1
                                    End If
                                End If
                                '=====================================
                                If i1004 = 1 Then
                                    ' i1004 is always 1 at this point, so the constant condition
                                    ' opens the first opponent table-24 scan.
                                    If (True) Then
                                        ' Each accepted table-20 row starts this table-24 scan
                                        ' from row 0.
                                        For i7 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            i11 = myGlobalData.vPozicProtivnik24(i7, 0) '第三个
                                            Select Case i11
                                                ' Only the three positions left after the table-20
                                                ' match can open a table-24 row here.
                                                Case i13, i43, i44x
                                                    ii260 = 1
                                                Case Else
                                                    ii260 = 0
                                            End Select
                                            If ii260 = 1 Then
                                                i45x = myGlobalData.vPozicProtivnik24(i7, 1)
                                                i11x = myGlobalData.vPozicProtivnik24(i7, 4)
                                                i12x = myGlobalData.vPozicProtivnik24(i7, 5)
                                                ' Columns 2 and 3 (i9, i20) and column 0 (i7x) of
                                                ' this row stay fixed for the whole inner search.
                                                ' They are compared against the second opponent
                                                ' table-24 row.
                                                i9 = myGlobalData.vPozicProtivnik24(i7, 2)
                                                i20 = myGlobalData.vPozicProtivnik24(i7, 3)
                                                i7x = myGlobalData.vPozicProtivnik24(i7, 0)
                                                ' Each of columns 1, 4 and 5 must make
                                                ' fAdvantage_prize_4Z return False. All three calls
                                                ' run, because And does not short-circuit.
                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(i45x)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(i11x)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(i12x)) Then
                                                    ' iFound24 is cleared for each row. Since ii260 = 1,
                                                    ' one of the three checks below always sets it to 1.
                                                    iFound24 = 0
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        If i11 = i13 Then
                                                            ' Example: i13, i43, i44x = 4, 5, 6 with i11 = 4
                                                            ' leave ip_p1 = 5 and ip_p2 = 6.
                                                            ip_p1 = i43
                                                            ip_p2 = i44x
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        If i11 = i43 Then
                                                            ip_p1 = i13
                                                            ip_p2 = i44x
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 0 Then
                                                        If i11 = i44x Then
                                                            ip_p1 = i13
                                                            ip_p2 = i43
                                                            iFound24 = 1
                                                        End If
                                                    End If
                                                    '=====================================
                                                    If iFound24 = 1 Then
                                                        If (True) Then
                                                            ' The opponent table-15 scan restarts from row 0 for
                                                            ' each split found above, and only rows starting at
                                                            ' ip_p1 or ip_p2 go on.
                                                            For ipr_p = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                ' As in the player branch, the empty Case arm keeps
                                                                ' ii250 at 1 for a matching row.
                                                                ii250 = 1
                                                                Select Case myGlobalData.vPozicProtivnik15(ipr_p, 0)
                                                                    Case ip_p1, ip_p2
                                                                    Case Else
                                                                        ii250 = 0
                                                                End Select
                                                                If ii250 = 1 Then
                                                                    ' i11b_p, the start of the row, only decides which
                                                                    ' of ip_p1 and ip_p2 is left over.
                                                                    i11b_p = myGlobalData.vPozicProtivnik15(ipr_p, 0)
                                                                    i45b_p = myGlobalData.vPozicProtivnik15(ipr_p, 1)
                                                                    i12b_p = myGlobalData.vPozicProtivnik15(ipr_p, 2)
                                                                    ' Columns 6 and 7 go to fAdvantage_prize with the
                                                                    ' same -1, -1, 0 trailing arguments that the player
                                                                    ' branch gives fNotToLoseAdvantage.
                                                                    i152b_p = myGlobalData.vPozicProtivnik15(ipr_p, 6)
                                                                    i152bx_p = myGlobalData.vPozicProtivnik15(ipr_p, 7)
                                                                    ' i7b_p, column 3, is compared with table-13 columns
                                                                    ' 6 and 7 just below, and later with columns 2 and 3
                                                                    ' of the second table-24 row.
                                                                    i7b_p = myGlobalData.vPozicProtivnik15(ipr_p, 3)

                                                                    ' These are the same exclusions as in the player
                                                                    ' branch. Column 3 of the table-15 row must differ
                                                                    ' from columns 6 and 7 of the table-13 row, and
                                                                    ' columns 6 and 7 must make fAdvantage_prize false.
                                                                    If (Not (i7b_p = i2x) And Not (i7b_p = ii_p) And Not (myGlobalData.f2.fAdvantage_prize(i152b_p, -1, -1, 0)) And _
                                                                        Not (myGlobalData.f2.fAdvantage_prize(i152bx_p, -1, -1, 0))) Then
                                                                        ' ii250 = 1 guarantees that column 0 is ip_p1 or
                                                                        ' ip_p2, so one of the next two checks always sets
                                                                        ' i1004.
                                                                        i1004 = 0
                                                                        '=====================================
                                                                        If i1004 = 0 Then
                                                                            If i11b_p = ip_p1 Then
                                                                                ' Example: ip_p1 = 5 and ip_p2 = 6 with a row
                                                                                ' starting at 5 leave i30b_p = 6.
                                                                                i30b_p = ip_p2
                                                                                i1004 = 1
                                                                            End If
                                                                        End If
                                                                        '=====================================
                                                                        If i1004 = 0 Then
                                                                            If i11b_p = ip_p2 Then
                                                                                i30b_p = ip_p1
                                                                                i1004 = 1
                                                                            End If
                                                                        End If
                                                                        '=====================================
                                                                        If i1004 = 1 Then
                                                                            ' The player branch requires fNotToLoseAdvantage to
                                                                            ' return True here. This side instead requires
                                                                            ' fAdvantage_prize to return False for the leftover
                                                                            ' position.
                                                                            If Not (myGlobalData.f2.fAdvantage_prize(i30b_p, -1, -1, 0)) Then
                                                                                '===================
                                                                                For i7b_px = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                    ' ii251 starts at 1, and only Case Else clears it
                                                                                    ' for a row whose column 0 is neither i45b_p nor
                                                                                    ' i12b_p.
                                                                                    ii251 = 1
                                                                                    Select Case myGlobalData.vPozicProtivnik24(i7b_px, 0)
                                                                                        Case i45b_p, i12b_p
                                                                                        Case Else
                                                                                            ii251 = 0
                                                                                    End Select
                                                                                    If ii251 = 1 Then
                                                                                        ' The row is split into the same locals as in the
                                                                                        ' player branch: column 1 to i11bx_p, columns 4 and
                                                                                        ' 5 to i45bx_p and i12bx_p, columns 2 and 3 to
                                                                                        ' i93b_p and i63b_p.
                                                                                        i11bx_p = myGlobalData.vPozicProtivnik24(i7b_px, 1)
                                                                                        i45bx_p = myGlobalData.vPozicProtivnik24(i7b_px, 4)
                                                                                        i12bx_p = myGlobalData.vPozicProtivnik24(i7b_px, 5)
                                                                                        i93b_p = myGlobalData.vPozicProtivnik24(i7b_px, 2)
                                                                                        i63b_p = myGlobalData.vPozicProtivnik24(i7b_px, 3)
                                                                                        ' i43b_p, column 0, is the candidate that is written
                                                                                        ' to vPozicIgrok if everything below holds.
                                                                                        i43b_p = myGlobalData.vPozicProtivnik24(i7b_px, 0)
                                                                                        ' This is the same skip as in the player branch: a
                                                                                        ' row whose columns 2 and 3 repeat i9, i20 in either
                                                                                        ' order is passed over, because And binds tighter
                                                                                        ' than Or.
                                                                                        If i9 = i93b_p And i20 = i63b_p Or i20 = i93b_p And i9 = i63b_p Then
                                                                                        Else

                                                                                            '=====================================
                                                                                            If (Not (i93b_p = i7b_p)) And _
                                                                                                (Not (i63b_p = i7b_p)) And _
                                                                                                (Not (i45bx_p = i7x)) And _
                                                                                                (Not (i12bx_p = i7x)) And _
                                                                                                Not (myGlobalData.f2.fAdvantage_prize(i11bx_p, i93b_p, -1, 0)) And _
                                                                                                Not (myGlobalData.f2.fAdvantage_prize(i45bx_p, i93b_p, -1, 0)) And _
                                                                                                Not (myGlobalData.f2.fAdvantage_prize(i12bx_p, i93b_p, -1, 0)) Then
                                                                                                ' ii251 = 1 guarantees that column 0 is i45b_p or
                                                                                                ' i12b_p, so one of the two checks below always sets
                                                                                                ' iFound24b.
                                                                                                iFound24b = 0
                                                                                                '=====================================
                                                                                                If iFound24b = 0 Then
                                                                                                    If i43b_p = i45b_p Then
                                                                                                        ' Example: i45b_p = 14 and i12b_p = 15 with a row
                                                                                                        ' starting at 14 give i30bx_p = 15.
                                                                                                        i30bx_p = i12b_p
                                                                                                        iFound24b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                '=====================================
                                                                                                If iFound24b = 0 Then
                                                                                                    If i43b_p = i12b_p Then
                                                                                                        i30bx_p = i45b_p
                                                                                                        iFound24b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                '=====================================
                                                                                                If iFound24b = 1 Then
                                                                                                    ' Here the side test reads myGlobalData.Protivnik,
                                                                                                    ' while fCourseIsResolved_2 still gets n = 1. As in
                                                                                                    ' the player branch, And binds before Or and every
                                                                                                    ' operand is evaluated.
                                                                                                    If (Not (myGlobalData.f2.fAdvantage_prize_4Z(i30bx_p)) And _
                                                                                                        (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And myGlobalData.f2.fCourseIsResolved_2(i43b_p, n))) Then
                                                                                                        ' Even on the opponent tables the result goes into
                                                                                                        ' vPozicIgrok. The player branch fills the same
                                                                                                        ' field, so the result lands there whichever n was
                                                                                                        ' passed.
                                                                                                        myGlobalData.vPozicIgrok = i43b_p
                                                                                                        ' vFlag3 gets the same value 1 as in the player
                                                                                                        ' branch. Neither field records which side's tables
                                                                                                        ' produced the move.
                                                                                                        vFlag3 = 1
                                                                                                        ' The search ends at the first passing chain on the
                                                                                                        ' opponent tables, so later rows in any of the five
                                                                                                        ' loops are never tried.
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If

                                                                                    End If
                                                                                Next
                                                                                '=======================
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
            Next
        End If
    End Sub
    ''' <summary>
    ''' This runs only when myGlobalData.Igrok is "+". It walks the opponent tables 20, 30, 15, 12,
    ''' 24, 15 and 20 again. On the first chain that passes, it stores column 0 of the outer
    ''' table-20 row in vPozicIgrok and sets vFlag3. Every position check here uses
    ''' fAdvantage_prize_4Z. With no match, or any empty table in the chain, nothing is written.
    ''' </summary>
    Private Sub fProtection_4_Combo81()
        ' Every local here is a procedure-level Integer. Each is assigned on the current path
        ' before any check reads it, so values left by earlier rows do not reach a later decision.
        Dim i3 As Integer, i1 As Integer, i2 As Integer
        Dim i0 As Integer, i12 As Integer, i7 As Integer
        Dim i6 As Integer, i11 As Integer

        Dim i13 As Integer, i14 As Integer, i30 As Integer, i31 As Integer, i9 As Integer, i11x As Integer, i12x As Integer
        ' i7b_p is column 3 of the first table-15 row. It is compared with columns 2 and 3 of the
        ' table-24 row and with column 3 of the second table-15 row.
        Dim i7b_p As Integer
        ' i25060 is the table-12 row index. i20264 and i20265 both take column 0 of that row, and
        ' i20650, i20653 and i20652 take columns 1, 2 and 3, the positions carried to table 24.
        Dim i25060 As Integer, i20264 As Integer, i20265 As Integer
        Dim i20650 As Integer, i20651 As Integer, i20652 As Integer, i20653 As Integer, i20655 As Integer
        ' ii00777, ii005205, ii003255 and ii00902 are 0/1 flags for the four split steps: table
        ' 12, table 24, second table 15 and final table 20.
        Dim ii00777 As Integer, i1_p As Integer
        Dim i210042 As Integer, i21012 As Integer
        ' The i81xx locals hold one table-24 row, from i8100 for column 0 through i8105 for column
        ' 5.
        Dim i8100 As Integer, i8101 As Integer, i8102 As Integer, i8103 As Integer, i8104 As Integer, i8105 As Integer
        Dim ii005205 As Integer, ip_p1 As Integer, ip_p2 As Integer
        Dim i2101208 As Integer, i2101208x As Integer
        Dim i11b_p As Integer, i45b_p As Integer, i12b_p As Integer, i152b_p As Integer, i152bx_p As Integer, i7bx_p As Integer
        Dim ii003255 As Integer, i30b_p As Integer
        Dim i201833 As Integer, i2108 As Integer, i11250_p As Integer
        Dim ii00902 As Integer, i30bx_p As Integer
        ' Only Igrok = "+" runs the search. For "0" or any other value the procedure returns
        ' without writing anything.
        If myGlobalData.Igrok = "+" Then
            '===================
            '===================

            For i3 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' Table-20 rows are read up to column 5. i13 is the position that may be returned.
                ' i30 must fail fAdvantage_prize_4Z and is then looked up in table 15.
                i13 = myGlobalData.vPozicProtivnik20(i3, 0)
                ' Example: an outer table-20 row with columns 0 and 1 = 3 and 17 keeps i13 = 3 as
                ' the candidate move and searches table 15 for a row starting at 17.
                i30 = myGlobalData.vPozicProtivnik20(i3, 1)
                i11 = myGlobalData.vPozicProtivnik20(i3, 3)
                i11x = myGlobalData.vPozicProtivnik20(i3, 4)
                i12x = myGlobalData.vPozicProtivnik20(i3, 5)
                ' An outer row whose column 1 makes fAdvantage_prize_4Z return True is skipped
                ' before any inner table is scanned.
                If Not (myGlobalData.f2.fAdvantage_prize_4Z(i30)) Then '2
                    For i6 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        ' Only one thing about table 30 matters: whether it has a row whose column
                        ' 0 equals i13. No other column of table 30 is read, and each such row
                        ' repeats the same inner search.
                        i12 = myGlobalData.vPozicProtivnik30(i6, 0) '3
                        ' The Select Case has one Case and no Case Else, so a table-30 row whose
                        ' column 0 differs from i13 does nothing and the scan moves on.
                        Select Case i12
                            Case i13
                                ' The table-15 scan starts from row 0 for each table-30 row that
                                ' matches i13.
                                For i7 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    ' The table-15 row must start at i30. Its columns 1 and 2 (i2,
                                    ' i9) are the two positions carried down, and column 3 (i7b_p)
                                    ' is kept to exclude rows further down.
                                    i1 = myGlobalData.vPozicProtivnik15(i7, 0)
                                    ' Only rows starting at i30, column 1 of the outer table-20
                                    ' row, pass. Other rows fall out of the Select Case with no
                                    ' action.
                                    Select Case i1
                                        Case i30
                                            ' i0 receives column 0 again, the same value as i1 and
                                            ' i30.
                                            i0 = myGlobalData.vPozicProtivnik15(i7, 0)
                                            i2 = myGlobalData.vPozicProtivnik15(i7, 1) '0
                                            i9 = myGlobalData.vPozicProtivnik15(i7, 2) 'r
                                            i14 = myGlobalData.vPozicProtivnik15(i7, 6)
                                            i31 = myGlobalData.vPozicProtivnik15(i7, 7)
                                            i7b_p = myGlobalData.vPozicProtivnik15(i7, 3)
                                            ' Both columns 6 and 7 of this table-15 row must make
                                            ' fAdvantage_prize_4Z return False. Both calls run
                                            ' regardless, because And does not short-circuit.
                                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(i14)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(i31)) Then
                                                ' Both nested conditions are constant True, so the
                                                ' table-12 scan runs for every table-15 row that
                                                ' passed the line above.
                                                If (True) Then '5
                                                    If (True) Then '6
                                                        ' The table-12 scan restarts at row 0 for each
                                                        ' accepted table-15 row.
                                                        For i25060 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                            ' Column 0 is read for every table-12 row before the
                                                            ' start test, while the other columns are read only
                                                            ' for rows that pass it.
                                                            i20265 = myGlobalData.vPozicProtivnik12(i25060, 0)
                                                            ' Table-12 rows must start at i2 or i9 and are read
                                                            ' up to column 5. Columns 1, 2 and 3 are the three
                                                            ' positions carried to table 24, and columns 4 and 5
                                                            ' gate the row.
                                                            If i20265 = i2 Or i20265 = i9 Then '6.1
                                                                ' i20264 receives column 0, the same value as
                                                                ' i20265.
                                                                i20264 = myGlobalData.vPozicProtivnik12(i25060, 0)
                                                                i20650 = myGlobalData.vPozicProtivnik12(i25060, 1)
                                                                i20653 = myGlobalData.vPozicProtivnik12(i25060, 2)
                                                                i20652 = myGlobalData.vPozicProtivnik12(i25060, 3)
                                                                i20651 = myGlobalData.vPozicProtivnik12(i25060, 4)
                                                                i20655 = myGlobalData.vPozicProtivnik12(i25060, 5)
                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(i20651)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(i20655)) Then
                                                                    ' ii00777 is cleared for each table-12 row. The row
                                                                    ' started at i2 or i9, so one of the two checks
                                                                    ' below always sets it.
                                                                    ii00777 = 0
                                                                    ' i1_p is whichever of i2, i9 this table-12 row did
                                                                    ' not start from. Example: i2 = 12 and i9 = 30 with
                                                                    ' a row starting at 30 give i1_p = 12. If i2 = i9,
                                                                    ' the first check wins and i1_p equals the start.
                                                                    If ii00777 = 0 Then
                                                                        If i20265 = i2 Then
                                                                            i1_p = i9 : ii00777 = 1
                                                                        End If
                                                                    End If
                                                                    If ii00777 = 0 Then
                                                                        If i20265 = i9 Then
                                                                            i1_p = i2 : ii00777 = 1
                                                                        End If
                                                                    End If
                                                                    '=============================
                                                                    '=============================
                                                                    If ii00777 = 1 Then
                                                                        ' The position that this table-12 row did not start
                                                                        ' from must also make fAdvantage_prize_4Z return
                                                                        ' False before table 24 is searched.
                                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(i1_p)) Then
                                                                            ' The table-24 scan restarts at row 0 for each
                                                                            ' table-12 row that passes.
                                                                            For i210042 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                i21012 = myGlobalData.vPozicProtivnik24(i210042, 0)
                                                                                ' A row joins only when its column 0 is one of the
                                                                                ' three table-12 positions. Or evaluates all three
                                                                                ' comparisons.
                                                                                If i21012 = i20650 Or i21012 = i20653 Or i21012 = i20652 Then
                                                                                    i8101 = myGlobalData.vPozicProtivnik24(i210042, 1)
                                                                                    i8104 = myGlobalData.vPozicProtivnik24(i210042, 4)
                                                                                    i8105 = myGlobalData.vPozicProtivnik24(i210042, 5)
                                                                                    i8102 = myGlobalData.vPozicProtivnik24(i210042, 2)
                                                                                    i8103 = myGlobalData.vPozicProtivnik24(i210042, 3)
                                                                                    i8100 = myGlobalData.vPozicProtivnik24(i210042, 0)
                                                                                    ' Columns 2 and 3 of the table-24 row must both
                                                                                    ' differ from i7b_p, column 3 of the first table-15
                                                                                    ' row. Columns 1, 4 and 5 gate the row.
                                                                                    If Not (i7b_p = i8102) And Not (i7b_p = i8103) _
                                                                                        And Not (myGlobalData.f2.fAdvantage_prize_4Z(i8101)) _
                                                                                        And Not (myGlobalData.f2.fAdvantage_prize_4Z(i8104)) _
                                                                                        And Not (myGlobalData.f2.fAdvantage_prize_4Z(i8105)) Then
                                                                                        ' ii005205 is cleared for each table-24 row. Column
                                                                                        ' 0 already matched one of the three positions, so
                                                                                        ' one of the three checks below always sets it.
                                                                                        ii005205 = 0
                                                                                        If ii005205 = 0 Then
                                                                                            ' This drops the matched one of the three table-12
                                                                                            ' positions and keeps the other two, checked in the
                                                                                            ' order i20650, i20653, i20652. Example: 21, 22, 23
                                                                                            ' with a row starting at 22 give ip_p1 = 21 and
                                                                                            ' ip_p2 = 23.
                                                                                            If i21012 = i20650 Then
                                                                                                ip_p1 = i20653 : ip_p2 = i20652 : ii005205 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If ii005205 = 0 Then
                                                                                            If i21012 = i20653 Then
                                                                                                ip_p1 = i20650 : ip_p2 = i20652 : ii005205 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If ii005205 = 0 Then
                                                                                            If i21012 = i20652 Then
                                                                                                ip_p1 = i20650 : ip_p2 = i20653 : ii005205 = 1
                                                                                            End If
                                                                                        End If
                                                                                        '=============================
                                                                                        If ii005205 = 1 Then
                                                                                            ' Every row reaching this point has a split, so the
                                                                                            ' constant condition opens the second table-15 scan
                                                                                            ' for each of them.
                                                                                            If (True) Then
                                                                                                ' If this scan reaches the same row chosen at the
                                                                                                ' first table-15 level, its column 3 equals i7b_p,
                                                                                                ' and the test below rejects it.
                                                                                                For i2101208 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                    i2101208x = myGlobalData.vPozicProtivnik15(i2101208, 0)
                                                                                                    ' Rows are kept only when they start at ip_p1 or
                                                                                                    ' ip_p2, the two table-12 positions that table 24
                                                                                                    ' did not consume.
                                                                                                    If i2101208x = ip_p1 Or i2101208x = ip_p2 Then
                                                                                                        ' i11b_p takes the start column, but the split below
                                                                                                        ' compares i2101208x, which holds the same value.
                                                                                                        i11b_p = myGlobalData.vPozicProtivnik15(i2101208, 0)
                                                                                                        i45b_p = myGlobalData.vPozicProtivnik15(i2101208, 1)
                                                                                                        i12b_p = myGlobalData.vPozicProtivnik15(i2101208, 2)
                                                                                                        i152b_p = myGlobalData.vPozicProtivnik15(i2101208, 6)
                                                                                                        i152bx_p = myGlobalData.vPozicProtivnik15(i2101208, 7)
                                                                                                        ' i7bx_p, column 3 of this row, is compared with
                                                                                                        ' i7b_p from the first table-15 row.
                                                                                                        i7bx_p = myGlobalData.vPozicProtivnik15(i2101208, 3)
                                                                                                        ' The second table-15 row must not share column 3
                                                                                                        ' with the first one (i7b_p).
                                                                                                        If Not (i7bx_p = i7b_p) And Not (myGlobalData.f2.fAdvantage_prize_4Z(i152b_p)) _
                                                                                                            And Not (myGlobalData.f2.fAdvantage_prize_4Z(i152bx_p)) Then
                                                                                                            ' ii003255 is cleared for each table-15 row. The row
                                                                                                            ' started at ip_p1 or ip_p2, so one of the two
                                                                                                            ' checks below always sets it.
                                                                                                            ii003255 = 0
                                                                                                            If ii003255 = 0 Then
                                                                                                                If i2101208x = ip_p1 Then
                                                                                                                    ' Example: ip_p1 = 21 and ip_p2 = 23 with a row
                                                                                                                    ' starting at 21 leave i30b_p = 23.
                                                                                                                    i30b_p = ip_p2 : ii003255 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If ii003255 = 0 Then
                                                                                                                If i2101208x = ip_p2 Then
                                                                                                                    i30b_p = ip_p1 : ii003255 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            '=============================
                                                                                                            If ii003255 = 1 Then
                                                                                                                ' The leftover position must make
                                                                                                                ' fAdvantage_prize_4Z return False before the final
                                                                                                                ' table-20 scan.
                                                                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(i30b_p)) Then
                                                                                                                    '======================================

                                                                                                                    For i201833 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                                        ' The final scan reads the same table as the outer
                                                                                                                        ' loop and restarts at row 0. It may reach the outer
                                                                                                                        ' row itself, which is then handled like any other
                                                                                                                        ' row.
                                                                                                                        i2108 = myGlobalData.vPozicProtivnik20(i201833, 0)
                                                                                                                        ' At the last level, a table-20 row must start at
                                                                                                                        ' column 1 or 2 of the second table-15 row. Its
                                                                                                                        ' column 1 and the other position of that pair
                                                                                                                        ' (i30bx_p) must both fail fAdvantage_prize_4Z.
                                                                                                                        If i2108 = i45b_p Or i2108 = i12b_p Then
                                                                                                                            ' Only column 1 of this final table-20 row is read
                                                                                                                            ' and tested.
                                                                                                                            i11250_p = myGlobalData.vPozicProtivnik20(i201833, 1)
                                                                                                                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(i11250_p)) Then
                                                                                                                                ' ii00902 is cleared for each final table-20 row.
                                                                                                                                ' The start test above ensures that one of the two
                                                                                                                                ' checks below sets it.
                                                                                                                                ii00902 = 0
                                                                                                                                If ii00902 = 0 Then
                                                                                                                                    If i2108 = i45b_p Then
                                                                                                                                        ' Example: i45b_p = 8 and i12b_p = 9 with a row
                                                                                                                                        ' starting at 8 leave i30bx_p = 9.
                                                                                                                                        i30bx_p = i12b_p : ii00902 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If ii00902 = 0 Then
                                                                                                                                    If i2108 = i12b_p Then
                                                                                                                                        i30bx_p = i45b_p : ii00902 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                '=============================
                                                                                                                                If ii00902 = 1 Then
                                                                                                                                    ' The last open position must also make
                                                                                                                                    ' fAdvantage_prize_4Z return False. This is the
                                                                                                                                    ' final test before a move is stored.
                                                                                                                                    If Not (myGlobalData.f2.fAdvantage_prize_4Z(i30bx_p)) Then
                                                                                                                                        ' The stored move is i13, the start of the outer
                                                                                                                                        ' table-20 row, not a position found deeper in the
                                                                                                                                        ' chain.
                                                                                                                                        myGlobalData.vPozicIgrok = i13
                                                                                                                                        ' As in fCombo82, vFlag3 is set to 1 together with
                                                                                                                                        ' the move, and a failed search leaves both as they
                                                                                                                                        ' were.
                                                                                                                                        vFlag3 = 1
                                                                                                                                        ' Exit Sub stops all seven nested loops at the first
                                                                                                                                        ' chain that passes, so the row order of each table
                                                                                                                                        ' decides which i13 is returned.
                                                                                                                                        Exit Sub
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    Next

                                                                                                                    '======================================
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
                                            '=============================
                                    End Select
                                Next
                        End Select

                    Next
                End If
            Next
        End If
    End Sub
End Class

Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' Searches the pattern tables for a cell that builds a combination. On the first cell that
    ''' passes every check, it stores the cell in myGlobalData.vPozicIgrok, sets vFlag3 to 1 and
    ''' returns. n = 2 reads the vPozicIgrok tables and rejects cells with fAdvantage_loss. n = 1
    ''' reads the vPozicProtivnik tables and rejects cells with fAdvantage_prize_4Z. Any other n, an
    ''' outer table count of 0, or no passing cell leaves vPozicIgrok and vFlag3 untouched.
    ''' </summary>
    Private Sub fCombo128(ByVal n As Integer)

        ' All of these are procedure-level Integers, so each call starts them at 0 and nothing
        ' carries over from an earlier call. Several play more than one role. s is the lookup key
        ' of whichever table is being scanned. cAA and dAA first hold table 13 and table 20
        ' columns, then receive the two unshared cells. yA starts as the outer row's column 1 and
        ' later takes the table 15 key.
        Dim s As Integer
        ' These are 0/1 flags, one for each selection chain. Each chain sets its flag to 1 on its
        ' first matching test, which skips the later tests of the same chain. That is why, when
        ' values repeat, the earliest listed test decides the result.
        Dim sA2, sA21, sA22, sA23 As Integer
        ' r, t and x hold the three table 13 cells other than uA. They are set once for each
        ' qualifying table 13 row and stay fixed through all the nested scans under that row.
        Dim r As Integer
        Dim t, tA As Integer
        Dim uA As Integer
        Dim vA As Integer
        Dim w As Integer
        Dim x As Integer
        Dim yA As Integer
        Dim z, zA As Integer
        ' aA0 is the outer table 20 row index. aA is one of the two cells of r, t and x that
        ' remain after a table 20 row has matched the third.
        Dim aA, aA0 As Integer
        ' bA is the second remaining cell. bAA is whichever of aA and bA the table 27 row did not
        ' match.
        Dim bA, bAA As Integer
        Dim cA, cAA As Integer
        Dim dA, dAA As Integer
        Dim eA, eAA As Integer
        Dim fA As Integer
        Dim gA As Integer
        Dim hA As Integer
        Dim iA, iAA As Integer
        Dim jA As Integer
        Dim kA, kAA As Integer
        Dim lA As Integer
        Dim mAA As Integer
        Dim nA As Integer
        Dim oA, oAA As Integer
        Dim pA As Integer
        Dim qAA As Integer
        ' aA10 indexes table 13 rows. aA1A holds that row's column 9, which is checked together
        ' with column 8.
        Dim aA10, aA1A As Integer

        ' sA10, sA1A and sA1 are the loop indices for table 15, the inner table 20 rescan and
        ' table 27, in that nesting order.
        Dim sA1, sA10, sA1A As Integer

        '-------------------------------------------------------------
        If n = 2 Then

            ' n cannot be both 1 and 2, so at most one branch runs per call. Rows go from 0 to
            ' vNumPozicIgrok20 - 1, so a count of 0 gives For 0 To -1, and the body never runs.
            ' The count, not the table size, bounds the scan, so it must not exceed the rows the
            ' table holds.
            For aA0 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                ' uA stays fixed for the whole nested search under this row. It is the only value
                ' this branch ever writes to vPozicIgrok, and every deeper table is joined back to
                ' it, directly or through r, t and x.
                uA = myGlobalData.vPozicIgrok20(aA0, 0)
                yA = myGlobalData.vPozicIgrok20(aA0, 1)
                dAA = myGlobalData.vPozicIgrok20(aA0, 3)
                iAA = myGlobalData.vPozicIgrok20(aA0, 4)
                oAA = myGlobalData.vPozicIgrok20(aA0, 5)

                ' If the outer cell's column 1 fails fAdvantage_loss, none of its combinations are
                ' tried.
                If Not myGlobalData.f2.fAdvantage_loss(yA) Then

                    ' Table 13 is scanned from row 0 again for each outer row, so one table 13 row
                    ' can pair with many table 20 rows. Work multiplies down the nest: each
                    ' surviving row rescans table 15, table 20 and table 27, so the cost grows
                    ' with the product of the table counts until the first hit.
                    For aA10 = 0 To myGlobalData.vNumPozicIgrok13 - 1

                        ' s, z, cAA and kAA are reloaded here on every pass. This matters because
                        ' the loops below overwrite s and cAA, so the table 13 values do not
                        ' survive to the next row.
                        s = myGlobalData.vPozicIgrok13(aA10, 0)
                        z = myGlobalData.vPozicIgrok13(aA10, 3)
                        cAA = myGlobalData.vPozicIgrok13(aA10, 4)

                        kAA = myGlobalData.vPozicIgrok13(aA10, 5)

                        '--------------------------------------------------
                        Select Case uA
                            ' A table 13 row counts only if uA is in one of its columns 0, 3, 4 or
                            ' 5.
                            Case s, z, cAA, kAA

                                vA = myGlobalData.vPozicIgrok13(aA10, 0)
                                w = myGlobalData.vPozicIgrok13(aA10, 3)
                                eAA = myGlobalData.vPozicIgrok13(aA10, 4)
                                mAA = myGlobalData.vPozicIgrok13(aA10, 5)
                                ' Columns 8 and 9 are tested as cells in their own right, so table
                                ' 13 must hold at least 10 columns. A row that fails either test
                                ' is dropped before any of the deeper tables are read.
                                qAA = myGlobalData.vPozicIgrok13(aA10, 8)
                                aA1A = myGlobalData.vPozicIgrok13(aA10, 9)

                                ' Columns 8 and 9 of the same table 13 row must both pass
                                ' fAdvantage_loss. Not binds tighter than And, and both calls
                                ' always run.
                                If Not myGlobalData.f2.fAdvantage_loss(qAA) And Not myGlobalData.f2.fAdvantage_loss(aA1A) Then

                                    ' Finds which of the four table 13 cells is uA and puts the
                                    ' other three into r, t and x. Example: s = 5, z = 9, cAA =
                                    ' 12, kAA = 20 with uA = 12 give r = 5, t = 9, x = 20. The
                                    ' chain takes the first matching column, so if uA appears
                                    ' twice in the row, the earlier column wins.
                                    sA22 = 0
                                    If sA22 = 0 Then
                                        If uA = s Then
                                            r = z
                                            t = cAA
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        ' Example: s = 5, z = 9, cAA = 12, kAA = 20 with uA = 9
                                        ' give r = 5, t = 12, x = 20.
                                        If uA = z Then
                                            r = s
                                            t = cAA
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        If uA = cAA Then
                                            r = s
                                            t = z
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        ' Example: s = 5, z = 9, cAA = 12, kAA = 20 with uA = 20
                                        ' give r = 5, t = 9, x = 12.
                                        If uA = kAA Then
                                            r = s
                                            t = z
                                            x = cAA
                                            sA22 = 1
                                        End If
                                    End If

                                    ' The Case above lets a row through only when uA equals s, z,
                                    ' cAA or kAA, and none of them change before the chain runs.
                                    ' So one of the four tests always matches and sA22 is always 1
                                    ' at this point.
                                    If sA22 = 1 Then

                                        ' If True always holds, so the table 15 scan runs for
                                        ' every table 13 row that reached here.
                                        If True Then
                                            '-------------------------------------------------------
                                            For sA10 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                ' From here on, s is reused as the lookup key for
                                                ' each inner table. It no longer holds the table 13
                                                ' value, and r, t and x are what carry that row
                                                ' forward.
                                                s = myGlobalData.vPozicIgrok15(sA10, 0)
                                                ' Table 15 is scanned in full for each qualifying
                                                ' table 13 row. When several table 15 rows are keyed
                                                ' by uA, each one is tried in turn with the same r,
                                                ' t and x.
                                                Select Case s
                                                    ' Only table 15 rows whose column 0 is uA are used.
                                                    ' Their columns 1, 2 and 3 supply zA, eA and tA for
                                                    ' the checks further in.
                                                    Case uA
                                                        ' yA is overwritten with uA here. Its earlier value
                                                        ' from the outer row was needed only for the check
                                                        ' made before the table 13 loop.
                                                        yA = myGlobalData.vPozicIgrok15(sA10, 0)
                                                        ' zA and eA form the pair later compared with the
                                                        ' table 27 pair gA, iA. tA is the value that table
                                                        ' 27 columns 3 and 4 must avoid. Column 7 is read,
                                                        ' so table 15 needs at least 8 columns.
                                                        zA = myGlobalData.vPozicIgrok15(sA10, 1)
                                                        eA = myGlobalData.vPozicIgrok15(sA10, 2)
                                                        lA = myGlobalData.vPozicIgrok15(sA10, 6)
                                                        pA = myGlobalData.vPozicIgrok15(sA10, 7)
                                                        tA = myGlobalData.vPozicIgrok15(sA10, 3)

                                                        ' If True always holds, so the table 20 rescan runs
                                                        ' for each table 15 row keyed by uA.
                                                        If True Then

                                                            ' Scans the same table 20 as the outer loop. This
                                                            ' time it looks for rows whose column 0 is one of
                                                            ' the three other cells r, t or x.
                                                            For sA1A = 0 To myGlobalData.vNumPozicIgrok20 - 1

                                                                ' Example: r = 5, t = 9, x = 20 take only the rows
                                                                ' whose column 0 is 5, 9 or 20. If uA appeared twice
                                                                ' in the table 13 row, uA is also among r, t and x.
                                                                ' Then uA's own table 20 rows can match here too,
                                                                ' including the outer row itself.
                                                                s = myGlobalData.vPozicIgrok20(sA1A, 0)
                                                                Select Case s
                                                                    Case r, t, x

                                                                        cA = myGlobalData.vPozicIgrok20(sA1A, 0)
                                                                        ' The row goes on only if fA, its column 1, passes
                                                                        ' fAdvantage_loss.
                                                                        fA = myGlobalData.vPozicIgrok20(sA1A, 1)
                                                                        hA = myGlobalData.vPozicIgrok20(sA1A, 3)
                                                                        jA = myGlobalData.vPozicIgrok20(sA1A, 4)
                                                                        nA = myGlobalData.vPozicIgrok20(sA1A, 5)

                                                                        '----------------------------------------------------------
                                                                        If Not myGlobalData.f2.fAdvantage_loss(fA) Then

                                                                            ' Removes the matched cell s from r, t and x and
                                                                            ' keeps the remaining two in aA and bA. Example: r =
                                                                            ' 5, t = 9, x = 20 with s = 9 give aA = 5, bA = 20.
                                                                            sA23 = 0
                                                                            If sA23 = 0 Then
                                                                                ' Example: r = 5, t = 9, x = 20 with s = 5 give aA =
                                                                                ' 9, bA = 20.
                                                                                If s = r Then
                                                                                    aA = t
                                                                                    bA = x
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If
                                                                            If sA23 = 0 Then
                                                                                If s = t Then
                                                                                    aA = r
                                                                                    bA = x
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If
                                                                            If sA23 = 0 Then
                                                                                ' Example: r = 5, t = 9, x = 20 with s = 20 give aA
                                                                                ' = 5, bA = 9.
                                                                                If s = x Then
                                                                                    aA = r
                                                                                    bA = t
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If

                                                                            ' The Case r, t, x guarantees that s equals one of
                                                                            ' them, so sA23 is always 1 here. If two of r, t and
                                                                            ' x are equal and s matches them, the earlier test
                                                                            ' wins and aA or bA equals s. Example: r = 9, t = 9,
                                                                            ' x = 20 with s = 9 give aA = 9, bA = 20.
                                                                            If sA23 = 1 Then

                                                                                ' If True always holds, so table 27 is scanned for
                                                                                ' every table 20 row that passed fAdvantage_loss.
                                                                                If True Then
                                                                                    ' For each surviving table 20 row, table 27 is
                                                                                    ' scanned again from row 0. An empty table 27, with
                                                                                    ' a count of 0, means no hit can come from that row.
                                                                                    For sA1 = 0 To myGlobalData.vNumPozicIgrok27 - 1

                                                                                        ' Table 27 rows are taken only when their column 0
                                                                                        ' is aA or bA.
                                                                                        s = myGlobalData.vPozicIgrok27(sA1, 0)

                                                                                        ' A row keyed by either remaining cell qualifies.
                                                                                        ' Example: aA = 5, bA = 20 take rows whose column 0
                                                                                        ' is 5 or 20 and skip a row keyed 9, the cell the
                                                                                        ' table 20 row already matched.
                                                                                        Select Case s
                                                                                            Case aA, bA

                                                                                                ' The row is used only if kA and oA (columns 3 and
                                                                                                ' 4) both differ from tA, column 3 of the matched
                                                                                                ' table 15 row.
                                                                                                dA = myGlobalData.vPozicIgrok27(sA1, 0)
                                                                                                gA = myGlobalData.vPozicIgrok27(sA1, 1)
                                                                                                iA = myGlobalData.vPozicIgrok27(sA1, 2)
                                                                                                kA = myGlobalData.vPozicIgrok27(sA1, 3)
                                                                                                ' Column 4 is read, so table 27 needs at least 5
                                                                                                ' columns. Example for the test below: tA = 8 with
                                                                                                ' kA = 3, oA = 6 passes, while kA = 8 or oA = 8
                                                                                                ' rejects the row. Comparing the Boolean with True
                                                                                                ' leaves its value unchanged.
                                                                                                oA = myGlobalData.vPozicIgrok27(sA1, 4)

                                                                                                '-------------------------------------
                                                                                                If ((kA <> tA And oA <> tA) = True) Then

                                                                                                    ' bAA becomes whichever of aA and bA is not s. If aA
                                                                                                    ' equals bA, the first test matches and bAA equals
                                                                                                    ' s.
                                                                                                    sA21 = 0

                                                                                                    '-------------------------------
                                                                                                    If sA21 = 0 Then
                                                                                                        If s = aA Then
                                                                                                            bAA = bA
                                                                                                            sA21 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If sA21 = 0 Then
                                                                                                        ' Example: aA = 5, bA = 20 with s = 20 give bAA = 5.
                                                                                                        If s = bA Then
                                                                                                            bAA = aA
                                                                                                            sA21 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Case aA, bA let this row in only if s equals one
                                                                                                    ' of them, so one of the two tests always matches
                                                                                                    ' and sA21 is always 1 here.
                                                                                                    If sA21 = 1 Then

                                                                                                        ' The pair cell not matched by this table 27 row
                                                                                                        ' must also pass fAdvantage_loss.
                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(bAA) Then

                                                                                                            ' The table 27 pair (gA, iA) must share a cell with
                                                                                                            ' the table 15 pair (zA, eA), and cAA and dAA become
                                                                                                            ' the two unshared cells. Example: zA = 10, eA = 11,
                                                                                                            ' gA = 11, iA = 14 give cAA = 10, dAA = 14. If no
                                                                                                            ' cell is shared, sA2 stays 0 and the row is
                                                                                                            ' skipped. If several tests could match, the first
                                                                                                            ' in this order wins. After this, cAA and dAA no
                                                                                                            ' longer hold the values read from tables 13 and 20.
                                                                                                            sA2 = 0

                                                                                                            If sA2 = 0 Then
                                                                                                                ' If the two pairs are identical, e.g. zA = 10, eA =
                                                                                                                ' 11, gA = 10, iA = 11, this first test matches and
                                                                                                                ' gives cAA = 11, dAA = 11. The same cell is then
                                                                                                                ' checked twice below.
                                                                                                                If gA = zA Then
                                                                                                                    cAA = eA
                                                                                                                    dAA = iA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                If gA = eA Then
                                                                                                                    cAA = zA
                                                                                                                    dAA = iA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 10, eA = 11, gA = 13, iA = 10. gA
                                                                                                                ' matches neither zA nor eA, but iA equals zA, so
                                                                                                                ' cAA = 11 and dAA = 13.
                                                                                                                If iA = zA Then
                                                                                                                    cAA = eA
                                                                                                                    dAA = gA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 10, eA = 11, gA = 13, iA = 11 give
                                                                                                                ' cAA = 10, dAA = 13.
                                                                                                                If iA = eA Then
                                                                                                                    cAA = zA
                                                                                                                    dAA = gA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            ' Only a shared cell lets the row through. With sA2
                                                                                                            ' still 0, control falls to the next table 27 row
                                                                                                            ' with r, t, x, aA and bA unchanged.
                                                                                                            If sA2 = 1 Then

                                                                                                                ' Both unshared cells must pass fAdvantage_loss
                                                                                                                ' before the move-legality and danger checks are
                                                                                                                ' made. Not binds tighter than And, and And does not
                                                                                                                ' short-circuit, so both calls always run.
                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(cAA) And Not myGlobalData.f2.fAdvantage_loss(dAA) Then
                                                                                                                    ' And binds tighter than Or, so this reads
                                                                                                                    ' fCourseIsResolved_2 And ((Igrok = "+" And Not
                                                                                                                    ' fCheck_DangerousCagesAtDagger) Or Igrok = "0").
                                                                                                                    ' The danger check counts only when Igrok is "+",
                                                                                                                    ' and any Igrok other than "+" or "0" rejects the
                                                                                                                    ' cell. VB And and Or do not short-circuit, so all
                                                                                                                    ' three calls run each time this line is reached.
                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(uA, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(uA) Or myGlobalData.Igrok = "0") Then
                                                                                                                        ' The stored value is uA, column 0 of the outer
                                                                                                                        ' table 20 row. The inner cells r, t, x, aA, bA, cAA
                                                                                                                        ' and dAA serve only as checks and are never stored.
                                                                                                                        myGlobalData.vPozicIgrok = uA
                                                                                                                        ' Nothing in this method sets vFlag3 to any other
                                                                                                                        ' value, so after a search with no hit it keeps
                                                                                                                        ' whatever it held before the call. vPozicIgrok is
                                                                                                                        ' written first, so both are set together before the
                                                                                                                        ' Return.
                                                                                                                        vFlag3 = 1
                                                                                                                        ' Returning on the first hit lets the scan order
                                                                                                                        ' pick the move. The earliest row of table 20 wins,
                                                                                                                        ' then the earliest rows of tables 13, 15, 20 and 27
                                                                                                                        ' in nesting order.
                                                                                                                        Return
                                                                                                                    End If
                                                                                                                End If

                                                                                                                '---------------------------
                                                                                                            End If
                                                                                                            '--------------------------
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                        '-----------------------
                                                                                    Next sA1
                                                                                    '---------------------------
                                                                                End If
                                                                            End If

                                                                        End If
                                                                End Select

                                                                '-------------------------------------------
                                                            Next sA1A

                                                        End If

                                                End Select

                                            Next sA10
                                            '----------------------------------------------
                                        End If


                                    End If
                                    '-------------------------------------
                                End If
                        End Select
                        '-----------------------
                    Next aA10
                End If

            Next aA0

        End If

        '************

        If n = 1 Then

            ' Same search as the n = 2 branch but over the vPozicProtivnik tables.
            ' fAdvantage_prize_4Z takes the place of fAdvantage_loss in every check, and the final
            ' legality check is stricter.
            For aA0 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                ' uA is the candidate for the whole nest below. With vNumPozicProtivnik20 at 0 the
                ' loop body never runs, and the branch ends without changing vPozicIgrok or
                ' vFlag3.
                uA = myGlobalData.vPozicProtivnik20(aA0, 0)
                yA = myGlobalData.vPozicProtivnik20(aA0, 1)
                dAA = myGlobalData.vPozicProtivnik20(aA0, 3)
                iAA = myGlobalData.vPozicProtivnik20(aA0, 4)
                oAA = myGlobalData.vPozicProtivnik20(aA0, 5)

                ' Column 1 of the outer row is checked once per row. A row that fails
                ' fAdvantage_prize_4Z skips table 13 and every deeper scan, so none of its
                ' combinations are tried.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(yA) Then

                    ' Each outer row restarts table 13 from row 0. An empty table 13 gives no hit
                    ' for any outer row.
                    For aA10 = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                        ' As in the n = 2 branch, s and cAA are overwritten by the inner loops, so
                        ' they are reloaded here for each row.
                        s = myGlobalData.vPozicProtivnik13(aA10, 0)
                        z = myGlobalData.vPozicProtivnik13(aA10, 3)
                        cAA = myGlobalData.vPozicProtivnik13(aA10, 4)

                        kAA = myGlobalData.vPozicProtivnik13(aA10, 5)

                        '--------------------------------------------------
                        Select Case uA
                            ' A table 13 row qualifies when any of its columns 0, 3, 4 or 5 equals
                            ' uA. Repeated values among these columns still count as one match.
                            Case s, z, cAA, kAA

                                vA = myGlobalData.vPozicProtivnik13(aA10, 0)
                                w = myGlobalData.vPozicProtivnik13(aA10, 3)
                                eAA = myGlobalData.vPozicProtivnik13(aA10, 4)
                                mAA = myGlobalData.vPozicProtivnik13(aA10, 5)
                                qAA = myGlobalData.vPozicProtivnik13(aA10, 8)
                                ' Columns 8 and 9 are read as cells and checked next, so table 13
                                ' must hold at least 10 columns.
                                aA1A = myGlobalData.vPozicProtivnik13(aA10, 9)

                                ' Not applies to each call before And, and And evaluates both
                                ' sides. So fAdvantage_prize_4Z runs for both cells even when the
                                ' first one already fails.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(qAA) And Not myGlobalData.f2.fAdvantage_prize_4Z(aA1A) Then

                                    ' Picks r, t and x as the three table 13 cells other than uA.
                                    ' The first matching column wins.
                                    sA22 = 0
                                    If sA22 = 0 Then
                                        If uA = s Then
                                            r = z
                                            t = cAA
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        ' Example: s = 5, z = 9, cAA = 12, kAA = 20 with uA = 9
                                        ' give r = 5, t = 12, x = 20.
                                        If uA = z Then
                                            r = s
                                            t = cAA
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        If uA = cAA Then
                                            r = s
                                            t = z
                                            x = kAA
                                            sA22 = 1
                                        End If
                                    End If
                                    If sA22 = 0 Then
                                        If uA = kAA Then
                                            r = s
                                            t = z
                                            x = cAA
                                            sA22 = 1
                                        End If
                                    End If

                                    ' Because the Case admitted uA only on a match with s, z, cAA
                                    ' or kAA, sA22 is always 1 here. Example: s = 5, z = 9, cAA =
                                    ' 12, kAA = 20 with uA = 5 give r = 9, t = 12, x = 20.
                                    If sA22 = 1 Then

                                        ' If True always holds, so the table 15 scan runs for
                                        ' every table 13 row that got this far.
                                        If True Then
                                            '-------------------------------------------------------
                                            For sA10 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                ' Table 15 is scanned from row 0 for each qualifying
                                                ' table 13 row. Several rows keyed by uA are each
                                                ' tried in turn, each with its own zA, eA and tA.
                                                s = myGlobalData.vPozicProtivnik15(sA10, 0)
                                                Select Case s
                                                    ' Only rows starting with uA are used. tA feeds the
                                                    ' column 3 and 4 test on table 27, and zA and eA
                                                    ' feed the shared-cell test.
                                                    Case uA
                                                        ' yA now takes uA's value, which replaces the outer
                                                        ' row's column 1 checked earlier. Column 7 is read,
                                                        ' so table 15 needs at least 8 columns.
                                                        yA = myGlobalData.vPozicProtivnik15(sA10, 0)
                                                        zA = myGlobalData.vPozicProtivnik15(sA10, 1)
                                                        eA = myGlobalData.vPozicProtivnik15(sA10, 2)
                                                        lA = myGlobalData.vPozicProtivnik15(sA10, 6)
                                                        pA = myGlobalData.vPozicProtivnik15(sA10, 7)
                                                        tA = myGlobalData.vPozicProtivnik15(sA10, 3)

                                                        ' If True always holds, so the table 20 rescan runs
                                                        ' for each table 15 row keyed by uA.
                                                        If True Then

                                                            ' The same table 20 is scanned again, now for rows
                                                            ' whose column 0 is r, t or x.
                                                            For sA1A = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                                                                ' Example: r = 9, t = 12, x = 20 let through only
                                                                ' the rows whose column 0 is 9, 12 or 20. If uA
                                                                ' appeared twice in the table 13 row, uA is among r,
                                                                ' t and x, so its own rows can match as well.
                                                                s = myGlobalData.vPozicProtivnik20(sA1A, 0)
                                                                Select Case s
                                                                    Case r, t, x

                                                                        cA = myGlobalData.vPozicProtivnik20(sA1A, 0)
                                                                        ' The row goes on only if fA passes
                                                                        ' fAdvantage_prize_4Z.
                                                                        fA = myGlobalData.vPozicProtivnik20(sA1A, 1)
                                                                        hA = myGlobalData.vPozicProtivnik20(sA1A, 3)
                                                                        jA = myGlobalData.vPozicProtivnik20(sA1A, 4)
                                                                        nA = myGlobalData.vPozicProtivnik20(sA1A, 5)

                                                                        '----------------------------------------------------------
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(fA) Then

                                                                            ' aA and bA are the two of r, t and x that the
                                                                            ' matched row did not hit.
                                                                            sA23 = 0
                                                                            If sA23 = 0 Then
                                                                                If s = r Then
                                                                                    aA = t
                                                                                    bA = x
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If
                                                                            If sA23 = 0 Then
                                                                                If s = t Then
                                                                                    aA = r
                                                                                    bA = x
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If
                                                                            If sA23 = 0 Then
                                                                                If s = x Then
                                                                                    aA = r
                                                                                    bA = t
                                                                                    sA23 = 1
                                                                                End If
                                                                            End If

                                                                            ' s got here only by equaling r, t or x, so sA23 is
                                                                            ' always 1. Example: r = 9, t = 12, x = 20 with s =
                                                                            ' 20 give aA = 9, bA = 12.
                                                                            If sA23 = 1 Then

                                                                                If True Then
                                                                                    ' For each surviving table 20 row, the whole of
                                                                                    ' table 27 is scanned from row 0. An empty table 27
                                                                                    ' means no hit can come from that row.
                                                                                    For sA1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

                                                                                        ' s becomes the table 27 key, and only rows keyed by
                                                                                        ' aA or bA pass the Case below.
                                                                                        s = myGlobalData.vPozicProtivnik27(sA1, 0)

                                                                                        Select Case s
                                                                                            Case aA, bA

                                                                                                ' kA and oA must both differ from tA for this row to
                                                                                                ' be used.
                                                                                                dA = myGlobalData.vPozicProtivnik27(sA1, 0)
                                                                                                gA = myGlobalData.vPozicProtivnik27(sA1, 1)
                                                                                                iA = myGlobalData.vPozicProtivnik27(sA1, 2)
                                                                                                kA = myGlobalData.vPozicProtivnik27(sA1, 3)
                                                                                                ' Column 4 is read, so table 27 needs at least 5
                                                                                                ' columns. Example for the test below: tA = 2 with
                                                                                                ' kA = 2 rejects the row, and kA = 5, oA = 7 let it
                                                                                                ' through.
                                                                                                oA = myGlobalData.vPozicProtivnik27(sA1, 4)

                                                                                                '-------------------------------------
                                                                                                If ((kA <> tA And oA <> tA) = True) Then

                                                                                                    ' bAA becomes the one of aA and bA that s did not
                                                                                                    ' match.
                                                                                                    sA21 = 0

                                                                                                    '-------------------------------
                                                                                                    If sA21 = 0 Then
                                                                                                        ' Example: aA = 9, bA = 12 with s = 12 give bAA = 9.
                                                                                                        ' With s = 9, this test matches instead and bAA =
                                                                                                        ' 12.
                                                                                                        If s = aA Then
                                                                                                            bAA = bA
                                                                                                            sA21 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If sA21 = 0 Then
                                                                                                        If s = bA Then
                                                                                                            bAA = aA
                                                                                                            sA21 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Case aA, bA guarantees that one of the two tests
                                                                                                    ' matches, so sA21 is always 1 here.
                                                                                                    If sA21 = 1 Then

                                                                                                        ' bAA is the remaining cell that this table 27 row
                                                                                                        ' did not match. It must pass fAdvantage_prize_4Z
                                                                                                        ' like the cells checked before it.
                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(bAA) Then

                                                                                                            ' cAA and dAA become the cells of zA, eA, gA and iA
                                                                                                            ' that are not shared. With no shared cell the row
                                                                                                            ' is skipped.
                                                                                                            sA2 = 0

                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 4, eA = 7, gA = 4, iA = 15 match
                                                                                                                ' this test and give cAA = 7, dAA = 15.
                                                                                                                If gA = zA Then
                                                                                                                    cAA = eA
                                                                                                                    dAA = iA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 4, eA = 7, gA = 7, iA = 15 give cAA
                                                                                                                ' = 4, dAA = 15.
                                                                                                                If gA = eA Then
                                                                                                                    cAA = zA
                                                                                                                    dAA = iA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 4, eA = 7, gA = 15, iA = 4 give cAA
                                                                                                                ' = 7, dAA = 15.
                                                                                                                If iA = zA Then
                                                                                                                    cAA = eA
                                                                                                                    dAA = gA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If sA2 = 0 Then
                                                                                                                ' Example: zA = 4, eA = 7, gA = 15, iA = 7 give cAA
                                                                                                                ' = 4, dAA = 15.
                                                                                                                If iA = eA Then
                                                                                                                    cAA = zA
                                                                                                                    dAA = gA
                                                                                                                    sA2 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            ' With no shared cell, sA2 stays 0 and the next
                                                                                                            ' table 27 row is tried.
                                                                                                            If sA2 = 1 Then

                                                                                                                ' Both unshared cells must pass fAdvantage_prize_4Z,
                                                                                                                ' and both calls always run.
                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(cAA) And Not myGlobalData.f2.fAdvantage_prize_4Z(dAA) Then
                                                                                                                    ' Unlike the n = 2 branch, the cell must pass
                                                                                                                    ' fCourseIsResolved_2 both for n (here 1) and for 2.
                                                                                                                    ' The chosen cell still goes to vPozicIgrok, the
                                                                                                                    ' same field the n = 2 branch writes.
                                                                                                                    If myGlobalData.f2.fCourseIsResolved_2(uA, n) And myGlobalData.f2.fCourseIsResolved_2(uA, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(uA) Or myGlobalData.Igrok = "0") Then
                                                                                                                        ' The stored value is uA, column 0 of the outer
                                                                                                                        ' vPozicProtivnik20 row. It is written before vFlag3
                                                                                                                        ' is set and before the method returns.
                                                                                                                        myGlobalData.vPozicIgrok = uA
                                                                                                                        vFlag3 = 1
                                                                                                                        ' The first combination that passes every check ends
                                                                                                                        ' the whole search. Earlier rows in each table
                                                                                                                        ' therefore take priority over later ones, and the n
                                                                                                                        ' = 2 branch is never entered, since n is 1 here.
                                                                                                                        Return

                                                                                                                    End If
                                                                                                                End If

                                                                                                                '---------------------------
                                                                                                            End If
                                                                                                            '--------------------------
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                        '-----------------------
                                                                                    Next sA1
                                                                                    '---------------------------
                                                                                End If
                                                                            End If

                                                                        End If
                                                                End Select

                                                                '-------------------------------------------
                                                            Next sA1A

                                                        End If

                                                End Select

                                            Next sA10
                                            '----------------------------------------------
                                        End If

                                    End If

                                    '-------------------------------------
                                End If

                        End Select
                        '-----------------------
                    Next aA10
                End If

            Next aA0

        End If
        '*******
    End Sub


End Class

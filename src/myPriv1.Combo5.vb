' Picks the next move by scanning candidate tables held in myGlobalData (the vPozicIgrok* and
' vPozicProtivnik* arrays, each paired with a vNum* row count) and testing rows with helper
' predicates on myGlobalData.f2. Every routine stops at the first row, or row combination, that
' passes its tests. It then writes a cell index into myGlobalData.vPozicIgrok, sets vFlag3 to 1
' and returns. If nothing passes, it leaves both untouched. The tables and their counts must be
' filled before any call. vFlag3 is only ever set to 1 here, so clearing it is up to the caller.
' fCombo5 also uses the shared fields vPos1, vPos2, vPos3, vPos1_1 and vPos2_1 as scratch space
' and leaves them changed. Routines taking n search the Igrok tables for 2 and the Protivnik
' tables for 1; any other n does nothing.
Partial Public Class myPriv1
    ''' <summary>
    ''' Walks the board cells in row-major order and picks the column-1 cell of the first 24-table
    ''' row that passes two tests. First, its follow-up cells in columns 4 and 5 must both fail the
    ''' side's advantage predicate. Second, no row of the other side's 24-table at the same cell may
    ''' have column 4 or 5 equal to that column-1 cell. A conflict on that second test ends the
    ''' whole search with no move written; the routine does not go on to the next candidate.
    ''' </summary>
    Private Sub fDaggerClosedCageCrossesZero3(ByVal n As Integer)
        'Crosses the closed cage counting position + 0 against the opposite dagger.
        Dim vTemp1, vTemp2, vTemp3, vTemp4, vTemp5, vTemp6, vflag As Integer
        Dim vTemp7, vTemp8, vTemp9, vTemp10, vTemp11, vTemp12, vptr1, vptr2, vptr3 As Integer
        Dim vCourseIgrok1, vCourseIgrok2, vCourseIgrok3, vCourseIgrok4, vCourseIgrok5, vPozicIgrok As Integer
        Dim vCourseProtivnik1, vCourseProtivnik2, vCourseProtivnik3, vCourseProtivnik4, vCourseProtivnik5, vPozicProtivnik As Integer
        Dim i1, i2, i3, i4 As Integer
        ' This branch runs only when the own symbol is "0". For n = 1 the mirrored branch below
        ' requires Protivnik to be "0" instead.
        If n = 2 Then
            If myGlobalData.Igrok = "0" Then
                For i1 = 0 To myGlobalData.vSizePole2 - 1
                    For i2 = 0 To myGlobalData.vSizePole2 - 1
                        ' Cell index is row * vSizePole2 + column. For example, with vSizePole2 =
                        ' 15, i1 = 2 and i2 = 3 give cell 33.
                        vTemp1 = i1 * myGlobalData.vSizePole2 + i2
                        vTemp2 = vTemp1
                        ' Cells for which fCourseIsResolved_2 with side 1 returns True are skipped
                        ' without looking at the tables.
                        If myGlobalData.f2.fCourseIsResolved_2(vTemp2, 1) = False Then
                            ' The table is scanned linearly, and several rows may share the same
                            ' cell in column 0. Each such row is tried in table order until one
                            ' succeeds or a conflict aborts the search.
                            For i3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                vPozicIgrok = myGlobalData.vPozicIgrok24(i3, 0)
                                If vPozicIgrok = vTemp2 Then
                                    ' Columns are read in the order 1, 4, 5, 2, 3. The tests below
                                    ' look only at column 1 (the candidate) and columns 4 and 5
                                    ' (its follow-ups).
                                    vCourseIgrok1 = myGlobalData.vPozicIgrok24(i3, 1)
                                    vCourseIgrok2 = myGlobalData.vPozicIgrok24(i3, 4)
                                    vCourseIgrok3 = myGlobalData.vPozicIgrok24(i3, 5)
                                    vCourseIgrok4 = myGlobalData.vPozicIgrok24(i3, 2)
                                    vCourseIgrok5 = myGlobalData.vPozicIgrok24(i3, 3)
                                    vTemp3 = myGlobalData.vPozicIgrok24(i3, 0)
                                    ' VB's And does not short-circuit, so fAdvantage_loss_2 is
                                    ' called for both cells even when the first already returns
                                    ' True.
                                    If myGlobalData.f2.fAdvantage_loss_2(vCourseIgrok2) = False And myGlobalData.f2.fAdvantage_loss_2(vCourseIgrok3) = False Then
                                        vflag = 0
                                        ' Every opposing row rooted at the same cell is checked.
                                        ' If there are none, the candidate is accepted.
                                        For i4 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            vPozicProtivnik = myGlobalData.vPozicProtivnik24(i4, 0)
                                            If vPozicProtivnik = vTemp2 Then
                                                vCourseProtivnik1 = myGlobalData.vPozicProtivnik24(i4, 1)
                                                vCourseProtivnik2 = myGlobalData.vPozicProtivnik24(i4, 4)
                                                vCourseProtivnik3 = myGlobalData.vPozicProtivnik24(i4, 5)
                                                vCourseProtivnik4 = myGlobalData.vPozicProtivnik24(i4, 2)
                                                vCourseProtivnik5 = myGlobalData.vPozicProtivnik24(i4, 3)
                                                vTemp8 = myGlobalData.vPozicProtivnik24(i4, 0)

                                                ' The opponent's follow-up lands on our candidate
                                                ' cell. Exit Sub abandons the entire search, not
                                                ' just this candidate.
                                                If vCourseProtivnik2 = vCourseIgrok1 Or vCourseProtivnik3 = vCourseIgrok1 Then
                                                    vflag = 1
                                                    Exit Sub
                                                End If
                                            End If
                                        Next
                                        If vflag = 0 Then
                                            ' The candidate from column 1, not the scanned cell
                                            ' itself, becomes the chosen move.
                                            myGlobalData.vPozicIgrok = vCourseIgrok1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        End If

        ' Mirror of the n = 2 branch with the table roles swapped. It uses fCourseIsResolved_2
        ' with side 2 and fAdvantage_prize_4Z_2 as the filter, and the opponent's column-1 cell is
        ' written as our own move.
        If n = 1 Then
            If myGlobalData.Protivnik = "0" Then
                For i1 = 0 To myGlobalData.vSizePole2 - 1
                    For i2 = 0 To myGlobalData.vSizePole2 - 1
                        vTemp1 = i1 * myGlobalData.vSizePole2 + i2
                        vTemp2 = vTemp1
                        If myGlobalData.f2.fCourseIsResolved_2(vTemp2, 2) = False Then
                            For i3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                vPozicProtivnik = myGlobalData.vPozicProtivnik24(i3, 0)
                                If vPozicProtivnik = vTemp2 Then
                                    vCourseProtivnik1 = myGlobalData.vPozicProtivnik24(i3, 1)
                                    vCourseProtivnik2 = myGlobalData.vPozicProtivnik24(i3, 4)
                                    vCourseProtivnik3 = myGlobalData.vPozicProtivnik24(i3, 5)
                                    vCourseProtivnik4 = myGlobalData.vPozicProtivnik24(i3, 2)
                                    vCourseProtivnik5 = myGlobalData.vPozicProtivnik24(i3, 3)
                                    vTemp3 = myGlobalData.vPozicProtivnik24(i3, 0)
                                    If myGlobalData.f2.fAdvantage_prize_4Z_2(vCourseProtivnik2) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(vCourseProtivnik3) = False Then
                                        vflag = 0
                                        For i4 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                            vPozicIgrok = myGlobalData.vPozicIgrok24(i4, 0)
                                            If vPozicIgrok = vTemp2 Then
                                                vCourseIgrok1 = myGlobalData.vPozicIgrok24(i4, 1)
                                                vCourseIgrok2 = myGlobalData.vPozicIgrok24(i4, 4)
                                                vCourseIgrok3 = myGlobalData.vPozicIgrok24(i4, 5)
                                                vCourseIgrok4 = myGlobalData.vPozicIgrok24(i4, 2)
                                                vCourseIgrok5 = myGlobalData.vPozicIgrok24(i4, 3)
                                                vTemp8 = myGlobalData.vPozicIgrok24(i4, 0)

                                                ' The conflict test is mirrored: here our own
                                                ' columns 4 and 5 are compared against the
                                                ' opponent's column-1 candidate.
                                                If vCourseIgrok2 = vCourseProtivnik1 Or vCourseIgrok3 = vCourseProtivnik1 Then
                                                    vflag = 1
                                                    Exit Sub
                                                End If
                                            End If
                                        Next
                                        If vflag = 0 Then
                                            ' The result still goes into vPozicIgrok. The
                                            ' opponent's candidate cell is taken as the cell to
                                            ' occupy.
                                            myGlobalData.vPozicIgrok = vCourseProtivnik1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each 27-table row, this looks for two 15-table rows whose root cells (column 0) are
    ''' among that row's three cells in columns 0 to 2. The pair must have different roots and three
    ''' distinct column-3 values, none equal to the 27-row's columns 3 or 4. If column 1 or 2 of the
    ''' first row equals column 1 or 2 of the second, that shared cell becomes the candidate. The
    ''' candidate is accepted only if its 24-table row passes the neighbourhood and advantage tests.
    ''' Loop order i1, i2, i3, i4 decides which combination wins.
    ''' </summary>
    Private Sub fCombo5(ByVal n As Integer)
        '15 with conditions of 27

        Dim vPos1_0, vflag As Integer
        Dim vPos1_2, vPos2_2, vPos3_2, vPos1_1_, vPos2_1_, vPos1_1_2 As Integer
        Dim vCourseProtivnik1, vCourseProtivnik2, vCourseProtivnik3 As Integer
        Dim vCourseProtivnik1_1, vCourseProtivnik2_1, vCourseProtivnik3_1, vPozicProtivnik As Integer
        Dim vCourseProtivnik1_2, vCourseProtivnik2_2, vCourseProtivnik3_2, vCourseProtivnik4_2, vCourseProtivnik5_2 As Integer
        Dim oP1, oP2, oP3, oP4, oP5, oP6, oP7, oFE1, vRadiusPozic As Integer
        Dim vCourseIgrok1, vCourseIgrok2, vCourseIgrok3, vCourseIgrok4, vCourseIgrok5 As Integer
        Dim vCourseIgrok1_1, vCourseIgrok2_1, vCourseIgrok3_1, vCourseIgrok4_1, vCourseIgrok5_1, vPozicIgrok As Integer
        Dim vCourseIgrok1_2, vCourseIgrok2_2, vCourseIgrok3_2, vCourseIgrok4_2, vCourseIgrok5_2 As Integer
        Dim i1, i2, i3, i4, i5, i6, i7, i8 As Integer

        If n = 2 Then
            For i1 = 0 To myGlobalData.vNumPozicIgrok27 - 1

                ' The three cells are kept in shared myGlobalData fields because the Select Case
                ' membership tests below compare against them. Other code reading these fields
                ' will see whatever the last pass left behind.
                myGlobalData.vPos1 = myGlobalData.vPozicIgrok27(i1, 0) 'Оступь
                myGlobalData.vPos2 = myGlobalData.vPozicIgrok27(i1, 1) 'Оступь
                myGlobalData.vPos3 = myGlobalData.vPozicIgrok27(i1, 2) 'Оступь

                For i2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    myGlobalData.vPos2_1 = -1 'Оступь
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i2, 0) 'Оступь

                    ' Empty Case bodies turn this into a membership test. A match on vPos1, vPos2
                    ' or vPos3 falls through to vflag = 1, and no match jumps to the label with
                    ' vflag = 0. For example, with vPos1..vPos3 = 10, 11, 12, a root of 11 gives 1
                    ' and a root of 13 gives 0.
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1
                        Case myGlobalData.vPos2
                        Case myGlobalData.vPos3
                        Case Else
                            vflag = 0
                            GoTo z5_5
                    End Select
                    vflag = 1
z5_5:

                    If vflag = 1 Then
                        ' The first row's column-3 cell must not coincide with either cell held in
                        ' columns 3 and 4 of the 27-row.
                        If myGlobalData.vPozicIgrok15(i2, 3) <> myGlobalData.vPozicIgrok27(i1, 3) And myGlobalData.vPozicIgrok15(i2, 3) <> myGlobalData.vPozicIgrok27(i1, 4) Then
                            vCourseIgrok1 = myGlobalData.vPozicIgrok15(i2, 1)
                            vCourseIgrok2 = myGlobalData.vPozicIgrok15(i2, 2)
                            vCourseIgrok3 = myGlobalData.vPozicIgrok15(i2, 3)
                            ' vPos2_1 remembers the first row's root, because vPos1_1 is
                            ' overwritten by every inner-loop row.
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                            For i3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(i3, 0) 'Оступь
                                ' Rows rooted at the same cell as the first row are skipped. This
                                ' also stops a row from pairing with itself.
                                If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                    'Оступь
                                    Select Case myGlobalData.vPos1_1
                                        Case myGlobalData.vPos1
                                        Case myGlobalData.vPos2
                                        Case myGlobalData.vPos3
                                        Case Else
                                            vflag = 0
                                            GoTo z6_6
                                    End Select
                                    vflag = 1
z6_6:
                                    If vflag = 1 Then
                                        ' Column 3 of the second row must differ from the first
                                        ' row's column 3 and from both 27-row exclusions, so three
                                        ' distinct column-3 cells are involved.
                                        If myGlobalData.vPozicIgrok15(i3, 3) <> myGlobalData.vPozicIgrok15(i2, 3) And myGlobalData.vPozicIgrok15(i3, 3) <> myGlobalData.vPozicIgrok27(i1, 3) And myGlobalData.vPozicIgrok15(i3, 3) <> myGlobalData.vPozicIgrok27(i1, 4) Then
                                            vCourseIgrok1_1 = myGlobalData.vPozicIgrok15(i3, 1)
                                            vCourseIgrok2_1 = myGlobalData.vPozicIgrok15(i3, 2)
                                            vCourseIgrok3_1 = myGlobalData.vPozicIgrok15(i3, 3)
                                            ' vflag is reused here to mean that a shared cell has
                                            ' been found. The two blocks below set it at most
                                            ' once.
                                            vflag = 0

                                            If vflag = 0 Then
                                                ' The first row's column 1 is tried before its
                                                ' column 2, so column 1 wins when both match.
                                                ' Example: first row has columns 1/2 = 40/41 and
                                                ' second has 41/55. Column 1 (40) matches neither,
                                                ' column 2 (41) matches, and the candidate is 41.
                                                If vCourseIgrok1 = vCourseIgrok1_1 Or _
                                                    vCourseIgrok1 = vCourseIgrok2_1 Then
                                                    vflag = 1
                                                    vPozicIgrok = vCourseIgrok1
                                                End If
                                            End If
                                            If vflag = 0 Then
                                                If vCourseIgrok2 = vCourseIgrok1_1 Or _
                                                    vCourseIgrok2 = vCourseIgrok2_1 Then
                                                    vflag = 1
                                                    vPozicIgrok = vCourseIgrok2
                                                End If
                                            End If
                                            If vflag = 1 Then
                                                ' Looks up the candidate cell in the 24-table. This
                                                ' overwrites vPos1_1 again, which is harmless
                                                ' because the i3 loop reloads it on each pass.
                                                For i4 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(i4, 0)

                                                    If myGlobalData.vPos1_1 = vPozicIgrok Then
                                                        vCourseIgrok1_2 = myGlobalData.vPozicIgrok24(i4, 1)
                                                        vCourseIgrok2_2 = myGlobalData.vPozicIgrok24(i4, 4)
                                                        vCourseIgrok3_2 = myGlobalData.vPozicIgrok24(i4, 5)
                                                        vCourseIgrok4_2 = myGlobalData.vPozicIgrok24(i4, 2)
                                                        vCourseIgrok5_2 = myGlobalData.vPozicIgrok24(i4, 3)
                                                        vPos1_1_2 = myGlobalData.vPozicIgrok24(i4, 0) 'Position

                                                        ' The candidate passes if all of these hold.
                                                        ' fPosRoundPos must return False for each of its
                                                        ' columns 4 and 5 against both rows' column-3 cells.
                                                        ' Its columns 2 and 3 must equal neither column-3
                                                        ' cell. fNotToLoseAdvantage must return True for
                                                        ' columns 1, 4, 5 and the root itself, each with
                                                        ' column 2 as second argument and the mode arguments
                                                        ' -1 and 2.
                                                        If myGlobalData.f2.fPosRoundPos(vCourseIgrok2_2, vCourseIgrok3_1) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseIgrok3_2, vCourseIgrok3_1) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseIgrok2_2, vCourseIgrok3) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseIgrok3_2, vCourseIgrok3) = False And _
                                                        vCourseIgrok4_2 <> vCourseIgrok3_1 And _
                                                        vCourseIgrok5_2 <> vCourseIgrok3_1 And _
                                                        vCourseIgrok4_2 <> vCourseIgrok3 And _
                                                        vCourseIgrok5_2 <> vCourseIgrok3 And myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok1_2, vCourseIgrok4_2, -1, 2) And _
                                                        myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok2_2, vCourseIgrok4_2, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok3_2, vCourseIgrok4_2, -1, 2) And _
                                                        myGlobalData.f2.fNotToLoseAdvantage(vPos1_1_2, vCourseIgrok4_2, -1, 2) = True _
                                                        Then
                                                            ' The first combination to pass in loop order wins,
                                                            ' and the search ends at once.
                                                            myGlobalData.vPozicIgrok = vPozicIgrok
                                                            vFlag3 = 1
                                                            Exit Sub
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
                Next
            Next
        End If

        ' Mirror of the n = 2 branch over the Protivnik 27, 15 and 24 tables. The final filter
        ' requires fAdvantage_prize to return False where the Igrok branch requires
        ' fNotToLoseAdvantage to return True.
        If n = 1 Then
            For i1 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

                myGlobalData.vPos1 = myGlobalData.vPozicProtivnik27(i1, 0) 'Оступь
                myGlobalData.vPos2 = myGlobalData.vPozicProtivnik27(i1, 1) 'Оступь
                myGlobalData.vPos3 = myGlobalData.vPozicProtivnik27(i1, 2) 'Оступь

                For i2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    myGlobalData.vPos2_1 = -1 'Оступь
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i2, 0) 'Оступь

                    ' Same membership test as in the Igrok branch: only roots equal to one of the
                    ' 27-row's three cells go on.
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1
                        Case myGlobalData.vPos2
                        Case myGlobalData.vPos3
                        Case Else
                            vflag = 0
                            GoTo z7_1
                    End Select
                    vflag = 1
z7_1:
                    If vflag = 1 Then
                        ' As in the Igrok branch, the first row's column 3 must avoid the two
                        ' cells in columns 3 and 4 of the 27-row.
                        If myGlobalData.vPozicProtivnik15(i2, 3) <> myGlobalData.vPozicProtivnik27(i1, 3) And myGlobalData.vPozicProtivnik15(i2, 3) <> myGlobalData.vPozicProtivnik27(i1, 4) Then
                            vCourseProtivnik1 = myGlobalData.vPozicProtivnik15(i2, 1)
                            vCourseProtivnik2 = myGlobalData.vPozicProtivnik15(i2, 2)
                            vCourseProtivnik3 = myGlobalData.vPozicProtivnik15(i2, 3)
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                            For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i3, 0) 'Оступь
                                ' Skips second rows that share the first row's root cell.
                                If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                    Select Case myGlobalData.vPos1_1
                                        Case myGlobalData.vPos1
                                        Case myGlobalData.vPos2
                                        Case myGlobalData.vPos3
                                        Case Else
                                            vflag = 0
                                            GoTo z8_1
                                    End Select
                                    vflag = 1
z8_1:
                                    If vflag = 1 Then
                                        If myGlobalData.vPozicProtivnik15(i3, 3) <> myGlobalData.vPozicProtivnik15(i2, 3) And myGlobalData.vPozicProtivnik15(i3, 3) <> myGlobalData.vPozicProtivnik27(i1, 3) And myGlobalData.vPozicProtivnik15(i3, 3) <> myGlobalData.vPozicProtivnik27(i1, 4) Then
                                            vCourseProtivnik1_1 = myGlobalData.vPozicProtivnik15(i3, 1)
                                            vCourseProtivnik2_1 = myGlobalData.vPozicProtivnik15(i3, 2)
                                            vCourseProtivnik3_1 = myGlobalData.vPozicProtivnik15(i3, 3)
                                            vflag = 0

                                            If vflag = 0 Then
                                                ' Column 1 of the first row takes priority over
                                                ' column 2 when both could match the second row.
                                                If vCourseProtivnik1 = vCourseProtivnik1_1 Or _
                                                    vCourseProtivnik1 = vCourseProtivnik2_1 Then
                                                    vflag = 1
                                                    vPozicProtivnik = vCourseProtivnik1
                                                End If
                                            End If
                                            If vflag = 0 Then
                                                If vCourseProtivnik2 = vCourseProtivnik1_1 Or _
                                                    vCourseProtivnik2 = vCourseProtivnik2_1 Then
                                                    vflag = 1
                                                    vPozicProtivnik = vCourseProtivnik2

                                                End If
                                            End If
                                            If vflag = 1 Then
                                                For i4 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(i4, 0)

                                                    If myGlobalData.vPos1_1 = vPozicProtivnik Then
                                                        vCourseProtivnik1_2 = myGlobalData.vPozicProtivnik24(i4, 1)
                                                        vCourseProtivnik2_2 = myGlobalData.vPozicProtivnik24(i4, 4)
                                                        vCourseProtivnik3_2 = myGlobalData.vPozicProtivnik24(i4, 5)
                                                        vCourseProtivnik4_2 = myGlobalData.vPozicProtivnik24(i4, 2)
                                                        vCourseProtivnik5_2 = myGlobalData.vPozicProtivnik24(i4, 3)
                                                        vPos1_1_2 = myGlobalData.vPozicProtivnik24(i4, 0)

                                                        ' Same positional tests as the Igrok branch. It then
                                                        ' requires fAdvantage_prize to be False for columns
                                                        ' 1, 4, 5 and the root, each with column 2 as second
                                                        ' argument.
                                                        If myGlobalData.f2.fPosRoundPos(vCourseProtivnik2_2, vCourseProtivnik3_1) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseProtivnik3_2, vCourseProtivnik3_1) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseProtivnik2_2, vCourseProtivnik3) = False And _
                                                        myGlobalData.f2.fPosRoundPos(vCourseProtivnik3_2, vCourseProtivnik3) = False And _
                                                        vCourseProtivnik4_2 <> vCourseProtivnik3_1 And _
                                                        vCourseProtivnik5_2 <> vCourseProtivnik3_1 And _
                                                        vCourseProtivnik4_2 <> vCourseProtivnik3 And _
                                                        vCourseProtivnik5_2 <> vCourseProtivnik3 And _
                                                        myGlobalData.f2.fAdvantage_prize(vCourseProtivnik1_2, vCourseProtivnik4_2, -1, 2) = False And _
                                                        myGlobalData.f2.fAdvantage_prize(vCourseProtivnik2_2, vCourseProtivnik4_2, -1, 2) = False And _
                                                        myGlobalData.f2.fAdvantage_prize(vCourseProtivnik3_2, vCourseProtivnik4_2, -1, 2) = False And _
                                                        myGlobalData.f2.fAdvantage_prize(vPos1_1_2, vCourseProtivnik4_2, -1, 2) = False _
                                                        Then
                                                            ' The opponent's shared cell is written into
                                                            ' vPozicIgrok as our move.
                                                            myGlobalData.vPozicIgrok = vPozicProtivnik
                                                            vFlag3 = 1
                                                            Exit Sub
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
                Next
            Next

        End If
    End Sub
    ''' <summary>
    ''' Scans our 24-table for a root cell that fCourseIsResolved accepts with side 2. If Igrok is
    ''' "+", the cell must also pass fCheck_DangerousCagesAtDagger. fNotToLoseAdvantage must hold
    ''' for column 1 (mode 0) and for columns 4 and 5 (mode 1), each with column 2 as second
    ''' argument. The cell also needs a matching row in the opponent's 26-table and must pass the
    ''' crowding and C_F4/C_F5 test below. The first root to pass is played directly.
    ''' </summary>
    Private Sub f3_Advantage_prize_13()
        'Defend ourselves from the enemy crossing the closed cage counting position + 1 on our dagger.
        Dim vTemp1, vTemp2, vTemp3, vTemp4, vTemp5, vTemp6, vTemp8 As Integer
        Dim vCourseIgrok1, vCourseIgrok2, vCourseIgrok3, vCourseIgrok4, vCourseIgrok5, vPozicIgrok As Integer
        Dim vCourseProtivnik1, vCourseProtivnik2, vCourseProtivnik3 As Integer
        Dim i1, i2, i3, i4 As Integer
        For i1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
            vCourseIgrok1 = myGlobalData.vPozicIgrok24(i1, 1)
            vCourseIgrok2 = myGlobalData.vPozicIgrok24(i1, 4)
            vCourseIgrok3 = myGlobalData.vPozicIgrok24(i1, 5)
            vCourseIgrok4 = myGlobalData.vPozicIgrok24(i1, 2)
            vCourseIgrok5 = myGlobalData.vPozicIgrok24(i1, 3)
            vTemp8 = myGlobalData.vPozicIgrok24(i1, 0)
            ' Igrok values other than "0" and "+" fail this guard, so the routine then picks
            ' nothing.
            If myGlobalData.f2.fCourseIsResolved(vTemp8, 2) = True And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vTemp8) = False)) _
                And myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok1, vCourseIgrok4, -1, 0) = True And _
               myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok2, vCourseIgrok4, -1, 1) = True And _
               myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok3, vCourseIgrok4, -1, 1) = True Then
                ' Only 26-table rows whose column 0 equals our root cell are considered. Column 2
                ' of such a row is what gets compared with C_F4 and C_F5.
                For i2 = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                    vCourseProtivnik1 = myGlobalData.vPozicProtivnik26(i2, 0)
                    If vCourseProtivnik1 = vTemp8 Then
                        vCourseProtivnik2 = myGlobalData.vPozicProtivnik26(i2, 1)
                        vCourseProtivnik3 = myGlobalData.vPozicProtivnik26(i2, 2)
                        If myGlobalData.f2.fCourseIsResolved(vTemp8, 2) = True Then
                            ' vTemp1 counts Protivnik symbols within radius 2 of our column-1
                            ' cell. Only this count enters the test below, although the counts for
                            ' columns 4 and 5 are also computed.
                            vTemp1 = myGlobalData.f2.fCountSymbolsInRadius(vCourseIgrok1, 2, myGlobalData.Protivnik)
                            vTemp2 = myGlobalData.f2.fCountSymbolsInRadius(vCourseIgrok2, 2, myGlobalData.Protivnik)
                            vTemp3 = myGlobalData.f2.fCountSymbolsInRadius(vCourseIgrok3, 2, myGlobalData.Protivnik)
                            ' The C_F4/C_F5 clause reduces to: column 2 is C_F4 or C_F5, or our
                            ' 24-table has fewer than 24 rows. Example: vTemp1 = 3 with column 2 =
                            ' C_F4 passes at any row count. The same count with another value and
                            ' 24 rows fails. Four or more opponent symbols always fail.
                            If vTemp1 < 4 And myGlobalData.f2.fCheck_DangerousCagesAtDagger(vTemp8) = False And (vCourseProtivnik3 = C_F4 Or vCourseProtivnik3 = C_F5 Or (vCourseProtivnik3 <> C_F4 And vCourseProtivnik3 <> C_F5 And myGlobalData.vNumPozicIgrok24 < 24)) Then
                                myGlobalData.vPozicIgrok = vTemp8
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks for a cell where three conditions meet. The opponent's 24-table row there must show no
    ''' advantage from fAdvantage_prize. The opponent's 15-table row there must also show none on
    ''' four of its cells. Our own 24-table row there must keep its advantage and fail every
    ''' fCheck_FineTuning_3_Protivnik test. Loop nesting is opponent 24 row, then opponent 15 row at
    ''' that cell, then our 24 row at that cell. The first triple to pass plays the shared cell.
    ''' </summary>
    Private Sub f32Protivnik_3Igrok_Overlapping()
        'Protivnik prize
        '(and generality overlapping) Advantage
        '3 Igrok
        'On 2 protivnik's  and  1 protivnik's prize
        Dim vTemp1, vTemp2, vTemp3, vTemp4, vTemp5, vTemp6, vTemp7, vTemp8, vTemp9 As Integer
        Dim vCourseProtivnik1, vCourseProtivnik2, vCourseProtivnik3, vCourseProtivnik4, vCourseProtivnik5, vPozicProtivnik As Integer
        Dim vCourseProtivnik1_2, vCourseProtivnik2_2, vCourseProtivnik3_2, vCourseProtivnik4_2, vCourseProtivnik5_2, vPozicProtivnik_2 As Integer
        Dim vCourseIgrok1, vCourseIgrok2, vCourseIgrok3, vCourseIgrok4, vCourseIgrok5, vCourseIgrok6 As Integer
        Dim i1, i2, i3 As Integer

        For i1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            vCourseProtivnik1 = myGlobalData.vPozicProtivnik24(i1, 1)
            vCourseProtivnik2 = myGlobalData.vPozicProtivnik24(i1, 4)
            vCourseProtivnik3 = myGlobalData.vPozicProtivnik24(i1, 5)
            vCourseProtivnik4 = myGlobalData.vPozicProtivnik24(i1, 2)
            vCourseProtivnik5 = myGlobalData.vPozicProtivnik24(i1, 3)
            vTemp8 = myGlobalData.vPozicProtivnik24(i1, 0)

            ' Columns 1, 4 and 5 of the opponent's row are each tested against its column 2 with
            ' mode 0. All three must return False.
            If myGlobalData.f2.fAdvantage_prize(vCourseProtivnik1, vCourseProtivnik4, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vCourseProtivnik2, vCourseProtivnik4, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vCourseProtivnik3, vCourseProtivnik4, -1, 0) = False Then
                'There is no advantage for the protivnik in any of the three possible positions

                For i2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(i2, 0)
                    If myGlobalData.vPos1_1 = vTemp8 Then

                        ' In the 15-table, columns 1, 2, 6 and 7 are the cells tested below, so
                        ' that table has at least eight columns.
                        vCourseProtivnik1_2 = myGlobalData.vPozicProtivnik15(i2, 0)
                        vCourseProtivnik2_2 = myGlobalData.vPozicProtivnik15(i2, 1)
                        vCourseProtivnik3_2 = myGlobalData.vPozicProtivnik15(i2, 2)
                        vCourseProtivnik4_2 = myGlobalData.vPozicProtivnik15(i2, 6)
                        vCourseProtivnik5_2 = myGlobalData.vPozicProtivnik15(i2, 7)
                        vPozicProtivnik_2 = myGlobalData.vPozicProtivnik15(i2, 3)

                        ' Here fAdvantage_prize gets -1 for both extra arguments, unlike the call
                        ' above that passes column 2.
                        If myGlobalData.f2.fAdvantage_prize(vCourseProtivnik2_2, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vCourseProtivnik3_2, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vCourseProtivnik4_2, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(vCourseProtivnik5_2, -1, -1, 0) = False Then
                            'There is no advantage for the protivnik in any of the four possible positions
                            For i3 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(i3, 0)

                                If myGlobalData.vPos1_1 = vTemp8 Then
                                    vCourseIgrok1 = myGlobalData.vPozicIgrok24(i3, 1)
                                    vCourseIgrok2 = myGlobalData.vPozicIgrok24(i3, 4)
                                    vCourseIgrok3 = myGlobalData.vPozicIgrok24(i3, 5)
                                    vCourseIgrok4 = myGlobalData.vPozicIgrok24(i3, 2)
                                    vCourseIgrok5 = myGlobalData.vPozicIgrok24(i3, 3)
                                    ' Reassigning vTemp8 leaves it unchanged, because this row was
                                    ' selected by having column 0 equal to vTemp8.
                                    vTemp8 = myGlobalData.vPozicIgrok24(i3, 0)

                                    ' fNotToLoseAdvantage is called with mode 1 for all three of
                                    ' our cells, and fCheck_FineTuning_3_Protivnik must be False
                                    ' for each. All six calls run, since And does not
                                    ' short-circuit.
                                    If myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok1, vCourseIgrok4, -1, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok2, vCourseIgrok4, -1, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(vCourseIgrok3, vCourseIgrok4, -1, 1) = True And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(vCourseIgrok1) = False And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(vCourseIgrok2) = False And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(vCourseIgrok3) = False Then
                                        myGlobalData.vPozicIgrok = vTemp8
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each cell in the opponent's 30-table, scans the opponent's 27-table for rows rooted at
    ''' that cell. The first such row to pass wins, and that cell is played. The test requires
    ''' fAdvantage_prize (with -1, -1, 0) to be False for both columns 1 and 2. It also requires
    ''' Igrok to be "0", or "+" with fCheck_DangerousCagesAtDagger False. Columns 3 and 4 are read
    ''' but take no part in the decision.
    ''' </summary>
    Private Sub fProtection_4_3Z()
        'The inverse strategy for defense_3+3Z
        Dim tt_position, t_position As Integer
        Dim course1_1, course2_1, position_2, course1_2, course2_2, course3_2, course4_2, course5_2 As Integer
        Dim iii, iii2 As Integer
        For iii2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            tt_position = myGlobalData.vPozicProtivnik30(iii2, 0)
            For iii = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                t_position = myGlobalData.vPozicProtivnik27(iii, 0)
                ' A Select Case with a single Case behaves as an equality test between the two
                ' roots.
                Select Case t_position
                    Case tt_position
                        position_2 = myGlobalData.vPozicProtivnik27(iii, 0)
                        course1_2 = myGlobalData.vPozicProtivnik27(iii, 1)
                        course2_2 = myGlobalData.vPozicProtivnik27(iii, 2)
                        course3_2 = myGlobalData.vPozicProtivnik27(iii, 3)
                        course4_2 = myGlobalData.vPozicProtivnik27(iii, 4)
                        If myGlobalData.f2.fAdvantage_prize(course1_2, -1, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(course2_2, -1, -1, 0) = False Then
                            If (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(tt_position) = False) Or myGlobalData.Igrok = "0" Then
                                myGlobalData.vPozicIgrok = tt_position
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Evaluates every cell of the opponent's 30-table with fCountSymbolsInRadius. vPos is
    ''' Protivnik within radius 2, vPos1 is Igrok within radius 1, vPos4 is cells marked "." or "B"
    ''' within radius 1, and vPos2_max is Igrok within radius 2. Unlike the routines above, the loop
    ''' never exits early, so the last passing cell in table order is chosen.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_2()
        'The inverse strategy for defense_4
        Dim tt_position, vPos, vPos1, vPos2, vPos3, vPos4, vPos2_max As Integer
        Dim ii, vRezult As Integer
        vPos2_max = 0
        vRezult = -1
        For ii = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            tt_position = myGlobalData.vPozicProtivnik30(ii, 0)
            vPos = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 2, myGlobalData.Protivnik)
            vPos1 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, myGlobalData.Igrok)
            vPos2 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, ".")
            vPos3 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, "B")
            vPos4 = vPos3 + vPos2
            ' vPos2_max is recomputed for each cell before the tests. The comparison with vPos4
            ' therefore uses this cell's own count, not any earlier cell's.
            vPos2_max = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 2, myGlobalData.Igrok)
            ' Example: vPos = 3, vPos1 = 1, three "." and one "B" (vPos4 = 4), vPos2_max = 2. Then
            ' 2 < 3, 3 >= 2, 4 > 3, 2 <= 4 and 1 <= 2, so the cell passes.
            If vPos2_max < 3 And vPos >= 2 Then
                If vPos4 > 3 And vPos2_max <= vPos4 And vPos1 <= 2 And vPos >= 2 Then
                    ' Igrok values other than "0" and "+" never pass this test.
                    If (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(tt_position) = False) Or _
                        myGlobalData.Igrok = "0" Then
                        vRezult = tt_position
                        vPos2_max = vPos4
                    End If
                End If
            End If
        Next
        ' -1 marks that no cell passed, since valid cell indices start at 0. Only in the other
        ' case is a move written.
        If vRezult <> -1 Then
            myGlobalData.vPozicIgrok = vRezult
            vFlag3 = 1
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Plays the first cell of the opponent's 30-table that passes three counts. There must be at
    ''' least 6 Protivnik symbols within radius 2, fewer than 3 Igrok symbols within radius 1, and
    ''' at least 4 cells marked "." or "B" within radius 1. The same Igrok/dagger test as the other
    ''' protection routines also applies.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize()
        'The inverse strategy for defense_4
        Dim tt_position, vPos3_max As Integer
        Dim ii, vRezult, vPos, vPos1, vPos2, vPos3, vPos4 As Integer
        For ii = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            tt_position = myGlobalData.vPozicProtivnik30(ii, 0)
            vPos = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 2, myGlobalData.Protivnik)
            vPos1 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, myGlobalData.Igrok)
            vPos2 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, ".")
            vPos3 = myGlobalData.f2.fCountSymbolsInRadius(tt_position, 1, "B")
            vPos4 = vPos2 + vPos3

            ' Example: vPos = 6, vPos1 = 2, three "." and one "B" (vPos4 = 4) passes. Either vPos
            ' = 5 or vPos1 = 3 would reject the cell.
            If vPos >= 6 And vPos1 < 3 And vPos4 >= 4 Then
                If (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(tt_position) = False) Or _
                    myGlobalData.Igrok = "0" Then
                    myGlobalData.vPozicIgrok = tt_position
                    vFlag3 = 1
                    Exit Sub
                End If
            End If
        Next
    End Sub
End Class

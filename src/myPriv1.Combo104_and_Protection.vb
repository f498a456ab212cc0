' Two private search routines look through shared position tables for a chain of linked entries in
' which every checked cell makes an f2 test return False. The tables are the
' vPozicProtivnik20/30/13/27 and vPozicIgrok13/27 arrays, each paired with a vNum count. When a
' chain is found, the routine writes one cell index to vPozicIgrok, sets vFlag3 to 1 and returns
' at once; if nothing matches, neither field is touched, so vFlag3 is the only signal that a
' result was produced. fProtection_4_4Z_1B_13Z_Plus_1B_43Z_33Z_Plus_43Z_23Z_Plus_13Z_23Z_33Z
' starts from each row of table 20 and goes through tables 30 and 13 and four nested lookups in
' table 27. fCombo104 runs one of two mirrored searches picked by n, each ending in a count
' threshold. Both read the tables and counts exactly as they stand, so these must be filled before
' either routine is called.
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches for a cell k from table 20, scanning rows in index order; the first full chain
    ''' wins. Each k needs a table 30 row keyed by k and a table 13 row holding k in column 0, 3, 4
    ''' or 5. Three table 27 rows are then linked: the first is keyed by one of the other three
    ''' cells of that table 13 row, the second by one of the two still left, and the third by column
    ''' 1 or 2 of the first. A fourth table 27 row, keyed by column 1 or 2 of the third, must hold k
    ''' in column 1 or 2, and its own key must sit in column 1 or 2 of the second row.
    ''' </summary>
    Private Sub fProtection_4_4Z_1B_13Z_Plus_1B_43Z_33Z_Plus_43Z_23Z_Plus_13Z_23Z_33Z()

        ' These method-level working variables keep their values between loop passes. On every
        ' path that reads them, they are first reassigned, because each SelectCase flag below is
        ' set to 1 whenever its enclosing Case has matched.
        Dim k_2 As Integer
        Dim k_2_2 As Integer
        Dim k_2_2_2 As Integer
        Dim k_2_3 As Integer

        Dim kP1 As Integer
        Dim jP1 As Integer
        Dim lP1 As Integer
        Dim k_2_1 As Integer
        Dim j_2_1 As Integer
        Dim j_2_1_1 As Integer
        Dim j_2_2_1 As Integer
        Dim j_2_3_1 As Integer
        Dim k_2_2_2_1 As Integer
        Dim kaMyr_3 As Integer

        Dim SelectCase As Integer
        Dim SelectCase2 As Integer
        Dim SelectCase3 As Integer
        Dim SelectCase4 As Integer
        Dim SelectCase5 As Integer
        Dim SelectCase6 As Integer
        Dim SelectCase7 As Integer

        ' Reads rows 0 to vNumPozicProtivnik20 - 1, so the count must not be larger than the first
        ' dimension of the array, or indexing throws. A count of zero or less skips the whole
        ' search and leaves vPozicIgrok and vFlag3 unchanged.
        For a As Integer = 0 To vNumPozicProtivnik20 - 1

            ' Column 0 is the candidate cell that may end up in vPozicIgrok, and column 1 is the
            ' second cell tested on the next line. The values of columns 3, 4 and 5 are read here,
            ' but no condition below depends on them.
            Dim k As Integer = vPozicProtivnik20(a, 0)

            Dim ka As Integer = vPozicProtivnik20(a, 1)
            Dim j As Integer = vPozicProtivnik20(a, 3)
            Dim jVoennPotencial As Integer = vPozicProtivnik20(a, 4)
            Dim l As Integer = vPozicProtivnik20(a, 5)

            ' VB's And does not short-circuit, so both f2 calls run even when fPosRoundPos returns
            ' False. The row is kept only if the first call returns True and the second returns
            ' False.
            If f2.fPosRoundPos(k, ka) = True And f2.fAdvantage_prize_4Z(ka) = False Then

                If True Then
                    ' Table 30 only acts as a membership test: it looks just at column 0. If k
                    ' appears in several rows, the whole inner search below is repeated once for
                    ' each of those rows.
                    For b As Integer = 0 To vNumPozicProtivnik30 - 1

                        Dim c As Integer = vPozicProtivnik30(b, 0)

                        Select Case c

                            Case k

                                ' Scans every table 13 row for one that contains k in column 0, 3,
                                ' 4 or 5. Several rows may qualify, and each one is tried in turn.
                                For d As Integer = 0 To vNumPozicProtivnik13 - 1

                                    Dim e As Integer = vPozicProtivnik13(d, 0)

                                    Dim kaPer As Integer = vPozicProtivnik13(d, 3)
                                    Dim kaPerVoennPotencial As Integer = vPozicProtivnik13(d, 4)
                                    Dim kaPerll As Integer = vPozicProtivnik13(d, 5)

                                    ' Select Case k with a list of four values enters the branch
                                    ' when k equals any of them. A row that merely touches k in
                                    ' one of those columns is enough to continue.
                                    Select Case k

                                        Case e, kaPer, kaPerVoennPotencial, kaPerll

                                            ' Columns 8 and 9 of the same table 13 row are extra
                                            ' cells, and both must test False before the row is
                                            ' used.
                                            Dim jPer As Integer = vPozicProtivnik13(d, 8)
                                            Dim jPerVoennPotencial As Integer = vPozicProtivnik13(d, 9)

                                            If f2.fAdvantage_prize_4Z(jPer) = False And f2.fAdvantage_prize_4Z(jPerVoennPotencial) = False Then

                                                ' The four checks run in a fixed order, and only the
                                                ' first one that matches takes effect. kP1, jP1 and
                                                ' lP1 get the three columns that k did not match.
                                                ' Example: for columns 0, 3, 4, 5 = 10, 11, 12, 13
                                                ' and k = 12, the third check fires, giving kP1 =
                                                ' 10, jP1 = 11 and lP1 = 13. If k shows up in two
                                                ' columns, the earlier one decides.
                                                SelectCase = 0

                                                If SelectCase = 0 Then
                                                    If k = e Then
                                                        kP1 = kaPer
                                                        jP1 = kaPerVoennPotencial
                                                        lP1 = kaPerll
                                                        SelectCase = 1
                                                    End If
                                                End If

                                                If SelectCase = 0 Then
                                                    If k = kaPer Then
                                                        kP1 = e
                                                        jP1 = kaPerVoennPotencial
                                                        lP1 = kaPerll
                                                        SelectCase = 1
                                                    End If
                                                End If

                                                If SelectCase = 0 Then
                                                    If k = kaPerVoennPotencial Then
                                                        kP1 = e
                                                        jP1 = kaPer
                                                        lP1 = kaPerll
                                                        SelectCase = 1
                                                    End If
                                                End If

                                                If SelectCase = 0 Then
                                                    If k = kaPerll Then
                                                        kP1 = e
                                                        jP1 = kaPer
                                                        lP1 = kaPerVoennPotencial
                                                        SelectCase = 1
                                                    End If
                                                End If

                                                If SelectCase = 1 Then
                                                    ' First table 27 lookup. It takes every row whose
                                                    ' key in column 0 equals kP1, jP1 or lP1, so as many
                                                    ' as three different rows can start a chain from the
                                                    ' same table 13 row.
                                                    For t_2 As Integer = 0 To vNumPozicProtivnik27 - 1

                                                        Dim u2 As Integer = vPozicProtivnik27(t_2, 0)

                                                        Select Case u2

                                                            Case kP1, jP1, lP1

                                                                k_2 = vPozicProtivnik27(t_2, 0)

                                                                ' Columns 1 and 2 hold the two cells that the third
                                                                ' lookup is keyed on. Columns 3 and 4 form a pair
                                                                ' that later rows must not repeat.
                                                                Dim kaMyr As Integer = vPozicProtivnik27(t_2, 1)
                                                                Dim kaMyrVoennPotencial As Integer = vPozicProtivnik27(t_2, 2)
                                                                Dim jMyr As Integer = vPozicProtivnik27(t_2, 3)
                                                                Dim jMyrVoennPotencial As Integer = vPozicProtivnik27(t_2, 4)

                                                                If True Then

                                                                    ' Works out which two of kP1, jP1 and lP1 the key u2
                                                                    ' did not match. Example: if u2 = jP1, then k_2_1 =
                                                                    ' kP1 and j_2_1 = lP1. If the three values hold
                                                                    ' duplicates, the earliest matching check chooses.
                                                                    SelectCase2 = 0

                                                                    If SelectCase2 = 0 Then
                                                                        If u2 = kP1 Then
                                                                            k_2_1 = jP1
                                                                            j_2_1 = lP1
                                                                            SelectCase2 = 1
                                                                        End If
                                                                    End If

                                                                    If SelectCase2 = 0 Then
                                                                        If u2 = jP1 Then
                                                                            k_2_1 = kP1
                                                                            j_2_1 = lP1
                                                                            SelectCase2 = 1
                                                                        End If
                                                                    End If

                                                                    If SelectCase2 = 0 Then
                                                                        If u2 = lP1 Then
                                                                            k_2_1 = kP1
                                                                            j_2_1 = jP1
                                                                            SelectCase2 = 1
                                                                        End If
                                                                    End If

                                                                    If SelectCase2 = 1 Then

                                                                        ' Second table 27 lookup, keyed by one of the two
                                                                        ' cells left over from the first lookup. The first
                                                                        ' row itself can come back here only when its key
                                                                        ' repeats one of those cells.
                                                                        For t_2_1 As Integer = 0 To vNumPozicProtivnik27 - 1

                                                                            Dim u_2_1 As Integer = vPozicProtivnik27(t_2_1, 0)

                                                                            Select Case u_2_1
                                                                                Case k_2_1, j_2_1

                                                                                    k_2_2 = vPozicProtivnik27(t_2_1, 0)

                                                                                    Dim kaMyr_2 As Integer = vPozicProtivnik27(t_2_1, 1)
                                                                                    Dim kaMyrVoennPotencial_2 As Integer = vPozicProtivnik27(t_2_1, 2)
                                                                                    Dim jMyr_2 As Integer = vPozicProtivnik27(t_2_1, 3)
                                                                                    Dim jMyrVoennPotencial_2 As Integer = vPozicProtivnik27(t_2_1, 4)

                                                                                    ' In VB, And binds tighter than Or, so this reads as
                                                                                    ' (same pair in the same order) Or (same pair
                                                                                    ' swapped). Example: a first row pair of (5, 7) and
                                                                                    ' a second row pair of (7, 5) jumps to m, which
                                                                                    ' moves on to the next t_2_1 row.
                                                                                    If jMyr_2 = jMyr And jMyrVoennPotencial_2 = jMyrVoennPotencial _
                                                                                    Or jMyrVoennPotencial_2 = jMyr And jMyr_2 = jMyrVoennPotencial Then GoTo m

                                                                                    If True Then

                                                                                        ' j_2_1_1 is the one leftover cell that this second
                                                                                        ' row did not take as its key. That cell must make
                                                                                        ' f2.fAdvantage_prize_4Z return False before the
                                                                                        ' chain goes on.
                                                                                        SelectCase3 = 0

                                                                                        If SelectCase3 = 0 Then
                                                                                            If u_2_1 = k_2_1 Then
                                                                                                j_2_1_1 = j_2_1
                                                                                                SelectCase3 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If SelectCase3 = 0 Then
                                                                                            If u_2_1 = j_2_1 Then
                                                                                                j_2_1_1 = k_2_1
                                                                                                SelectCase3 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If SelectCase3 = 1 Then
                                                                                            If f2.fAdvantage_prize_4Z(j_2_1_1) = False Then

                                                                                                ' Third table 27 lookup, keyed by column 1 or column
                                                                                                ' 2 of the first row (kaMyr or kaMyrVoennPotencial).
                                                                                                ' It is not keyed by any value from the second row.
                                                                                                For t_2_2_1 As Integer = 0 To vNumPozicProtivnik27 - 1

                                                                                                    Dim u_2_2_1 As Integer = vPozicProtivnik27(t_2_2_1, 0)

                                                                                                    Select Case u_2_2_1
                                                                                                        Case kaMyr, kaMyrVoennPotencial

                                                                                                            k_2_2_2 = vPozicProtivnik27(t_2_2_1, 0)

                                                                                                            Dim kaMyr_2_2 As Integer = vPozicProtivnik27(t_2_2_1, 1)
                                                                                                            Dim kaMyrVoennPotencial_2_2 As Integer = vPozicProtivnik27(t_2_2_1, 2)
                                                                                                            Dim jMyr_2_2 As Integer = vPozicProtivnik27(t_2_2_1, 3)
                                                                                                            Dim jMyrVoennPotencial_2_2 As Integer = vPozicProtivnik27(t_2_2_1, 4)

                                                                                                            ' The third row's column 3/4 pair, taken in either
                                                                                                            ' order, must differ from the second row's pair and
                                                                                                            ' from the first row's pair. If it matches either
                                                                                                            ' one, control jumps to m2 and the next t_2_2_1 row
                                                                                                            ' is tried.
                                                                                                            If jMyr_2_2 = jMyr_2 And jMyrVoennPotencial_2_2 = jMyrVoennPotencial_2 _
                                                                                                            Or jMyrVoennPotencial_2_2 = jMyr_2 And jMyr_2_2 = jMyrVoennPotencial_2 _
                                                                                                            Or jMyr_2_2 = jMyr And jMyrVoennPotencial_2_2 = jMyrVoennPotencial _
                                                                                                            Or jMyrVoennPotencial_2_2 = jMyr And jMyr_2_2 = jMyrVoennPotencial Then GoTo m2

                                                                                                            If True Then

                                                                                                                SelectCase4 = 0

                                                                                                                ' j_2_2_1 is whichever of the first row's columns 1
                                                                                                                ' and 2 did not serve as this row's key, and it must
                                                                                                                ' test False.
                                                                                                                If SelectCase4 = 0 Then
                                                                                                                    If u_2_2_1 = kaMyr Then
                                                                                                                        j_2_2_1 = kaMyrVoennPotencial
                                                                                                                        SelectCase4 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If SelectCase4 = 0 Then
                                                                                                                    If u_2_2_1 = kaMyrVoennPotencial Then
                                                                                                                        j_2_2_1 = kaMyr
                                                                                                                        SelectCase4 = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If SelectCase4 = 1 Then
                                                                                                                    If f2.fAdvantage_prize_4Z(j_2_2_1) = False Then

                                                                                                                        ' Fourth table 27 lookup, keyed by column 1 or 2 of
                                                                                                                        ' the third row. Its pair is compared only against
                                                                                                                        ' the third row's pair on the next lines.
                                                                                                                        For t_2_3 As Integer = 0 To vNumPozicProtivnik27 - 1

                                                                                                                            Dim u_2_3 As Integer = vPozicProtivnik27(t_2_3, 0)

                                                                                                                            Select Case u_2_3
                                                                                                                                Case kaMyr_2_2, kaMyrVoennPotencial_2_2

                                                                                                                                    k_2_3 = vPozicProtivnik27(t_2_3, 0)

                                                                                                                                    Dim kaMyr_2_3 As Integer = vPozicProtivnik27(t_2_3, 1)
                                                                                                                                    Dim kaMyrVoennPotencial_2_3 As Integer = vPozicProtivnik27(t_2_3, 2)
                                                                                                                                    Dim jMyr_2_3 As Integer = vPozicProtivnik27(t_2_3, 3)
                                                                                                                                    Dim jMyrVoennPotencial_2_3 As Integer = vPozicProtivnik27(t_2_3, 4)

                                                                                                                                    ' A fourth row whose column 3/4 pair equals the
                                                                                                                                    ' third row's pair, in either order, jumps to m3 and
                                                                                                                                    ' the next t_2_3 row is tried.
                                                                                                                                    If jMyr_2_3 = jMyr_2_2 And jMyrVoennPotencial_2_3 = jMyrVoennPotencial_2_2 _
                                                                                                                                    Or jMyrVoennPotencial_2_3 = jMyr_2_2 And jMyr_2_3 = jMyrVoennPotencial_2_2 Then GoTo m3

                                                                                                                                    If True Then

                                                                                                                                        ' SelectCase5 always ends as 1 here, because u_2_3
                                                                                                                                        ' only reaches this code when it equals one of the
                                                                                                                                        ' two tested values. j_2_3_1 is the value of the
                                                                                                                                        ' pair that u_2_3 did not match.
                                                                                                                                        SelectCase5 = 0

                                                                                                                                        If SelectCase5 = 0 Then
                                                                                                                                            If u_2_3 = kaMyr_2_2 Then
                                                                                                                                                j_2_3_1 = kaMyrVoennPotencial_2_2
                                                                                                                                                SelectCase5 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        If SelectCase5 = 0 Then
                                                                                                                                            If u_2_3 = kaMyrVoennPotencial_2_2 Then
                                                                                                                                                j_2_3_1 = kaMyr_2_2
                                                                                                                                                SelectCase5 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        ' This closes the loop back to the start: the fourth
                                                                                                                                        ' row must hold the candidate k in column 1 or 2.
                                                                                                                                        ' k_2_2_2_1 becomes the other of those two columns.
                                                                                                                                        ' If k is in neither, SelectCase6 stays 0 and the
                                                                                                                                        ' row fails the test below.
                                                                                                                                        SelectCase6 = 0

                                                                                                                                        If SelectCase6 = 0 Then
                                                                                                                                            If k = kaMyr_2_3 Then
                                                                                                                                                k_2_2_2_1 = kaMyrVoennPotencial_2_3
                                                                                                                                                SelectCase6 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        If SelectCase6 = 0 Then
                                                                                                                                            If k = kaMyrVoennPotencial_2_3 Then
                                                                                                                                                k_2_2_2_1 = kaMyr_2_3
                                                                                                                                                SelectCase6 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        ' The fourth row's key must show up in column 1 or 2
                                                                                                                                        ' of the second row, which ties the second and
                                                                                                                                        ' fourth lookups together. kaMyr_3 becomes the other
                                                                                                                                        ' value of that second row pair.
                                                                                                                                        SelectCase7 = 0

                                                                                                                                        If SelectCase7 = 0 Then
                                                                                                                                            If k_2_3 = kaMyr_2 Then
                                                                                                                                                kaMyr_3 = kaMyrVoennPotencial_2
                                                                                                                                                SelectCase7 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        If SelectCase7 = 0 Then
                                                                                                                                            If k_2_3 = kaMyrVoennPotencial_2 Then
                                                                                                                                                kaMyr_3 = kaMyr_2
                                                                                                                                                SelectCase7 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        ' All three links must hold. SelectCase6 and
                                                                                                                                        ' SelectCase7 are the only ones that can actually be
                                                                                                                                        ' 0 at this point.
                                                                                                                                        If SelectCase5 = 1 And SelectCase6 = 1 And SelectCase7 = 1 Then

                                                                                                                                            ' The three leftover cells from the last two links
                                                                                                                                            ' must each make f2.fAdvantage_prize_4Z return
                                                                                                                                            ' False. And does not short-circuit, so all three
                                                                                                                                            ' calls run.
                                                                                                                                            If f2.fAdvantage_prize_4Z(j_2_3_1) = False _
                                                                                                                                            And f2.fAdvantage_prize_4Z(k_2_2_2_1) = False _
                                                                                                                                            And f2.fAdvantage_prize_4Z(kaMyr_3) = False Then

                                                                                                                                                ' The first complete chain wins: the routine stores
                                                                                                                                                ' k as the result, sets vFlag3 to 1 and leaves at
                                                                                                                                                ' once, even from inside all the nested loops. Rows
                                                                                                                                                ' later in table 20 are never looked at.
                                                                                                                                                vPozicIgrok = k
                                                                                                                                                vFlag3 = 1
                                                                                                                                                Return

                                                                                                                                            End If

                                                                                                                                        End If

                                                                                                                                    End If
                                                                                                                            End Select

' GoTo m3 lands here, which skips the rest of the current fourth-lookup row and continues with the
' next t_2_3.
m3:                                                                                                                     Next
                                                                                                                    End If
                                                                                                                End If

                                                                                                            End If
                                                                                                    End Select

' GoTo m2 lands here and continues with the next third-lookup row.
m2:                                                                                             Next
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select

' GoTo m lands here and continues with the next second-lookup row. Label m is local to this
' method, so it does not clash with the m in fCombo104.
m:                                                                      Next
                                                                    End If
                                                                End If

                                                        End Select

                                                    Next
                                                End If
                                            End If

                                    End Select

                                Next
                        End Select

                    Next
                End If
            End If

        Next
    End Sub



    ''' <summary>
    ''' n picks one of two mirrored searches: 2 uses the vPozicIgrok tables with f2.fAdvantage_loss
    ''' and f2.fCheck_4ZIgrok, while 1 uses the vPozicProtivnik tables with f2.fAdvantage_prize_4Z
    ''' and f2.fCheck_4Z. For any other n, both Select Case blocks skip and nothing changes. On
    ''' success, either branch stores the table 27 key kr in vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo104(ByVal n As Integer)

        Dim SelectCase As Integer
        Dim SelectCase2 As Integer
        ' Fixed threshold: a candidate is accepted only when the count returned on a later line is
        ' at least 48. Example: a count of 50 accepts kr, while 47 rejects it and the search goes
        ' on.
        Dim k As Integer = 48
        Dim k_5 As Integer
        Dim hhh14 As Integer
        Dim hhh15 As Integer
        Dim k_2 As Integer
        Dim k_2_1 As Integer

        ' Only one of the two Select Case n blocks can match a given n. If case 2 finds a result,
        ' its Return means the second block is never reached.
        Select Case n


            Case 2


                ' Each vPozicIgrok27 row is a candidate: kr in column 0 is the cell that may be
                ' returned, and columns 1 and 2 must both test False.
                For a As Integer = 0 To vNumPozicIgrok27 - 1

                    Dim kr As Integer = vPozicIgrok27(a, 0)


                    Dim ko As Integer = vPozicIgrok27(a, 1)
                    Dim koVoennPotencial As Integer = vPozicIgrok27(a, 2)
                    Dim r As Integer = vPozicIgrok27(a, 3)
                    Dim rVoennPotencial As Integer = vPozicIgrok27(a, 4)


                    ' And does not short-circuit, so f2.fAdvantage_loss is called for both cells
                    ' even when the first returns True.
                    If f2.fAdvantage_loss(ko) = False And f2.fAdvantage_loss(koVoennPotencial) = False Then

                        For b As Integer = 0 To vNumPozicIgrok13 - 1

                            Dim rj As Integer = vPozicIgrok13(b, 0)


                            ' Only table 13 rows keyed by the same cell as the table 27 row go
                            ' further. da is that row's column 1, and columns 3, 4 and 5 list the
                            ' keys that the next scan accepts.
                            If rj = kr Then


                                Dim koj As Integer = vPozicIgrok13(b, 0)
                                Dim koVoennPotencialj As Integer = vPozicIgrok13(b, 3)
                                Dim vll As Integer = vPozicIgrok13(b, 4)
                                Dim rb As Integer = vPozicIgrok13(b, 5)
                                Dim kop As Integer = vPozicIgrok13(b, 8)
                                Dim rp As Integer = vPozicIgrok13(b, 9)
                                Dim da As Integer = vPozicIgrok13(b, 1)

                                ' Columns 8 and 9 of the matching table 13 row must both test
                                ' False, the same rule the protection search applies.
                                If f2.fAdvantage_loss(kop) = False And f2.fAdvantage_loss(rp) = False Then

                                    If True Then

                                        ' Second pass over the same table 13, which uses a GoTo to
                                        ' filter rows: any row whose key is not one of columns 3,
                                        ' 4 or 5 of row b jumps to m and the next c.
                                        For c As Integer = 0 To vNumPozicIgrok13 - 1


                                            Dim db As Integer = vPozicIgrok13(c, 0)


                                            Select Case db


                                                ' The empty Case body lets a matching row fall out
                                                ' of the Select and carry on to the code below it.
                                                Case koVoennPotencialj, vll, rb

                                                Case Else

                                                    GoTo m

                                            End Select


                                            Dim d5 As Integer = vPozicIgrok13(c, 0)
                                            Dim hhh6 As Integer = vPozicIgrok13(c, 3)
                                            Dim hhh7 As Integer = vPozicIgrok13(c, 4)
                                            Dim hhh8 As Integer = vPozicIgrok13(c, 5)
                                            Dim hhh9 As Integer = vPozicIgrok13(c, 8)
                                            Dim hhh10 As Integer = vPozicIgrok13(c, 9)
                                            Dim hhh11 As Integer = vPozicIgrok13(c, 1)


                                            ' Not applies to the comparison before And, so this
                                            ' means (hhh11 differs from da) And both column 8/9
                                            ' cells test False. Rows that share row b's column 1
                                            ' value are rejected.
                                            If Not hhh11 = da And f2.fAdvantage_loss(hhh9) = False And f2.fAdvantage_loss(hhh10) = False Then

                                                If True Then

                                                    ' Unlike the protection search, this match can fail,
                                                    ' because hhh11 comes from column 1 and not from the
                                                    ' key that was matched. Then SelectCase stays 0 and
                                                    ' the row adds nothing. Example: columns 3, 4, 5 =
                                                    ' 20, 21, 22 with hhh11 = 21 gives hhh14 = 20 and
                                                    ' hhh15 = 22.
                                                    SelectCase = 0

                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh6 Then
                                                            hhh14 = hhh7
                                                            hhh15 = hhh8
                                                            SelectCase = 1
                                                        End If
                                                    End If

                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh7 Then
                                                            hhh14 = hhh6
                                                            hhh15 = hhh8
                                                            SelectCase = 1
                                                        End If
                                                    End If


                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh8 Then
                                                            hhh14 = hhh6
                                                            hhh15 = hhh7
                                                            SelectCase = 1
                                                        End If
                                                    End If

                                                    If SelectCase = 1 Then

                                                        If True Then

                                                            ' Looks for any vPozicIgrok27 row keyed by one of
                                                            ' the two cells next to hhh11, and requires that
                                                            ' row's columns 1 and 2 to test False.
                                                            For t_2 As Integer = 0 To vNumPozicIgrok27 - 1

                                                                Dim u2 As Integer = vPozicIgrok27(t_2, 0)

                                                                Select Case u2


                                                                    Case hhh14, hhh15

                                                                        k_2 = vPozicIgrok27(t_2, 0)

                                                                        Dim kaMyr As Integer = vPozicIgrok27(t_2, 1)
                                                                        Dim kaMyrVoennPotencial As Integer = vPozicIgrok27(t_2, 2)
                                                                        Dim jMyr As Integer = vPozicIgrok27(t_2, 3)
                                                                        Dim jMyrVoennPotencial As Integer = vPozicIgrok27(t_2, 4)

                                                                        If f2.fAdvantage_loss(kaMyr) = False And f2.fAdvantage_loss(kaMyrVoennPotencial) = False Then

                                                                            If True Then

                                                                                ' SelectCase2 always becomes 1 inside this Case,
                                                                                ' since u2 equals hhh14 or hhh15. k_2_1 takes the
                                                                                ' other one of the two.
                                                                                SelectCase2 = 0


                                                                                If SelectCase2 = 0 Then
                                                                                    If u2 = hhh14 Then
                                                                                        k_2_1 = hhh15
                                                                                        SelectCase2 = 1
                                                                                    End If
                                                                                End If

                                                                                If SelectCase2 = 0 Then
                                                                                    If u2 = hhh15 Then
                                                                                        k_2_1 = hhh14
                                                                                        SelectCase2 = 1
                                                                                    End If
                                                                                End If

                                                                                If SelectCase2 = 1 Then

                                                                                    ' The f2 check on the two column 1 values (da and
                                                                                    ' hhh11) must return False before the count is
                                                                                    ' taken. The count is then requested again for every
                                                                                    ' row that reaches this point.
                                                                                    If f2.fCheck_4ZIgrok(da, hhh11) = False Then
                                                                                        k_5 = f2.fCountSymbolsInRadius(kr, 4, ".")


                                                                                        ' k is 48, so the test passes only when k_5 is 48 or
                                                                                        ' more. A lower count does not end the search, and
                                                                                        ' later rows can still succeed.
                                                                                        If k <= k_5 Then
                                                                                            ' The first row that passes stores kr, the key of
                                                                                            ' the outer table 27 row, and ends the method. It
                                                                                            ' does not store any of the inner cells.
                                                                                            vPozicIgrok = kr
                                                                                            vFlag3 = 1
                                                                                            Return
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
                                            End If

' GoTo m lands here so that rows filtered out by the key test move on to the next c.
m:                                      Next

                                    End If
                                End If

                            End If

                        Next
                    End If
                Next
        End Select


        ' Opponent-side copy of the case 2 search. It has the same structure, but the tables are
        ' vPozicProtivnik27/13, every advantage test is f2.fAdvantage_prize_4Z, and the final
        ' check is f2.fCheck_4Z.
        Select Case n

            Case 1


                ' Candidates are the vPozicProtivnik27 rows in index order. Column 0 becomes the
                ' result, and columns 1 and 2 must make f2.fAdvantage_prize_4Z return False.
                For a As Integer = 0 To vNumPozicProtivnik27 - 1

                    Dim kr As Integer = vPozicProtivnik27(a, 0)


                    Dim ko As Integer = vPozicProtivnik27(a, 1)
                    Dim koVoennPotencial As Integer = vPozicProtivnik27(a, 2)
                    Dim r As Integer = vPozicProtivnik27(a, 3)
                    Dim rVoennPotencial As Integer = vPozicProtivnik27(a, 4)


                    If f2.fAdvantage_prize_4Z(ko) = False And f2.fAdvantage_prize_4Z(koVoennPotencial) = False Then

                        For b As Integer = 0 To vNumPozicProtivnik13 - 1

                            Dim rj As Integer = vPozicProtivnik13(b, 0)


                            ' Only opponent table 13 rows keyed by kr continue. da, columns 3 to
                            ' 5, and columns 8 and 9 play the same roles they do in the case 2
                            ' branch.
                            If rj = kr Then


                                Dim koj As Integer = vPozicProtivnik13(b, 0)
                                Dim koVoennPotencialj As Integer = vPozicProtivnik13(b, 3)
                                Dim vll As Integer = vPozicProtivnik13(b, 4)
                                Dim rb As Integer = vPozicProtivnik13(b, 5)
                                Dim kop As Integer = vPozicProtivnik13(b, 8)
                                Dim rp As Integer = vPozicProtivnik13(b, 9)
                                Dim da As Integer = vPozicProtivnik13(b, 1)

                                If f2.fAdvantage_prize_4Z(kop) = False And f2.fAdvantage_prize_4Z(rp) = False Then

                                    If True Then

                                        For c As Integer = 0 To vNumPozicProtivnik13 - 1


                                            Dim db As Integer = vPozicProtivnik13(c, 0)


                                            ' Filters the second scan in the same way: a row whose
                                            ' key is not column 3, 4 or 5 of row b jumps to m2.
                                            Select Case db


                                                Case koVoennPotencialj, vll, rb

                                                Case Else

                                                    GoTo m2

                                            End Select


                                            Dim d5 As Integer = vPozicProtivnik13(c, 0)
                                            Dim hhh6 As Integer = vPozicProtivnik13(c, 3)
                                            Dim hhh7 As Integer = vPozicProtivnik13(c, 4)
                                            Dim hhh8 As Integer = vPozicProtivnik13(c, 5)
                                            Dim hhh9 As Integer = vPozicProtivnik13(c, 8)
                                            Dim hhh10 As Integer = vPozicProtivnik13(c, 9)
                                            Dim hhh11 As Integer = vPozicProtivnik13(c, 1)


                                            ' The row's column 1 value must differ from da, and
                                            ' both of its column 8/9 cells must test False.
                                            If Not hhh11 = da And f2.fAdvantage_prize_4Z(hhh9) = False And f2.fAdvantage_prize_4Z(hhh10) = False Then

                                                If True Then

                                                    SelectCase = 0

                                                    ' The three checks run in order, and the first
                                                    ' column among 3, 4 and 5 that equals hhh11 decides
                                                    ' which two cells become hhh14 and hhh15. If none of
                                                    ' them matches, this row is skipped.
                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh6 Then
                                                            hhh14 = hhh7
                                                            hhh15 = hhh8
                                                            SelectCase = 1
                                                        End If
                                                    End If

                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh7 Then
                                                            hhh14 = hhh6
                                                            hhh15 = hhh8
                                                            SelectCase = 1
                                                        End If
                                                    End If


                                                    If SelectCase = 0 Then
                                                        If hhh11 = hhh8 Then
                                                            hhh14 = hhh6
                                                            hhh15 = hhh7
                                                            SelectCase = 1
                                                        End If
                                                    End If

                                                    If SelectCase = 1 Then

                                                        If True Then

                                                            ' Looks for an opponent table 27 row keyed by hhh14
                                                            ' or hhh15 whose columns 1 and 2 both test False.
                                                            For t_2 As Integer = 0 To vNumPozicProtivnik27 - 1

                                                                Dim u2 As Integer = vPozicProtivnik27(t_2, 0)

                                                                Select Case u2


                                                                    Case hhh14, hhh15

                                                                        k_2 = vPozicProtivnik27(t_2, 0)

                                                                        Dim kaMyr As Integer = vPozicProtivnik27(t_2, 1)
                                                                        Dim kaMyrVoennPotencial As Integer = vPozicProtivnik27(t_2, 2)
                                                                        Dim jMyr As Integer = vPozicProtivnik27(t_2, 3)
                                                                        Dim jMyrVoennPotencial As Integer = vPozicProtivnik27(t_2, 4)

                                                                        If f2.fAdvantage_prize_4Z(kaMyr) = False And f2.fAdvantage_prize_4Z(kaMyrVoennPotencial) = False Then

                                                                            If True Then

                                                                                SelectCase2 = 0


                                                                                If SelectCase2 = 0 Then
                                                                                    If u2 = hhh14 Then
                                                                                        k_2_1 = hhh15
                                                                                        SelectCase2 = 1
                                                                                    End If
                                                                                End If

                                                                                If SelectCase2 = 0 Then
                                                                                    If u2 = hhh15 Then
                                                                                        k_2_1 = hhh14
                                                                                        SelectCase2 = 1
                                                                                    End If
                                                                                End If

                                                                                If SelectCase2 = 1 Then

                                                                                    ' This branch uses f2.fCheck_4Z where case 2 uses
                                                                                    ' f2.fCheck_4ZIgrok, called with the same da and
                                                                                    ' hhh11 arguments. That call is the only step
                                                                                    ' besides the table and advantage tests that differs
                                                                                    ' between the branches.
                                                                                    If f2.fCheck_4Z(da, hhh11) = False Then
                                                                                        k_5 = f2.fCountSymbolsInRadius(kr, 4, ".")


                                                                                        ' Same threshold of 48 as case 2, applied to the
                                                                                        ' count requested around kr.
                                                                                        If k <= k_5 Then
                                                                                            ' The opponent-side result is also written to
                                                                                            ' vPozicIgrok and flagged through vFlag3, so the
                                                                                            ' caller gets a result through the same two fields
                                                                                            ' whichever branch ran.
                                                                                            vPozicIgrok = kr
                                                                                            vFlag3 = 1
                                                                                            Return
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
                                            End If

' m2 has its own label name because m is already used in this method. Rows that fail the key
' filter continue with the next c from here.
m2:                                     Next

                                    End If
                                End If

                            End If

                        Next
                    End If
                Next
        End Select
    End Sub


End Class

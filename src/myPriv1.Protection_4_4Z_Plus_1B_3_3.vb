' Looks through the shared row tables (the vPozicIgrokNN and vPozicProtivnikNN arrays, whose row
' counts are in the matching vNumPozic...NN fields) for a cell that meets a pattern of conditions.
' Each routine takes column 0 of a row as its key and joins other tables on that key. It filters
' the candidates with f2 calls. The first combination that passes, in table order, writes a cell
' number to vPozicIgrok, sets vFlag3 to 1 and leaves the Sub. If nothing matches, both fields are
' left as they were, so a caller can rely on vFlag3 only if it cleared vFlag3 first. The shared
' fields vPos1_1 to vPos4_1 serve as scratch and get overwritten.
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches vPozicProtivnik13 for a row whose column-1 cell is one of its own cells in columns
    ''' 3 to 5. The row is then vetted against tables 30 and 20. Next, it looks in vPozicProtivnik24
    ''' for two rows on different cells of that row's group. When a pair passes, the column-1 cell
    ''' becomes the answer.
    ''' </summary>
    Private Sub fProtection_4_4Z_Plus_1B_3_3()
        ' For any other Protivnik value the Sub returns without touching vPozicIgrok or vFlag3.
        If Protivnik = "0" Then
            Dim Flag, i, vNumPozic, vNumPozic1, i1, i2, vNumPozic2, i3, i4, vNumPozic3, vNumPozic4 As Integer
            For i = 0 To vNumPozicProtivnik13 - 1
                ' Flag is reset for each row because it records whether this row's column-1 cell
                ' is found in table 30.
                vPos1_1 = vPozicProtivnik13(i, 3) : vPos2_1 = vPozicProtivnik13(i, 4) : vPos3_1 = vPozicProtivnik13(i, 5) : vPos4_1 = vPozicProtivnik13(i, 1) : Flag = 0
                ' A row counts only if vPos4_1 appears as a key in vPozicProtivnik30; Flag = 0
                ' after this scan rejects the row further down.
                For i3 = 0 To vNumPozicProtivnik30 - 1
                    vNumPozic4 = vPozicProtivnik30(i3, 0)
                    Select Case vNumPozic4
                        Case vPos4_1
                            Flag = 1 : Exit For
                    End Select
                Next
                ' The cell in column 1 must be one of the three cells in columns 3 to 5, and the
                ' other two become vNumPozic1 and vNumPozic2. For example, columns 3 to 5 holding
                ' 10, 20, 30 with column 1 = 20 gives 10 and 30. If a value is repeated, the first
                ' matching Case wins. If there is no match, the row is skipped.
                Select Case vPos4_1
                    Case vPos1_1
                        vNumPozic1 = vPos2_1 : vNumPozic2 = vPos3_1
                    Case vPos2_1
                        vNumPozic1 = vPos1_1 : vNumPozic2 = vPos3_1
                    Case vPos3_1
                        vNumPozic1 = vPos1_1 : vNumPozic2 = vPos2_1
                    Case Else
                        GoTo l5
                End Select
                vNumPozic = vPozicProtivnik13(i, 0)
                ' Columns 8 and 9 of the table-13 row go to fCheck_3Z below. i1 and vNumPozic3 are
                ' cleared for each row because they carry the verdicts of the table-20 scan.
                i4 = vPozicProtivnik13(i, 8) : i2 = vPozicProtivnik13(i, 9) : i1 = 0 : vNumPozic3 = 0
                ' vPos1_1 is overwritten here, and vPos4_1 keeps the candidate cell. A fCheck_3Z
                ' hit only marks i1 and lets the scan go on, while a fAdvantage_prize_4Z hit ends
                ' the scan at once.
                For i3 = 0 To vNumPozicProtivnik20 - 1
                    vPos1_1 = vPozicProtivnik20(i3, 0)
                    Select Case vPos1_1
                        Case vPos4_1
                            vNumPozic4 = vPozicProtivnik20(i3, 1)
                            Select Case (f2.fCheck_3Z(i4, vNumPozic4, 1) Or f2.fCheck_3Z(i2, vNumPozic4, 1))
                                Case True
                                    i1 = 1
                            End Select
                            Select Case f2.fAdvantage_prize_4Z(vNumPozic4)
                                Case True
                                    vNumPozic3 = 1 : Exit For
                            End Select
                    End Select
                Next
                ' The row is dropped if any table-20 entry for the cell triggered either check, or
                ' if the cell was absent from table 30.
                If vNumPozic3 = 1 Or i1 = 1 Or Flag = 0 Then GoTo l5
                Dim vNumPozic5, vNumPozic6, vNumPozic7, vNumPozic8, vNumPozic9, vNumPozic10 As Integer
                ' The outer rows of vPozicProtivnik24 must be keyed on one of the group's three
                ' cells. The labels l1, l2 and l5 sit just before the Next of the outer, inner and
                ' table-13 loops, so each GoTo moves on to the next row of that loop.
                For vNumPozic5 = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(vNumPozic5, 0)
                    Select Case vPos1_1
                        Case vNumPozic1, vNumPozic2, vNumPozic
                        Case Else
                            GoTo l1
                    End Select
                    vNumPozic4 = vPozicProtivnik24(vNumPozic5, 1)
                    ' i3, i2 and i1 are reused here. i2 loses the column-9 value it held, which is
                    ' no longer needed at this point.
                    i3 = vPozicProtivnik24(vNumPozic5, 4) : i2 = vPozicProtivnik24(vNumPozic5, 5)
                    i1 = vPozicProtivnik24(vNumPozic5, 2) : Flag = vPozicProtivnik24(vNumPozic5, 3)
                    vNumPozic3 = vPozicProtivnik24(vNumPozic5, 6)
                    ' Only rows for which fAdvantage_prize(column 1, column 2, -1, 2) is False are
                    ' paired with a partner.
                    Select Case f2.fAdvantage_prize(vNumPozic4, i1, -1, 2)
                        Case False
                            vPos2_1 = vPos1_1
                            ' The partner must be keyed on another of the three cells. The
                            ' comparison is made on keys, not row indexes, so two rows for the
                            ' same cell are never paired even when they are different rows.
                            For vNumPozic6 = 0 To vNumPozicProtivnik24 - 1
                                vPos1_1 = vPozicProtivnik24(vNumPozic6, 0)
                                Select Case vPos2_1
                                    Case vPos1_1
                                        GoTo l2
                                    Case Else
                                        Select Case vPos1_1
                                            Case vNumPozic1, vNumPozic2, vNumPozic
                                            Case Else
                                                GoTo l2
                                        End Select
                                End Select
                                vNumPozic4 = vPozicProtivnik24(vNumPozic6, 1)
                                vNumPozic8 = vPozicProtivnik24(vNumPozic6, 4) : vNumPozic9 = vPozicProtivnik24(vNumPozic6, 5)
                                vNumPozic10 = vPozicProtivnik24(vNumPozic6, 2) : Flag = vPozicProtivnik24(vNumPozic6, 3)
                                vNumPozic7 = vPozicProtivnik24(vNumPozic6, 6)
                                ' The partner has to pass the same fAdvantage_prize test, using
                                ' its own columns 1 and 2.
                                Select Case f2.fAdvantage_prize(vNumPozic4, vNumPozic10, -1, 2)
                                    Case False
                                        ' And binds tighter than Or, so with Protivnik still "0"
                                        ' only the second term counts. Each of the outer row's
                                        ' columns 4 and 5 must fail fAdvantage_prize or pass
                                        ' fCheck_DangerousCagesAtDagger. Boolean And and Or do not
                                        ' short-circuit, so every f2 call in this expression runs.
                                        Select Case (Protivnik = "+") And Not (f2.fAdvantage_prize(i3, i1, -1, 2)) And Not (f2.fAdvantage_prize(i2, i1, -1, 2)) Or (Protivnik = "0") And (Not (f2.fAdvantage_prize(i3, i1, -1, 2)) Or f2.fCheck_DangerousCagesAtDagger(i3)) And (Not (f2.fAdvantage_prize(i2, i1, -1, 2)) Or f2.fCheck_DangerousCagesAtDagger(i2))
                                            Case True
                                                vPozicIgrok = vPos4_1 : vFlag3 = 1 : Exit Sub
                                        End Select
                                        ' This is the same test applied to the partner row's
                                        ' columns 4 and 5, with the partner's column 2.
                                        Select Case (Protivnik = "+") And Not (f2.fAdvantage_prize(vNumPozic8, vNumPozic10, -1, 2)) And Not (f2.fAdvantage_prize(vNumPozic9, vNumPozic10, -1, 2)) Or (Protivnik = "0") And (Not (f2.fAdvantage_prize(vNumPozic8, vNumPozic10, -1, 2)) Or f2.fCheck_DangerousCagesAtDagger(vNumPozic8)) And (Not (f2.fAdvantage_prize(vNumPozic9, vNumPozic10, -1, 2)) Or f2.fCheck_DangerousCagesAtDagger(vNumPozic9))
                                            Case True
                                                vPozicIgrok = vPos4_1 : vFlag3 = 1 : Exit Sub
                                        End Select
                                        ' This requires fAdvantage_prize to be False for all four
                                        ' column-4 and column-5 cells. By precedence the last
                                        ' clause is Protivnik = "0", or Protivnik = "+" with
                                        ' column 6 equal to 1 in either row.
                                        Select Case (f2.fAdvantage_prize(i3, i1, -1, 2) = False) And (f2.fAdvantage_prize(i2, i1, -1, 2) = False) And (f2.fAdvantage_prize(vNumPozic8, vNumPozic10, -1, 2) = False) And (f2.fAdvantage_prize(vNumPozic9, vNumPozic10, -1, 2) = False) And (Protivnik = "0" Or Protivnik = "+" And (vNumPozic3 = 1 Or vNumPozic7 = 1))
                                            Case True
                                                ' The answer is the table-13 column-1 cell, not
                                                ' either of the table-24 keys that were paired.
                                                vPozicIgrok = vPos4_1 : vFlag3 = 1 : Exit Sub
                                        End Select
                                End Select
l2:
                            Next
                    End Select
l1:
                Next
l5:
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds an Igrok cell that passes three checks. Its table-24 row must pass an entry test. A
    ''' table-15 row and a table-27 row for the same cell must then carry column-3 and column-4
    ''' values that differ from each other and from the table-24 row. The first cell that passes is
    ''' chosen.
    ''' </summary>
    Private Sub f3_Advantage_prize_25()
        Dim Flag, i, vNumPozic, i1, vNumPozic1, i3, vNumPozic2 As Integer
        Dim vCell, vKey, vKey15, vPos15_1, vPos15_2, vPos15_6, vPos15_7, vAP15, vKey27, vPos27_1, vPos27_2, vAP27_3, vAP27_4 As Integer
        ' From each table-24 row this reads column 0 as the cell, columns 1, 4 and 5 as cells to
        ' test with fAdvantage_loss, and columns 2 and 3 as values that later rows must avoid.
        For vNumPozic = 0 To vNumPozicIgrok24 - 1
            Flag = vPozicIgrok24(vNumPozic, 1)
            i1 = vPozicIgrok24(vNumPozic, 4) : vNumPozic1 = vPozicIgrok24(vNumPozic, 5)
            vNumPozic2 = vPozicIgrok24(vNumPozic, 2) : i3 = vPozicIgrok24(vNumPozic, 3)
            vCell = vPozicIgrok24(vNumPozic, 0)
            ' The cell must pass fCourseIsResolved with argument 2, and none of columns 1, 4 and 5
            ' may pass fAdvantage_loss.
            Select Case (f2.fCourseIsResolved(vCell, 2)) And (Not (f2.fAdvantage_loss(Flag))) And (Not (f2.fAdvantage_loss(i1))) And (Not (f2.fAdvantage_loss(vNumPozic1)))
                Case True
                    ' A cell can have several table-15 rows, and each one is tried in turn.
                    For i = 0 To vNumPozicIgrok15 - 1
                        vKey = vPozicIgrok15(i, 0)
                        Select Case vKey
                            Case vCell
                                vKey15 = vPozicIgrok15(i, 0) : vPos15_1 = vPozicIgrok15(i, 1) : vPos15_2 = vPozicIgrok15(i, 2) : vPos15_6 = vPozicIgrok15(i, 6) : vPos15_7 = vPozicIgrok15(i, 7) : vAP15 = vPozicIgrok15(i, 3)
                                ' The column-3 value of the table-15 row must differ from both
                                ' column 2 and column 3 of the table-24 row. None of its columns
                                ' 1, 2, 6 and 7 may pass fAdvantage_loss.
                                Select Case (vAP15 <> vNumPozic2) And (vAP15 <> i3) And (Not (f2.fAdvantage_loss(vPos15_1))) And (Not (f2.fAdvantage_loss(vPos15_2))) And (Not (f2.fAdvantage_loss(vPos15_6))) And (Not (f2.fAdvantage_loss(vPos15_7)))
                                    Case True
                                        ' vNumPozic1 becomes the loop counter here. The column-5
                                        ' value it held was used only by the entry test, so after
                                        ' this point it holds an index.
                                        For vNumPozic1 = 0 To vNumPozicIgrok27 - 1
                                            vKey = vPozicIgrok27(vNumPozic1, 0)
                                            Select Case vKey
                                                Case vCell
                                                    vKey27 = vPozicIgrok27(vNumPozic1, 0) : vPos27_1 = vPozicIgrok27(vNumPozic1, 1) : vPos27_2 = vPozicIgrok27(vNumPozic1, 2) : vAP27_3 = vPozicIgrok27(vNumPozic1, 3) : vAP27_4 = vPozicIgrok27(vNumPozic1, 4)
                                                    ' Columns 3 and 4 of the table-27 row must avoid all
                                                    ' three values gathered so far. For example, if the
                                                    ' table-24 values are 2 and 5 and the table-15 value
                                                    ' is 7, then a table-27 row with 3 and 4 passes,
                                                    ' while one with 3 and 7 fails.
                                                    Select Case (vAP15 <> vAP27_3) And (vAP15 <> vAP27_4) And (vNumPozic2 <> vAP27_3) And (vNumPozic2 <> vAP27_4) And (i3 <> vAP27_3) And (i3 <> vAP27_4) And (Not (f2.fAdvantage_loss(vPos27_1))) And (Not (f2.fAdvantage_loss(vPos27_2)))
                                                        Case True
                                                            ' The chosen cell is the shared key of all three
                                                            ' rows.
                                                            vPozicIgrok = vCell : vFlag3 = 1 : Exit Sub
                                                    End Select
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Looks for a cell keyed in vPozicProtivnik27 that has at least two table-15 rows with
    ''' different column-3 values. Neither value may equal the table-27 row's column 3 or column 4.
    ''' When such a cell is found, it is chosen.
    ''' </summary>
    Private Sub f3Z_2_2_Closing()
        Dim Flag, i, vNumPozic, i1, vNumPozic1, i3, vNumPozic2, vNumPozic3, i4, vNumPozic4 As Integer
        Dim vPos15_6, vPos15_7, vAP15, i5, vKey15B, vPos15B_1, vPos15B_2, vPos15B_6, vPos15B_7, vAP15B As Integer
        ' Only column 0, the cell, and columns 3 and 4, the values to avoid, are used in the tests
        ' below.
        For vNumPozic = 0 To vNumPozicProtivnik27 - 1
            Flag = vPozicProtivnik27(vNumPozic, 0)
            i1 = vPozicProtivnik27(vNumPozic, 1) : vNumPozic1 = vPozicProtivnik27(vNumPozic, 2)
            vNumPozic2 = vPozicProtivnik27(vNumPozic, 3) : vNumPozic3 = vPozicProtivnik27(vNumPozic, 4)
            ' vPos1_1 is used as scratch for the key comparison, which overwrites the shared
            ' field.
            For i = 0 To vNumPozicProtivnik15 - 1
                vPos1_1 = vPozicProtivnik15(i, 0)
                Select Case vPos1_1
                    Case Flag
                        i3 = vPozicProtivnik15(i, 0) : i4 = vPozicProtivnik15(i, 1) : vNumPozic4 = vPozicProtivnik15(i, 2) : vPos15_6 = vPozicProtivnik15(i, 6) : vPos15_7 = vPozicProtivnik15(i, 7) : vAP15 = vPozicProtivnik15(i, 3)
                        ' The first table-15 row for the cell must carry a column-3 value that is
                        ' absent from the table-27 row.
                        Select Case (vNumPozic2 <> vAP15) And (vNumPozic3 <> vAP15)
                            Case True
                                ' The second scan runs over all rows again, including the first
                                ' row. That row is rejected by the vAP15B <> vAP15 test. For
                                ' example, a table-27 row with 2 and 5 and table-15 values of 1
                                ' and 3 for the same cell selects the cell.
                                For i5 = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(i5, 0)
                                    Select Case vPos1_1
                                        Case Flag
                                            vKey15B = vPozicProtivnik15(i5, 0) : vPos15B_1 = vPozicProtivnik15(i5, 1) : vPos15B_2 = vPozicProtivnik15(i5, 2) : vPos15B_6 = vPozicProtivnik15(i5, 6) : vPos15B_7 = vPozicProtivnik15(i5, 7) : vAP15B = vPozicProtivnik15(i5, 3)
                                            Select Case (vAP15B <> vAP15) And (vNumPozic2 <> vAP15B) And (vNumPozic3 <> vAP15B)
                                                Case True
                                                    ' A key from a Protivnik table is written to
                                                    ' vPozicIgrok here.
                                                    vPozicIgrok = Flag : vFlag3 = 1 : Exit Sub
                                            End Select
                                    End Select
                                Next
                        End Select
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Chooses an Igrok cell through a chain of table-24, table-15, table-15 and table-27 rows. The
    ''' first table-15 row links the cell to a neighbour through column 1 or 2. The neighbour's own
    ''' table-15 and table-27 rows must then carry distinct values. The remaining linked cell must
    ''' also not pass fAdvantage_loss.
    ''' </summary>
    Private Sub f3_Advantage_prize_24()
        Dim i, vNumPozic, i1, vNumPozic1, vNumPozic2, vNumPozic3, vNumPozic4, vNumPozic5, vNumPozic6, vNumPozic7, i3, i4 As Integer
        Dim vCell, vKey, vKey15, vPos15_1, vPos15_2, vPos15_6, vPos15_7, vAP15, vSviaz15 As Integer
        Dim vKey15B, vPos15B_1, vPos15B_2, vPos15B_6, vPos15B_7, vAP15B, vKey27, vPos27_1, vPos27_2, vAP27_3, vAP27_4 As Integer
        For i1 = 0 To vNumPozicIgrok24 - 1
            i = vPozicIgrok24(i1, 1)
            vNumPozic = vPozicIgrok24(i1, 4) : vNumPozic1 = vPozicIgrok24(i1, 5)
            vNumPozic2 = vPozicIgrok24(i1, 2) : vNumPozic3 = vPozicIgrok24(i1, 3)
            vCell = vPozicIgrok24(i1, 0) : vNumPozic4 = vPozicIgrok24(i1, 6)
            ' By precedence the Igrok clause reads as Igrok = "0", or Igrok = "+" with the cell
            ' failing fCheck_DangerousCagesAtDagger and column 6 equal to 0. fNotToLoseAdvantage
            ' must be True for columns 1, 4 and 5, each tested with column 2.
            Select Case (f2.fCourseIsResolved(vCell, 2)) And (Igrok = "0" Or Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(vCell)) And vNumPozic4 = 0) And (f2.fNotToLoseAdvantage(i, vNumPozic2, -1, 1)) And (f2.fNotToLoseAdvantage(vNumPozic, vNumPozic2, -1, 1)) And (f2.fNotToLoseAdvantage(vNumPozic1, vNumPozic2, -1, 1))
                Case True
                    For i3 = 0 To vNumPozicIgrok15 - 1
                        vKey = vPozicIgrok15(i3, 0)
                        Select Case vKey
                            Case vCell
                                vKey15 = vPozicIgrok15(i3, 0) : vPos15_1 = vPozicIgrok15(i3, 1) : vPos15_2 = vPozicIgrok15(i3, 2) : vPos15_6 = vPozicIgrok15(i3, 6) : vPos15_7 = vPozicIgrok15(i3, 7) : vAP15 = vPozicIgrok15(i3, 3) : vSviaz15 = vPozicIgrok15(i3, 8)
                                ' Column 8 of the table-15 row matters only when Igrok is "+", and
                                ' it must then be 0. Only columns 6 and 7 are tested with
                                ' fAdvantage_loss at this step.
                                Select Case (vAP15 <> vNumPozic2) And (vAP15 <> vNumPozic3) And (Not (f2.fAdvantage_loss(vPos15_6))) And (Not (f2.fAdvantage_loss(vPos15_7))) And (Igrok = "0" Or Igrok = "+" And vSviaz15 = 0)
                                    Case True
                                        ' The neighbour rows are the table-15 rows keyed on column
                                        ' 1 or column 2 of the cell's row. Their column-3 value
                                        ' must differ from the first row's.
                                        For vNumPozic5 = 0 To vNumPozicIgrok15 - 1
                                            vKey = vPozicIgrok15(vNumPozic5, 0)
                                            Select Case vKey
                                                Case vPos15_1, vPos15_2
                                                    vKey15B = vPozicIgrok15(vNumPozic5, 0) : vPos15B_1 = vPozicIgrok15(vNumPozic5, 1) : vPos15B_2 = vPozicIgrok15(vNumPozic5, 2) : vPos15B_6 = vPozicIgrok15(vNumPozic5, 6) : vPos15B_7 = vPozicIgrok15(vNumPozic5, 7) : vAP15B = vPozicIgrok15(vNumPozic5, 3)
                                                    Select Case (vAP15 <> vAP15B) And (Not (f2.fAdvantage_loss(vPos15B_1))) And (Not (f2.fAdvantage_loss(vPos15B_2))) And (Not (f2.fAdvantage_loss(vPos15B_6))) And (Not (f2.fAdvantage_loss(vPos15B_7)))
                                                        Case True
                                                            ' vKey has matched vPos15_1 or vPos15_2, so i4
                                                            ' always ends at 1 with vNumPozic6 set to the other
                                                            ' of the two. For example, with 4 and 9 and a
                                                            ' neighbour keyed 9, vNumPozic6 is 4. If the two are
                                                            ' equal, the i4 guard keeps the first assignment.
                                                            i4 = 0
                                                            Select Case i4
                                                                Case 0
                                                                    Select Case vKey
                                                                        Case vPos15_1
                                                                            vNumPozic6 = vPos15_2 : i4 = 1
                                                                    End Select
                                                            End Select
                                                            Select Case i4
                                                                Case 0
                                                                    Select Case vKey
                                                                        Case vPos15_2
                                                                            vNumPozic6 = vPos15_1 : i4 = 1
                                                                    End Select
                                                            End Select
                                                            Select Case i4
                                                                Case 1
                                                                    ' The linked cell that is not the neighbour must
                                                                    ' also fail fAdvantage_loss.
                                                                    Select Case (f2.fAdvantage_loss(vNumPozic6) = False)
                                                                        Case True
                                                                            ' The table-27 rows are looked up by the neighbour's
                                                                            ' key, not by vCell. Their columns 3 and 4 are
                                                                            ' checked only against the neighbour's column-3
                                                                            ' value.
                                                                            For vNumPozic7 = 0 To vNumPozicIgrok27 - 1
                                                                                vKey = vPozicIgrok27(vNumPozic7, 0)
                                                                                Select Case vKey
                                                                                    Case vKey15B
                                                                                        vKey27 = vPozicIgrok27(vNumPozic7, 0) : vPos27_1 = vPozicIgrok27(vNumPozic7, 1) : vPos27_2 = vPozicIgrok27(vNumPozic7, 2) : vAP27_3 = vPozicIgrok27(vNumPozic7, 3) : vAP27_4 = vPozicIgrok27(vNumPozic7, 4)
                                                                                        Select Case (vAP15B <> vAP27_3) And (vAP15B <> vAP27_4) And (Not (f2.fAdvantage_loss(vPos27_1))) And (Not (f2.fAdvantage_loss(vPos27_2)))
                                                                                            Case True
                                                                                                ' The answer is the original cell, not the
                                                                                                ' neighbour.
                                                                                                vPozicIgrok = vCell : vFlag3 = 1 : Exit Sub
                                                                                        End Select
                                                                                End Select
                                                                            Next
                                                                    End Select
                                                            End Select
                                                    End Select
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Chooses a Protivnik table-15 cell that has a second table-15 row with a different column-3
    ''' value, plus an Igrok table-15 row on the same cell. One of the cells in its columns 1 and 2
    ''' needs its own table-15 row with a third distinct value, and the other needs a table-27 row
    ''' that avoids the values named below.
    ''' </summary>
    Private Sub f12_22_32_3Z_Overlapping()
        Dim Flag, i, vNumPozic, i1, vNumPozic1, vNumPozic2, vNumPozic3, i3, vNumPozic4, i4 As Integer
        Dim vKey, vKey15, vPos15_1, vPos15_2, vPos15_6, vPos15_7, vAP15, i5, vKeyI, vPosI_1, vPosI_2, vPosI_6, vPosI_7, vAPI As Integer
        Dim i6, vKeyC, vPosC_1, vPosC_2, vPosC_6, vPosC_7, vAPC, i7, vKey27, vPos27_1, vPos27_2, vAP27_3, vAP27_4 As Integer
        For vNumPozic = 0 To vNumPozicProtivnik15 - 1
            ' Only columns 0, 1, 2 and 3 drive the tests. Column 0 is the cell, columns 1 and 2
            ' are linked cells, and column 3 is a value to compare.
            Flag = vPozicProtivnik15(vNumPozic, 0)
            i1 = vPozicProtivnik15(vNumPozic, 1) : vNumPozic1 = vPozicProtivnik15(vNumPozic, 2)
            vNumPozic2 = vPozicProtivnik15(vNumPozic, 6) : vNumPozic3 = vPozicProtivnik15(vNumPozic, 7) : i3 = vPozicProtivnik15(vNumPozic, 3)
            Select Case (f2.fCourseIsResolved(Flag, 2))
                Case True
                    ' This second row for the same cell must carry a column-3 value that differs
                    ' from the outer row's.
                    For i = 0 To vNumPozicProtivnik15 - 1
                        vKey = vPozicProtivnik15(i, 0)
                        Select Case vKey
                            Case Flag
                                vKey15 = vPozicProtivnik15(i, 0) : vPos15_1 = vPozicProtivnik15(i, 1) : vPos15_2 = vPozicProtivnik15(i, 2) : vPos15_6 = vPozicProtivnik15(i, 6) : vPos15_7 = vPozicProtivnik15(i, 7) : vAP15 = vPozicProtivnik15(i, 3)
                                Select Case (vAP15 <> i3)
                                    Case True
                                        ' At least one Igrok table-15 row for the cell must exist,
                                        ' and none of its columns 1, 2, 6 and 7 may pass
                                        ' fAdvantage_loss. If Igrok has no row for the cell,
                                        ' nothing is chosen here.
                                        For i5 = 0 To vNumPozicIgrok15 - 1
                                            vKey = vPozicIgrok15(i5, 0)
                                            Select Case vKey
                                                Case Flag
                                                    vKeyI = vPozicIgrok15(i5, 0) : vPosI_1 = vPozicIgrok15(i5, 1) : vPosI_2 = vPozicIgrok15(i5, 2) : vPosI_6 = vPozicIgrok15(i5, 6) : vPosI_7 = vPozicIgrok15(i5, 7) : vAPI = vPozicIgrok15(i5, 3)
                                                    Select Case (Not (f2.fAdvantage_loss(vPosI_1))) And (Not (f2.fAdvantage_loss(vPosI_2))) And (Not (f2.fAdvantage_loss(vPosI_6))) And (Not (f2.fAdvantage_loss(vPosI_7)))
                                                        Case True
                                                            ' These are Protivnik table-15 rows keyed on the
                                                            ' outer row's column 1 or column 2. Their column-3
                                                            ' value must differ from both earlier values.
                                                            For i6 = 0 To vNumPozicProtivnik15 - 1
                                                                vKey = vPozicProtivnik15(i6, 0)
                                                                Select Case vKey
                                                                    Case i1, vNumPozic1
                                                                        vKeyC = vPozicProtivnik15(i6, 0) : vPosC_1 = vPozicProtivnik15(i6, 1) : vPosC_2 = vPozicProtivnik15(i6, 2) : vPosC_6 = vPozicProtivnik15(i6, 6) : vPosC_7 = vPozicProtivnik15(i6, 7) : vAPC = vPozicProtivnik15(i6, 3)
                                                                        Select Case (vAP15 <> vAPC) And (i3 <> vAPC)
                                                                            Case True
                                                                                ' i4 becomes 1 and vNumPozic4 takes the other linked
                                                                                ' cell. For example, with columns 1 and 2 holding 6
                                                                                ' and 11 and a matched row keyed 6, vNumPozic4 is
                                                                                ' 11.
                                                                                i4 = 0
                                                                                Select Case i4
                                                                                    Case 0
                                                                                        Select Case vKey
                                                                                            Case i1
                                                                                                vNumPozic4 = vNumPozic1 : i4 = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case i4
                                                                                    Case 0
                                                                                        Select Case vKey
                                                                                            Case vNumPozic1
                                                                                                vNumPozic4 = i1 : i4 = 1
                                                                                        End Select
                                                                                End Select
                                                                                Select Case i4
                                                                                    Case 1
                                                                                        ' Columns 3 and 4 of the other cell's table-27 row
                                                                                        ' must differ from the outer row's column 3 and from
                                                                                        ' the linked row's column 3. They are not compared
                                                                                        ' with the second row's column-3 value.
                                                                                        For i7 = 0 To vNumPozicProtivnik27 - 1
                                                                                            vKey = vPozicProtivnik27(i7, 0)
                                                                                            Select Case vKey
                                                                                                Case vNumPozic4
                                                                                                    vKey27 = vPozicProtivnik27(i7, 0) : vPos27_1 = vPozicProtivnik27(i7, 1) : vPos27_2 = vPozicProtivnik27(i7, 2) : vAP27_3 = vPozicProtivnik27(i7, 3) : vAP27_4 = vPozicProtivnik27(i7, 4)
                                                                                                    Select Case (vAP27_3 <> i3) And (vAP27_3 <> vAPC) And (vAP27_4 <> i3) And (vAP27_4 <> vAPC)
                                                                                                        Case True
                                                                                                            ' The Protivnik cell itself is written to
                                                                                                            ' vPozicIgrok.
                                                                                                            vPozicIgrok = Flag : vFlag3 = 1 : Exit Sub
                                                                                                    End Select
                                                                                            End Select
                                                                                        Next
                                                                                End Select
                                                                        End Select
                                                                End Select
                                                            Next
                                                    End Select
                                            End Select
                                        Next
                                End Select
                        End Select
                    Next
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Pairs each Protivnik table-24 row with the Igrok table-24 row for the same cell. If the
    ''' Igrok row passes its fAdvantage_loss_2 checks, the cell's Protivnik table-12 row is read.
    ''' The first table-30 key that equals one of that row's columns 1 to 3 is chosen.
    ''' </summary>
    Private Sub fProtection_4_1_Plus_1_3Igrok_3Protivnik()
        Dim Flag, i, vNumPozic, i1, vNumPozic1, vNumPozic2, vNumPozic3, vCell, vKey As Integer
        Dim vNumPozic4, vNumPozic5, vNumPozic6, vNumPozic7, vNumPozic8, vNumPozic9 As Integer
        Dim vKey12, vPos12_1, vPos12_2, vPos12_3, vPos12_4, vPos12_5, i3, i4 As Integer
        ' Columns 1 to 5 of this Protivnik row are loaded but take no part in the tests. Only
        ' column 0, the cell, is used, to join the other tables.
        For vNumPozic = 0 To vNumPozicProtivnik24 - 1
            Flag = vPozicProtivnik24(vNumPozic, 1)
            i1 = vPozicProtivnik24(vNumPozic, 4) : vNumPozic1 = vPozicProtivnik24(vNumPozic, 5)
            vNumPozic2 = vPozicProtivnik24(vNumPozic, 2) : vNumPozic3 = vPozicProtivnik24(vNumPozic, 3)
            vCell = vPozicProtivnik24(vNumPozic, 0)
            ' The fAdvantage_loss_2 test below uses the Igrok row's columns 1, 4 and 5, not the
            ' Protivnik row's columns.
            For i = 0 To vNumPozicIgrok24 - 1
                vKey = vPozicIgrok24(i, 0)
                Select Case vKey
                    Case vCell
                        vNumPozic4 = vPozicIgrok24(i, 1)
                        vNumPozic5 = vPozicIgrok24(i, 4) : vNumPozic6 = vPozicIgrok24(i, 5)
                        vNumPozic7 = vPozicIgrok24(i, 2) : vNumPozic8 = vPozicIgrok24(i, 3)
                        vNumPozic9 = vPozicIgrok24(i, 0)
                        Select Case (Not (f2.fAdvantage_loss_2(vNumPozic4))) And (Not (f2.fAdvantage_loss_2(vNumPozic5))) And (Not (f2.fAdvantage_loss_2(vNumPozic6)))
                            Case True
                                ' Only columns 1 to 3 of the table-12 row are compared. Columns 4
                                ' and 5 are read but unused.
                                For i3 = 0 To vNumPozicProtivnik12 - 1
                                    vKey = vPozicProtivnik12(i3, 0)
                                    Select Case vKey
                                        Case vCell
                                            vKey12 = vPozicProtivnik12(i3, 0) : vPos12_1 = vPozicProtivnik12(i3, 1) : vPos12_2 = vPozicProtivnik12(i3, 2) : vPos12_3 = vPozicProtivnik12(i3, 3) : vPos12_4 = vPozicProtivnik12(i3, 4) : vPos12_5 = vPozicProtivnik12(i3, 5)
                                            ' Table-30 rows are scanned in order, and the first
                                            ' key equal to any of the three cells wins, whatever
                                            ' its column. For example, with columns 1 to 3 holding
                                            ' 2, 8 and 11 and table 30 listing 8 before 2, the
                                            ' answer is 8. The answer is a linked cell, not vCell.
                                            For i4 = 0 To vNumPozicProtivnik30 - 1
                                                vKey = vPozicProtivnik30(i4, 0)
                                                Select Case vKey
                                                    Case vPos12_1, vPos12_2, vPos12_3
                                                        vPozicIgrok = vKey : vFlag3 = 1 : Exit Sub
                                                End Select
                                            Next
                                    End Select
                                Next
                        End Select
                End Select
            Next
        Next
    End Sub
End Class

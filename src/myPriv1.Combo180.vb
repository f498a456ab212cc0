' Searches for one cell i at the head of a chain of matching table rows. When it finds one, it
' writes i to vPozicIgrok, sets vFlag3 to 1 and returns. Argument n picks the data: 2 uses the
' vPozicIgrok* tables filtered by f2.fAdvantage_loss, 1 uses the vPozicProtivnik* tables filtered
' by f2.fAdvantage_prize_4Z, and any other value does nothing. Each branch nests loops over tables
' 20, 13, 27, 20, 24 and 20, carrying cells from one table into the next. The arrays, their
' counts, Igrok and f2 are class state that this method only reads.
Partial Public Class myPriv1

    ''' <summary>
    ''' Loops visit rows in index order and Exit Sub leaves on the first complete chain, so the
    ''' earliest qualifying combination decides the result. When no chain qualifies, vPozicIgrok and
    ''' vFlag3 keep whatever values they held before the call.
    ''' </summary>
    Private Sub fCombo180(ByVal n As Integer)
        'New Code 180

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim p As Integer

        ' Side 2 branch: every lookup reads the vPozicIgrok* tables, and every cell filter is
        ' f2.fAdvantage_loss, which must return False for the cell to be kept.
        If n = 2 Then

            ' Each table 20 row offers one candidate. If vNumPozicIgrok20 is 0, the loop body
            ' never runs and the branch ends with nothing written.
            For l = 0 To vNumPozicIgrok20 - 1
                ' Column 0 is the candidate that is returned on success. It is also the key that
                ' rows of tables 13 and 27 are matched against further in.
                i = vPozicIgrok20(l, 0)
                ' j from column 1 is the only cell of this row tested before the inner searches
                ' start.
                j = vPozicIgrok20(l, 1)
                k = vPozicIgrok20(l, 3)
                p = vPozicIgrok20(l, 4)
                Dim lKs As Integer = vPozicIgrok20(l, 5)

                ' A flagged column 1 cell drops the whole candidate row, so no inner table is
                ' scanned for that i.
                If Not f2.fAdvantage_loss(j) Then

                    ' Table 13 is scanned in full for each kept i. A row takes part when i appears
                    ' in any of its columns 0, 3, 4 or 5, so one i can match several rows, and
                    ' each is tried in turn.
                    For f As Integer = 0 To vNumPozicIgrok13 - 1

                        Dim m As Integer
                        Dim n1 As Integer
                        Dim o As Integer
                        Dim Ks As Integer

                        Select Case i

                            ' A Case list matches when i equals any of the listed values, here
                            ' four cells of the current row. Example: a row holding 4 in column 0,
                            ' 11 in column 3, 15 in column 4 and 20 in column 5 matches i = 15
                            ' through column 4.
                            Case vPozicIgrok13(f, 0), vPozicIgrok13(f, 3), vPozicIgrok13(f, 4), vPozicIgrok13(f, 5)

                                m = vPozicIgrok13(f, 0)
                                n1 = vPozicIgrok13(f, 3)
                                o = vPozicIgrok13(f, 4)
                                Ks = vPozicIgrok13(f, 5)
                                ' Columns 8 and 9 are two more cells of the same row. Both must
                                ' pass the filter before the row is used.
                                Dim Ks2 As Integer = vPozicIgrok13(f, 8)
                                Dim Ks3 As Integer = vPozicIgrok13(f, 9)

                                ' VB's And does not short-circuit, so fAdvantage_loss runs for
                                ' both Ks2 and Ks3 even when the first result already rules the
                                ' row out.
                                If Not f2.fAdvantage_loss(Ks2) And Not f2.fAdvantage_loss(Ks3) Then

                                    ' The = 0 initializer matters, because a Dim inside a loop
                                    ' without one keeps the previous pass's value. The four tests
                                    ' below find i among m, n1, o and Ks in that order and copy
                                    ' the other three, in row order, into affect_cage_3_0 to _2.
                                    ' The Case above already guaranteed a match, so the flag
                                    ' always ends at 1.
                                    Dim affect_cage_2 As Integer = 0
                                    Dim affect_cage_3_0 As Integer
                                    Dim affect_cage_3_1 As Integer
                                    Dim affect_cage_3_2 As Integer

                                    If affect_cage_2 = 0 Then
                                        ' If i occurs twice in the row, say m = n1 = i, this first
                                        ' test stops the chain. The three leftovers then still
                                        ' contain one copy of i.
                                        If i = m Then
                                            affect_cage_3_0 = n1
                                            affect_cage_3_1 = o
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    If affect_cage_2 = 0 Then
                                        If i = n1 Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = o
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    If affect_cage_2 = 0 Then
                                        ' Example: m = 4, n1 = 11, o = 15, Ks = 20 with i = 15
                                        ' fail the first two tests and hit this one, leaving 4, 11
                                        ' and 20.
                                        If i = o Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = n1
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    ' Reaching this test means i matched none of m, n1 or o, so it
                                    ' must be Ks.
                                    If affect_cage_2 = 0 Then
                                        If i = Ks Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = n1
                                            affect_cage_3_2 = o
                                            affect_cage_2 = 1
                                        End If
                                    End If


                                    ' From here the three leftovers stand for the rest of the
                                    ' table 13 row. A table 24 row keyed by one of them is needed
                                    ' further in.
                                    If affect_cage_2 = 1 Then

                                        If 1 = 1 Then

                                            ' Table 27 is matched on column 0 alone. Only rows
                                            ' keyed by i go on, and each such row is tried, so
                                            ' several rows for one i give several chances.
                                            For b = 0 To vNumPozicIgrok27 - 1

                                                Select Case vPozicIgrok27(b, 0)

                                                    Case i

                                                        ' Columns 1 and 2 give the pair r, s, which is
                                                        ' looked up in table 20 next. Columns 3 and 4 give
                                                        ' the pair t, u, which a table 24 row must not
                                                        ' repeat. By the Case, column 0 equals i here.
                                                        Dim q As Integer = vPozicIgrok27(b, 0)
                                                        Dim r As Integer = vPozicIgrok27(b, 1)
                                                        Dim s As Integer = vPozicIgrok27(b, 2)
                                                        Dim t As Integer = vPozicIgrok27(b, 3)
                                                        Dim u As Integer = vPozicIgrok27(b, 4)

                                                        If 1 = 1 Then

                                                            ' Table 20 is read again from row 0 for each table
                                                            ' 27 row. A row goes on when its column 0 is r or s.
                                                            For g = 0 To vNumPozicIgrok20 - 1

                                                                Select Case vPozicIgrok20(g, 0)

                                                                    Case Is = r, Is = s

                                                                        ' v is the matched key (r or s), and w is its column
                                                                        ' 1 cell. w must pass the filter just as j did for
                                                                        ' i.
                                                                        Dim v As Integer = vPozicIgrok20(g, 0)
                                                                        Dim w As Integer = vPozicIgrok20(g, 1)
                                                                        Dim x As Integer = vPozicIgrok20(g, 3)
                                                                        Dim y As Integer = vPozicIgrok20(g, 4)
                                                                        Dim z As Integer = vPozicIgrok20(g, 5)

                                                                        ' A flagged w drops only this table 20 row. The scan
                                                                        ' goes on to the next row keyed r or s.
                                                                        If Not f2.fAdvantage_loss(w) Then

                                                                            ' affect_cage_6_c0 gets the partner of v within the
                                                                            ' r, s pair: v = r gives s, otherwise v = s gives r.
                                                                            ' Example: r = 8, s = 13 and v = 13 give 8. If r =
                                                                            ' s, the partner is v itself.
                                                                            Dim affect_cage_6 As Integer = 0
                                                                            Dim affect_cage_6_c0 As Integer

                                                                            If affect_cage_6 = 0 Then
                                                                                If v = r Then
                                                                                    affect_cage_6_c0 = s
                                                                                    affect_cage_6 = 1
                                                                                End If
                                                                            End If
                                                                            If affect_cage_6 = 0 Then
                                                                                If v = s Then
                                                                                    affect_cage_6_c0 = r
                                                                                    affect_cage_6 = 1
                                                                                End If
                                                                            End If

                                                                            ' This is always true after the Case on r, s. The
                                                                            ' partner check that follows does the real
                                                                            ' filtering.
                                                                            If affect_cage_6 = 1 Then

                                                                                ' The partner must pass as well. v itself is tested
                                                                                ' only through its row's column 1 cell w.
                                                                                If Not f2.fAdvantage_loss(affect_cage_6_c0) Then

                                                                                    ' Table 24 is matched on column 0 against the three
                                                                                    ' table 13 leftovers. A row keyed by any one of them
                                                                                    ' can go on.
                                                                                    For a = 0 To vNumPozicIgrok24 - 1

                                                                                        Select Case vPozicIgrok24(a, 0)
                                                                                            Case Is = affect_cage_3_0, Is = affect_cage_3_1, Is = affect_cage_3_2
                                                                                                ' Columns 1, 4 and 5 are the cells put through the
                                                                                                ' filter. Columns 2 and 3 are compared with t and u.
                                                                                                ' Column 0 decides which leftover is set aside
                                                                                                ' below.
                                                                                                Dim u1 As Integer = vPozicIgrok24(a, 1)
                                                                                                Dim u2 As Integer = vPozicIgrok24(a, 4)
                                                                                                Dim u3 As Integer = vPozicIgrok24(a, 5)
                                                                                                Dim v24_2 As Integer = vPozicIgrok24(a, 2)
                                                                                                Dim v24_3 As Integer = vPozicIgrok24(a, 3)
                                                                                                Dim v24_0 As Integer = vPozicIgrok24(a, 0)

                                                                                                ' And binds tighter than Or, so this reads as
                                                                                                ' (v24_2 = t And v24_3 = u) Or (v24_2 = u
                                                                                                ' And v24_3 = t). A row whose columns 2 and 3
                                                                                                ' hold the same pair as t and u, in either order, is
                                                                                                ' skipped by the empty Then branch. Example: t = 7,
                                                                                                ' u = 3 skips rows holding 7, 3 or 3, 7, but not 7,
                                                                                                ' 7.
                                                                                                If v24_2 = t And v24_3 = u Or v24_2 = u And v24_3 = t Then
                                                                                                Else

                                                                                                    ' All three cells must pass. As above, And calls
                                                                                                    ' fAdvantage_loss for each of them before combining
                                                                                                    ' the results.
                                                                                                    If Not f2.fAdvantage_loss(u1) And Not f2.fAdvantage_loss(u2) And Not f2.fAdvantage_loss(u3) Then

                                                                                                        ' The Case on table 24 already guaranteed that one
                                                                                                        ' leftover equals v24_0, so this flag always reaches
                                                                                                        ' 1.
                                                                                                        Dim affect_cage_12 As Integer = 0
                                                                                                        Dim affect_cage_12_c0 As Integer
                                                                                                        Dim affect_cage_12_c1 As Integer


                                                                                                        ' Keeps the two of the three cells other than
                                                                                                        ' v24_0, with the first match winning in the order
                                                                                                        ' affect_cage_3_0, _1, _2. Example: 5, 9, 20 with
                                                                                                        ' v24_0 = 9 leave 5 and 20.
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_0 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_1
                                                                                                                affect_cage_12_c1 = affect_cage_3_2
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_1 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_0
                                                                                                                affect_cage_12_c1 = affect_cage_3_2
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_2 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_0
                                                                                                                affect_cage_12_c1 = affect_cage_3_1
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' The two kept cells must now be found as keys in
                                                                                                        ' table 20. This repeats the r, s step, but the pair
                                                                                                        ' comes from tables 13 and 24 instead of table 27.
                                                                                                        If affect_cage_12 = 1 Then

                                                                                                            If 1 = 1 Then

                                                                                                                ' Third scan of table 20, run once for each table 24
                                                                                                                ' row that got this far. A row goes on when its
                                                                                                                ' column 0 is either kept cell.
                                                                                                                For c = 0 To vNumPozicIgrok20 - 1

                                                                                                                    Select Case vPozicIgrok20(c, 0)

                                                                                                                        Case Is = affect_cage_12_c0, Is = affect_cage_12_c1

                                                                                                                            ' q1 is the matched kept cell, and r1 its column 1
                                                                                                                            ' cell, which is filtered the same way as j and w.
                                                                                                                            Dim q1 As Integer = vPozicIgrok20(c, 0)
                                                                                                                            Dim r1 As Integer = vPozicIgrok20(c, 1)
                                                                                                                            Dim s1 As Integer = vPozicIgrok20(c, 3)
                                                                                                                            Dim t1 As Integer = vPozicIgrok20(c, 4)
                                                                                                                            Dim u1_2 As Integer = vPozicIgrok20(c, 5)

                                                                                                                            ' A flagged r1 drops only this row. A later table 20
                                                                                                                            ' row keyed by the other kept cell may still
                                                                                                                            ' complete the chain.
                                                                                                                            If Not f2.fAdvantage_loss(r1) Then

                                                                                                                                ' affect_cage_14_c0 becomes the other kept cell: q1
                                                                                                                                ' = affect_cage_12_c0 gives _c1, otherwise _c0.
                                                                                                                                ' Example: kept cells 5 and 20 with q1 = 20 give 5.
                                                                                                                                ' When both kept cells are equal, the first test
                                                                                                                                ' hits and the same cell is used.
                                                                                                                                Dim affect_cage_14 As Integer = 0
                                                                                                                                Dim affect_cage_14_c0 As Integer

                                                                                                                                If affect_cage_14 = 0 Then
                                                                                                                                    If q1 = affect_cage_12_c0 Then
                                                                                                                                        affect_cage_14_c0 = affect_cage_12_c1
                                                                                                                                        affect_cage_14 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If affect_cage_14 = 0 Then
                                                                                                                                    If q1 = affect_cage_12_c1 Then
                                                                                                                                        affect_cage_14_c0 = affect_cage_12_c0
                                                                                                                                        affect_cage_14 = 1
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                                If affect_cage_14 = 1 Then

                                                                                                                                    ' The chain is complete once this partner also
                                                                                                                                    ' passes. Only then are the final checks on i made.
                                                                                                                                    If Not f2.fAdvantage_loss(affect_cage_14_c0) Then

                                                                                                                                        ' And binds tighter than Or, so this reads
                                                                                                                                        ' fCourseIsResolved_2(i, n) And ((Igrok = "+" And
                                                                                                                                        ' Not fCheck_DangerousCagesAtDagger(i)) Or Igrok =
                                                                                                                                        ' "0"). With Igrok = "0" the danger result does not
                                                                                                                                        ' matter, with "+" it must be False, and any other
                                                                                                                                        ' Igrok value never succeeds. Here n is 2. Every
                                                                                                                                        ' call in the expression runs, since none of these
                                                                                                                                        ' operators short-circuit.
                                                                                                                                        If f2.fCourseIsResolved_2(i, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i) Or Igrok = "0") Then
                                                                                                                                            ' Success stores the candidate from the outermost
                                                                                                                                            ' loop, not any inner cell. Exit Sub leaves every
                                                                                                                                            ' loop at once.
                                                                                                                                            vPozicIgrok = i
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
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

                End If


            Next

        End If

        ' The side 1 branch repeats the side 2 search step for step over the vPozicProtivnik*
        ' tables, with f2.fAdvantage_prize_4Z as the filter that must return False. Only the final
        ' test differs. The side 2 block runs only when n = 2, so at most one branch acts per
        ' call.
        If n = 1 Then

            For l = 0 To vNumPozicProtivnik20 - 1
                ' As on side 2, column 0 is the candidate. It is also the value written to
                ' vPozicIgrok on success, even though the tables read here are the
                ' vPozicProtivnik* ones.
                i = vPozicProtivnik20(l, 0)
                j = vPozicProtivnik20(l, 1)
                k = vPozicProtivnik20(l, 3)
                p = vPozicProtivnik20(l, 4)
                Dim lKs As Integer = vPozicProtivnik20(l, 5)

                ' A row whose column 1 cell is flagged by fAdvantage_prize_4Z is skipped with no
                ' inner scan.
                If Not f2.fAdvantage_prize_4Z(j) Then

                    ' Each kept i starts a full scan of table 13, and each deeper table is
                    ' rescanned per match. The work therefore grows with the product of the row
                    ' counts along the chain.
                    For f As Integer = 0 To vNumPozicProtivnik13 - 1

                        Dim m As Integer
                        Dim n1 As Integer
                        Dim o As Integer
                        Dim Ks As Integer

                        Select Case i

                            ' Example: a table 13 row with 6 in column 0, 6 in column 3, 9 in
                            ' column 4 and 12 in column 5, and i = 6, matches at two columns. The
                            ' Case fires once for the row, and the m test below wins.
                            Case vPozicProtivnik13(f, 0), vPozicProtivnik13(f, 3), vPozicProtivnik13(f, 4), vPozicProtivnik13(f, 5)

                                m = vPozicProtivnik13(f, 0)
                                n1 = vPozicProtivnik13(f, 3)
                                o = vPozicProtivnik13(f, 4)
                                Ks = vPozicProtivnik13(f, 5)
                                Dim Ks2 As Integer = vPozicProtivnik13(f, 8)
                                Dim Ks3 As Integer = vPozicProtivnik13(f, 9)

                                ' Columns 8 and 9 act as gatekeepers here too. A flagged cell in
                                ' either drops the whole row.
                                If Not f2.fAdvantage_prize_4Z(Ks2) And Not f2.fAdvantage_prize_4Z(Ks3) Then

                                    Dim affect_cage_2 As Integer = 0
                                    Dim affect_cage_3_0 As Integer
                                    Dim affect_cage_3_1 As Integer
                                    Dim affect_cage_3_2 As Integer

                                    ' Same first-match extraction as on side 2. Continuing the
                                    ' example, i = m = 6 leaves 6, 9 and 12, so i itself can stay
                                    ' among the leftovers and later match a table 24 key.
                                    If affect_cage_2 = 0 Then
                                        If i = m Then
                                            affect_cage_3_0 = n1
                                            affect_cage_3_1 = o
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    If affect_cage_2 = 0 Then
                                        If i = n1 Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = o
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    If affect_cage_2 = 0 Then
                                        If i = o Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = n1
                                            affect_cage_3_2 = Ks
                                            affect_cage_2 = 1
                                        End If
                                    End If
                                    If affect_cage_2 = 0 Then
                                        If i = Ks Then
                                            affect_cage_3_0 = m
                                            affect_cage_3_1 = n1
                                            affect_cage_3_2 = o
                                            affect_cage_2 = 1
                                        End If
                                    End If

                                    If affect_cage_2 = 1 Then

                                        If 1 = 1 Then

                                            ' Only table 27 rows whose column 0 is i go on. r and
                                            ' s are then looked up in table 20, and t and u are
                                            ' kept for the table 24 exclusion.
                                            For b = 0 To vNumPozicProtivnik27 - 1

                                                Select Case vPozicProtivnik27(b, 0)

                                                    Case i

                                                        Dim q As Integer = vPozicProtivnik27(b, 0)
                                                        Dim r As Integer = vPozicProtivnik27(b, 1)
                                                        Dim s As Integer = vPozicProtivnik27(b, 2)
                                                        Dim t As Integer = vPozicProtivnik27(b, 3)
                                                        Dim u As Integer = vPozicProtivnik27(b, 4)

                                                        If 1 = 1 Then

                                                            ' This scan restarts at row 0, separate from the
                                                            ' outer l loop over the same table. The outer row's
                                                            ' own entry can therefore match r or s.
                                                            For g = 0 To vNumPozicProtivnik20 - 1

                                                                Select Case vPozicProtivnik20(g, 0)

                                                                    ' Example: r = 8, s = 13. A table 20 row keyed 8
                                                                    ' passes the Case and gets partner 13, and a later
                                                                    ' row keyed 13 gets partner 8, so both directions
                                                                    ' are tried.
                                                                    Case Is = r, Is = s

                                                                        Dim v As Integer = vPozicProtivnik20(g, 0)
                                                                        Dim w As Integer = vPozicProtivnik20(g, 1)
                                                                        Dim x As Integer = vPozicProtivnik20(g, 3)
                                                                        Dim y As Integer = vPozicProtivnik20(g, 4)
                                                                        Dim z As Integer = vPozicProtivnik20(g, 5)

                                                                        If Not f2.fAdvantage_prize_4Z(w) Then

                                                                            Dim affect_cage_6 As Integer = 0
                                                                            Dim affect_cage_6_c0 As Integer

                                                                            If affect_cage_6 = 0 Then
                                                                                If v = r Then
                                                                                    affect_cage_6_c0 = s
                                                                                    affect_cage_6 = 1
                                                                                End If
                                                                            End If
                                                                            If affect_cage_6 = 0 Then
                                                                                If v = s Then
                                                                                    affect_cage_6_c0 = r
                                                                                    affect_cage_6 = 1
                                                                                End If
                                                                            End If

                                                                            If affect_cage_6 = 1 Then

                                                                                ' The partner of v must also avoid
                                                                                ' fAdvantage_prize_4Z before table 24 is searched.
                                                                                If Not f2.fAdvantage_prize_4Z(affect_cage_6_c0) Then

                                                                                    For a = 0 To vNumPozicProtivnik24 - 1

                                                                                        ' With leftovers 6, 9 and 12, table 24 rows keyed 6,
                                                                                        ' 9 or 12 pass this Case and all others are ignored.
                                                                                        Select Case vPozicProtivnik24(a, 0)
                                                                                            Case Is = affect_cage_3_0, Is = affect_cage_3_1, Is = affect_cage_3_2
                                                                                                Dim u1 As Integer = vPozicProtivnik24(a, 1)
                                                                                                Dim u2 As Integer = vPozicProtivnik24(a, 4)
                                                                                                Dim u3 As Integer = vPozicProtivnik24(a, 5)
                                                                                                Dim v24_2 As Integer = vPozicProtivnik24(a, 2)
                                                                                                Dim v24_3 As Integer = vPozicProtivnik24(a, 3)
                                                                                                Dim v24_0 As Integer = vPozicProtivnik24(a, 0)

                                                                                                ' Reads as (v24_2 = t And v24_3 = u) Or
                                                                                                ' (v24_2 = u And v24_3 = t). A row repeating
                                                                                                ' the t/u pair in either order is skipped.
                                                                                                If v24_2 = t And v24_3 = u Or v24_2 = u And v24_3 = t Then
                                                                                                Else

                                                                                                    ' Columns 1, 4 and 5 of the table 24 row must all
                                                                                                    ' pass the side 1 filter.
                                                                                                    If Not f2.fAdvantage_prize_4Z(u1) And Not f2.fAdvantage_prize_4Z(u2) And Not f2.fAdvantage_prize_4Z(u3) Then

                                                                                                        Dim affect_cage_12 As Integer = 0
                                                                                                        Dim affect_cage_12_c0 As Integer
                                                                                                        Dim affect_cage_12_c1 As Integer


                                                                                                        ' Keeps the two leftover cells other than v24_0.
                                                                                                        ' Example: 5, 9, 20 with v24_0 = 9 leave 5 and 20.
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_0 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_1
                                                                                                                affect_cage_12_c1 = affect_cage_3_2
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' With a duplicate among the leftovers, say 6, 6, 12
                                                                                                        ' and v24_0 = 6, the first test already hits, so 6
                                                                                                        ' and 12 are kept.
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_1 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_0
                                                                                                                affect_cage_12_c1 = affect_cage_3_2
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If affect_cage_12 = 0 Then
                                                                                                            If v24_0 = affect_cage_3_2 Then
                                                                                                                affect_cage_12_c0 = affect_cage_3_0
                                                                                                                affect_cage_12_c1 = affect_cage_3_1
                                                                                                                affect_cage_12 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If affect_cage_12 = 1 Then

                                                                                                            If 1 = 1 Then

                                                                                                                ' Both kept cells are searched as table 20 keys. A
                                                                                                                ' match on either is enough to reach the final
                                                                                                                ' check, provided its column 1 cell and its partner
                                                                                                                ' pass.
                                                                                                                For c = 0 To vNumPozicProtivnik20 - 1

                                                                                                                    Select Case vPozicProtivnik20(c, 0)

                                                                                                                        Case Is = affect_cage_12_c0, Is = affect_cage_12_c1

                                                                                                                            Dim q1 As Integer = vPozicProtivnik20(c, 0)
                                                                                                                            Dim r1 As Integer = vPozicProtivnik20(c, 1)
                                                                                                                            Dim s1 As Integer = vPozicProtivnik20(c, 3)
                                                                                                                            Dim t1 As Integer = vPozicProtivnik20(c, 4)
                                                                                                                            Dim u1_2 As Integer = vPozicProtivnik20(c, 5)

                                                                                                                            If Not f2.fAdvantage_prize_4Z(r1) Then

                                                                                                                                Dim affect_cage_14 As Integer = 0
                                                                                                                                Dim affect_cage_14_c0 As Integer

                                                                                                                                ' Example: kept cells 6 and 12 and a row with q1 = 6
                                                                                                                                ' give partner 12, which must then pass
                                                                                                                                ' fAdvantage_prize_4Z.
                                                                                                                                If affect_cage_14 = 0 Then
                                                                                                                                    If q1 = affect_cage_12_c0 Then
                                                                                                                                        affect_cage_14_c0 = affect_cage_12_c1
                                                                                                                                        affect_cage_14 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If affect_cage_14 = 0 Then
                                                                                                                                    If q1 = affect_cage_12_c1 Then
                                                                                                                                        affect_cage_14_c0 = affect_cage_12_c0
                                                                                                                                        affect_cage_14 = 1
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                                If affect_cage_14 = 1 Then

                                                                                                                                    If Not f2.fAdvantage_prize_4Z(affect_cage_14_c0) Then

                                                                                                                                        ' Side 1 adds a second fCourseIsResolved_2 call with
                                                                                                                                        ' 2 in place of n, so i must pass it for both 1 and
                                                                                                                                        ' 2. The Igrok part groups as on side 2: (Igrok =
                                                                                                                                        ' "+" And Not danger) Or Igrok = "0".
                                                                                                                                        If f2.fCourseIsResolved_2(i, n) And f2.fCourseIsResolved_2(i, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i) Or Igrok = "0") Then
                                                                                                                                            ' The side 1 result goes to the same vPozicIgrok and
                                                                                                                                            ' vFlag3 fields as side 2, so the fields themselves
                                                                                                                                            ' do not record which side produced it.
                                                                                                                                            vPozicIgrok = i
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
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

                End If


            Next

        End If


    End Sub


End Class

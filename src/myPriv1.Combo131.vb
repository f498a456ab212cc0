' Searches chains of rows in the myGlobalData tables and, for the first chain that passes every
' check, writes the chain's end value to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns.
' Each link is found by a linear scan: a 20-row, then a 13-row holding that row's column-0 value,
' then two different 15-rows that start with two of the 13-row's other three values, then a
' closing 20-row that starts with column 1 or 2 of the second 15-row. With n = 2 the chain runs
' over the vPozicIgrok tables and screens values with f2.fAdvantage_loss. With n = 1 it runs over
' the vPozicProtivnik tables and screens most values with f2.fAdvantage_prize_4Z. The tables and
' their counts must be filled before the call, and nothing here changes them.
Partial Public Class myPriv1

#Region "building lines"

    ''' <summary>
    ''' n selects the branch: 2 and 1 run the two blocks below, and any other value skips both, so
    ''' vFlag3 and vPozicIgrok are left as they were. The nested For loops form a depth-first
    ''' search, so the result is the first qualifying chain in table order, with the outer 20-row
    ''' varying slowest. A zero table count makes its loop run no times, and the search then ends
    ''' without a result.
    ''' </summary>
    Private Sub fCombo131(ByVal n As Integer) 'combination when sums in cages are known

        ' These are declared once for the whole procedure and shared by both branches. They carry
        ' values from one iteration to the next, but i171 to i173 are always reassigned before
        ' they are read, because a match is proved before the pick runs.
        Dim i131, i133, i134, i135, i136, i150, i151, i152, i153, i154, i158, i159, i161, i162, i164 As Integer
        Dim i171, i172, i173, i174, i175, i176, i177, i178, i179, i180, i181, i182, i183, i184 As Integer
        ' These hold the columns of the closing 20-row. i171_5 is the value that ends up stored as
        ' the result.
        Dim i171_5, i175_2, i176_2, i177_2, i178_2 As Integer

        ' The first of the four checks below that finds i150 in the 13-row sets this to 1, so the
        ' later checks cannot overwrite the picks it made.
        Dim n131Action1_1 As Integer 'stores the number of block action 1.1

        ' The n = 2 branch works on the vPozicIgrok tables and rejects any screened value for
        ' which f2.fAdvantage_loss returns True.
        If n = 2 Then
            ' Outer scan over the first vNumPozicIgrok20 rows. Columns 0 and 1 of this row (i150,
            ' i153) form the starting pair, which is kept until the closing row is compared
            ' against it.
            For k131 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1  '20 cage
                i150 = myGlobalData.vPozicIgrok20(k131, 0)
                i153 = myGlobalData.vPozicIgrok20(k131, 1)
                i158 = myGlobalData.vPozicIgrok20(k131, 3)
                i161 = myGlobalData.vPozicIgrok20(k131, 4)
                i164 = myGlobalData.vPozicIgrok20(k131, 5)

                ' The column-1 value of the starting row is screened once here, so a rejected row
                ' skips its whole subtree of scans.
                If Not myGlobalData.f2.fAdvantage_loss(i153) Then
                    ' Looks for 13-rows that hold the starting column-0 value in column 0, 3, 4 or
                    ' 5.
                    For k132 As Integer = 0 To myGlobalData.vNumPozicIgrok13 - 1  '13 cage
                        i151 = myGlobalData.vPozicIgrok13(k132, 0)
                        i154 = myGlobalData.vPozicIgrok13(k132, 3)
                        i159 = myGlobalData.vPozicIgrok13(k132, 4)
                        i162 = myGlobalData.vPozicIgrok13(k132, 5)
                        ' A Select Case with a list matches when i150 equals any of the four
                        ' values, so i131 is 1 exactly when this 13-row is linked to the starting
                        ' row.
                        Select Case i150
                            Case i151, i154, i159, i162
                                i131 = 1
                            Case Else
                                i131 = 0
                        End Select

                        ' Only a 13-row linked to the starting row goes on to the screens and the
                        ' three-value pick below.
                        If i131 <> 0 Then
                            i133 = myGlobalData.vPozicIgrok13(k132, 0)

                            i134 = myGlobalData.vPozicIgrok13(k132, 3)

                            i135 = myGlobalData.vPozicIgrok13(k132, 4)
                            i136 = myGlobalData.vPozicIgrok13(k132, 5)
                            Dim i207, i208 As Integer
                            ' Columns 8 and 9 of the linked 13-row are screened together. VB's And
                            ' evaluates both calls even when the first one already fails.
                            i207 = myGlobalData.vPozicIgrok13(k132, 8)
                            i208 = myGlobalData.vPozicIgrok13(k132, 9)
                            If Not myGlobalData.f2.fAdvantage_loss(i207) And Not myGlobalData.f2.fAdvantage_loss(i208) Then

                                ' The flag is reset for every 13-row. Otherwise it would still be
                                ' 1 from the previous row, the four checks would be skipped, and
                                ' the picks of an earlier row would be used.
                                n131Action1_1 = 0 'nastavka

                                If n131Action1_1 = 0 Then 'nastavka
                                    ' First-match checks in column order 0, 3, 4, 5: the column
                                    ' equal to i150 is dropped, and the other three become i171,
                                    ' i172 and i173 in their original order. Example: columns 0,
                                    ' 3, 4, 5 holding 10, 20, 30, 40 with i150 = 30 give i171 =
                                    ' 10, i172 = 20, i173 = 40. If i150 appears in two columns,
                                    ' the earlier column is the one dropped.
                                    If i150 = i151 Then
                                        i171 = i154
                                        i172 = i159
                                        i173 = i162
                                        n131Action1_1 = 1
                                    End If
                                End If

                                If n131Action1_1 = 0 Then 'nastavka
                                    If i150 = i154 Then
                                        i171 = i151
                                        i172 = i159
                                        i173 = i162
                                        n131Action1_1 = 1
                                    End If
                                End If

                                If n131Action1_1 = 0 Then 'nastavka
                                    If i150 = i159 Then
                                        i171 = i151
                                        i172 = i154
                                        i173 = i162
                                        n131Action1_1 = 1
                                    End If
                                End If

                                If n131Action1_1 = 0 Then 'nastavka
                                    If i150 = i162 Then
                                        i171 = i151
                                        i172 = i154
                                        i173 = i159
                                        n131Action1_1 = 1
                                    End If
                                End If

                                ' This is always true here, because i131 <> 0 already proved that
                                ' i150 equals one of the four columns.
                                If n131Action1_1 = 1 Then 'nastavka
                                    If True Then
                                        ' First 15-row scan: the row's column-0 value must be one
                                        ' of the three remaining 13-row values.
                                        For k150 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            i152 = myGlobalData.vPozicIgrok15(k150, 0)

                                            ' i131 serves as the match flag at every level. Each
                                            ' Select Case overwrites it before it is tested.
                                            Select Case i152
                                                Case i171, i172, i173
                                                    i131 = 1
                                                Case Else
                                                    i131 = 0
                                            End Select
                                            ' Only a 15-row that starts with one of the picks goes
                                            ' further, and its other columns are read only then.
                                            If i131 <> 0 Then
                                                ' i175 and i176 (columns 1 and 2) are kept for the
                                                ' final tie-back test. i179 (column 3) is kept so
                                                ' the second 15-row can be required to differ from
                                                ' this one in column 3.
                                                i174 = myGlobalData.vPozicIgrok15(k150, 0)
                                                i175 = myGlobalData.vPozicIgrok15(k150, 1)
                                                i176 = myGlobalData.vPozicIgrok15(k150, 2)
                                                i177 = myGlobalData.vPozicIgrok15(k150, 6)
                                                i178 = myGlobalData.vPozicIgrok15(k150, 7)
                                                i179 = myGlobalData.vPozicIgrok15(k150, 3)
                                                ' Columns 6 and 7 of this 15-row are screened, and
                                                ' both calls run because And does not short-circuit.
                                                If Not myGlobalData.f2.fAdvantage_loss(i177) And Not myGlobalData.f2.fAdvantage_loss(i178) Then
                                                    Dim i166 As Integer
                                                    Dim i167, i168, i169, i170 As Integer
                                                    ' In VB a local declared inside a loop block keeps
                                                    ' its value from the previous iteration. This
                                                    ' explicit reset is what lets the checks below run
                                                    ' again for each 15-row.
                                                    i166 = 0
                                                    If i166 = 0 Then
                                                        ' Drops whichever of i171, i172, i173 equals i152
                                                        ' (the first match wins) and keeps the other two as
                                                        ' i167 and i168. Example: picks 10, 20, 40 with i152
                                                        ' = 20 give i167 = 10 and i168 = 40.
                                                        If i152 = i171 Then
                                                            i167 = i172
                                                            i168 = i173
                                                            i166 = 1
                                                        End If
                                                    End If

                                                    If i166 = 0 Then
                                                        If i152 = i172 Then
                                                            i167 = i171
                                                            i168 = i173
                                                            i166 = 1
                                                        End If
                                                    End If

                                                    If i166 = 0 Then
                                                        If i152 = i173 Then

                                                            i167 = i171
                                                            i168 = i172
                                                            i166 = 1
                                                        End If
                                                    End If
                                                    ' This is always 1 here, since the Select Case above
                                                    ' already proved that i152 is one of the three
                                                    ' picks.
                                                    If i166 = 1 Then
                                                        If True Then
                                                            ' Second scan over the same 15 table, now for a row
                                                            ' whose column-0 value is one of the two values the
                                                            ' first 15-row did not use.
                                                            For k16 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                i169 = myGlobalData.vPozicIgrok15(k16, 0)
                                                                Select Case i169
                                                                    Case i167, i168
                                                                        i131 = 1
                                                                    Case Else
                                                                        i131 = 0
                                                                End Select
                                                                If i131 <> 0 Then
                                                                    ' Columns 1 and 2 of this second 15-row (i181, i182)
                                                                    ' are the values the closing 20-row may start with.
                                                                    i170 = myGlobalData.vPozicIgrok15(k16, 0)
                                                                    i181 = myGlobalData.vPozicIgrok15(k16, 1)
                                                                    i182 = myGlobalData.vPozicIgrok15(k16, 2)
                                                                    i183 = myGlobalData.vPozicIgrok15(k16, 6)
                                                                    i184 = myGlobalData.vPozicIgrok15(k16, 7)
                                                                    i180 = myGlobalData.vPozicIgrok15(k16, 3)
                                                                    ' Requiring a column-3 value different from the
                                                                    ' first 15-row's also stops the same row from being
                                                                    ' used twice, since a row always matches its own
                                                                    ' column 3. All three operands are evaluated.
                                                                    If i180 <> i179 And Not myGlobalData.f2.fAdvantage_loss(i183) And Not myGlobalData.f2.fAdvantage_loss(i184) Then

                                                                        ' KOD 47_17 ************************
                                                                        Dim i165, i177_86 As Integer

                                                                        ' Reset for each row for the same reason as i166:
                                                                        ' block-level locals keep their last value across
                                                                        ' iterations.
                                                                        i165 = 0
                                                                        If i165 = 0 Then
                                                                            ' Picks the one 13-row value not used by either
                                                                            ' 15-row. With i167 = 10, i168 = 40 and i169 = 40,
                                                                            ' i177_86 becomes 10, and that leftover must pass
                                                                            ' the screen below before the closing scan runs.
                                                                            If i169 = i167 Then
                                                                                i177_86 = i168
                                                                                i165 = 1
                                                                            End If
                                                                        End If

                                                                        If i165 = 0 Then
                                                                            If i169 = i168 Then
                                                                                i177_86 = i167
                                                                                i165 = 1
                                                                            End If
                                                                        End If

                                                                        ' This is always 1, because the Select Case already
                                                                        ' required i169 to be i167 or i168.
                                                                        If i165 = 1 Then
                                                                            If Not myGlobalData.f2.fAdvantage_loss(i177_86) Then
                                                                                ' The closing scan reuses i169 for column 0. This
                                                                                ' does not disturb the k16 scan, because that loop
                                                                                ' reloads i169 at the top of each of its iterations.
                                                                                For k17 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                                    i169 = myGlobalData.vPozicIgrok20(k17, 0)
                                                                                    ' Matches rows whose column-0 value equals column 1
                                                                                    ' or 2 of the second 15-row.
                                                                                    Select Case i169
                                                                                        Case i181, i182
                                                                                            i131 = 1
                                                                                        Case Else
                                                                                            i131 = 0
                                                                                    End Select
                                                                                    If i131 <> 0 Then
                                                                                        ' i171_5 equals i169 here and is the candidate
                                                                                        ' result.
                                                                                        i171_5 = myGlobalData.vPozicIgrok20(k17, 0)
                                                                                        i175_2 = myGlobalData.vPozicIgrok20(k17, 1)
                                                                                        i176_2 = myGlobalData.vPozicIgrok20(k17, 3)
                                                                                        i177_2 = myGlobalData.vPozicIgrok20(k17, 4)
                                                                                        i178_2 = myGlobalData.vPozicIgrok20(k17, 5)
                                                                                        'ishodnaya para ne dolzhna byt v prishedshei pare
                                                                                        If (i171_5 = i150 And i175_2 = i153) Or (i171_5 = i153 And i175_2 = i150) Then

                                                                                        Else

                                                                                            ' Reached only when the closing row's columns 0 and
                                                                                            ' 1 are not the starting pair in either order. With
                                                                                            ' a starting pair of 7 and 9, closing rows (7, 9)
                                                                                            ' and (9, 7) both fall into the empty branch above.
                                                                                            Dim i184_2 As Boolean
                                                                                            ' Both operands are evaluated, so
                                                                                            ' fAdvantage_loss(i175_2) is called even when
                                                                                            ' fPosRoundPos returns False.
                                                                                            i184_2 = myGlobalData.f2.fPosRoundPos(i171_5, i175_2) And Not myGlobalData.f2.fAdvantage_loss(i175_2)

                                                                                            If i184_2 Then

                                                                                                'kr 47-79
                                                                                                Dim i168_3, i169_36 As Integer
                                                                                                Dim i171_2, i177_2_2 As Integer

                                                                                                ' Reset for each closing row, for the same
                                                                                                ' block-variable reason as the flags above.
                                                                                                i168_3 = 0
                                                                                                If i168_3 = 0 Then
                                                                                                    ' One of these two checks always succeeds, because
                                                                                                    ' the Select Case at the top of this scan required
                                                                                                    ' i169 to be i181 or i182. i171_2 becomes the other
                                                                                                    ' of the two, and i169_36 keeps the matched value.
                                                                                                    If i169 = i181 Then
                                                                                                        i171_2 = i182
                                                                                                        i169_36 = i169
                                                                                                        i168_3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i168_3 = 0 Then
                                                                                                    If i169 = i182 Then
                                                                                                        i171_2 = i181
                                                                                                        i169_36 = i169
                                                                                                        i168_3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' This is always 1, for the same reason the i165
                                                                                                ' flag was.
                                                                                                If i168_3 = 1 Then
                                                                                                    ' The column of the second 15-row that was not used
                                                                                                    ' to reach the closing row must also pass the
                                                                                                    ' screen.
                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(i171_2) Then

                                                                                                        Dim i166_3 As Integer

                                                                                                        ' Reset again, because i166_3 is block-level and
                                                                                                        ' would keep the previous closing row's value.
                                                                                                        i166_3 = 0
                                                                                                        If i166_3 = 0 Then
                                                                                                            ' Ties the closing row back to the first 15-row:
                                                                                                            ' that row's column 1 or 2 must equal the closing
                                                                                                            ' start value, and the other column becomes
                                                                                                            ' i177_2_2. If neither column matches, i166_3 stays
                                                                                                            ' 0 and this closing row is dropped. Example:
                                                                                                            ' columns 1 and 2 holding 5 and 8 with i169_36 = 8
                                                                                                            ' give i177_2_2 = 5.
                                                                                                            If i175 = i169_36 Then
                                                                                                                i177_2_2 = i176
                                                                                                                i166_3 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If i166_3 = 0 Then
                                                                                                            If i176 = i169_36 Then
                                                                                                                i177_2_2 = i175
                                                                                                                i166_3 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        ' Reached only when the closing start value also
                                                                                                        ' appears in column 1 or 2 of the first 15-row.
                                                                                                        If i166_3 = 1 Then
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(i177_2_2) Then
                                                                                                                'если прогресс нашел решение
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(i171_5, n) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i171_5)) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' The first chain to pass every check, in scan
                                                                                                                    ' order, decides the stored value.
                                                                                                                    myGlobalData.vPozicIgrok = i171_5
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Exit Sub leaves all the nested loops at once, so
                                                                                                                    ' no later row can replace the value just stored.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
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
                        End If
                    Next
                End If
            Next

        End If

        ' The n = 1 branch builds the same chain over the vPozicProtivnik tables, screened with
        ' f2.fAdvantage_prize_4Z. It differs at the end: the first 15-row's tie-back value is
        ' screened with fAdvantage_loss, and the candidate must satisfy fCourseIsResolved_2 for
        ' both 1 and 2.
        If n = 1 Then

            ' Columns 0 and 1 (i150, i153) of each vPozicProtivnik20 row form the starting pair,
            ' which is kept for the exclusion test on the closing row.
            For k131 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                i150 = myGlobalData.vPozicProtivnik20(k131, 0)
                i153 = myGlobalData.vPozicProtivnik20(k131, 1)
                i158 = myGlobalData.vPozicProtivnik20(k131, 3)
                i161 = myGlobalData.vPozicProtivnik20(k131, 4)
                i164 = myGlobalData.vPozicProtivnik20(k131, 5)

                ' A rejected start value skips the whole subtree, as in the n = 2 branch.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(i153) Then
                    For k132 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        i151 = myGlobalData.vPozicProtivnik13(k132, 0)
                        i154 = myGlobalData.vPozicProtivnik13(k132, 3)
                        i159 = myGlobalData.vPozicProtivnik13(k132, 4)
                        i162 = myGlobalData.vPozicProtivnik13(k132, 5)

                        ' Links to 13-rows that hold i150 in column 0, 3, 4 or 5, and sets i131 to
                        ' 1 only for those.
                        Select Case i150
                            Case i151, i154, i159, i162
                                i131 = 1
                            Case Else
                                i131 = 0
                        End Select

                        If i131 <> 0 Then
                            i133 = myGlobalData.vPozicProtivnik13(k132, 0)

                            i134 = myGlobalData.vPozicProtivnik13(k132, 3)

                            i135 = myGlobalData.vPozicProtivnik13(k132, 4)

                            i136 = myGlobalData.vPozicProtivnik13(k132, 5)
                            Dim i207, i208 As Integer
                            i207 = myGlobalData.vPozicProtivnik13(k132, 8)
                            i208 = myGlobalData.vPozicProtivnik13(k132, 9)
                            ' Columns 8 and 9 are screened together, and both calls run.
                            If Not myGlobalData.f2.fAdvantage_prize_4Z(i207) And Not myGlobalData.f2.fAdvantage_prize_4Z(i208) Then



                                ' Declared inside the loop, so it would keep its value from the
                                ' previous 13-row. The assignment below resets it.
                                Dim i131Action1_1_ver As Integer

                                i131Action1_1_ver = 0 'nastavka

                                ' The same first-match drop as in the n = 2 branch: the column
                                ' equal to i150 is removed, and the other three go to i171, i172
                                ' and i173 in column order.
                                If i131Action1_1_ver = 0 Then 'nastavka
                                    If i150 = i151 Then
                                        i171 = i154
                                        i172 = i159
                                        i173 = i162
                                        i131Action1_1_ver = 1
                                    End If
                                End If

                                If i131Action1_1_ver = 0 Then 'nastavka
                                    If i150 = i154 Then
                                        i171 = i151
                                        i172 = i159
                                        i173 = i162
                                        i131Action1_1_ver = 1
                                    End If
                                End If

                                If i131Action1_1_ver = 0 Then 'nastavka
                                    If i150 = i159 Then
                                        i171 = i151
                                        i172 = i154
                                        i173 = i162
                                        i131Action1_1_ver = 1
                                    End If
                                End If

                                If i131Action1_1_ver = 0 Then 'nastavka
                                    If i150 = i162 Then
                                        i171 = i151
                                        i172 = i154
                                        i173 = i159
                                        i131Action1_1_ver = 1
                                    End If
                                End If


                                ' This is always 1 here, since i131 already proved the match.
                                If i131Action1_1_ver = 1 Then 'nastavka
                                    If True Then
                                        ' First 15-row: column 0 must be one of the three
                                        ' remaining values. Columns 1, 2 and 3 are kept for the
                                        ' later tests.
                                        For k150 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            i152 = myGlobalData.vPozicProtivnik15(k150, 0)

                                            Select Case i152
                                                Case i171, i172, i173
                                                    i131 = 1
                                                Case Else
                                                    i131 = 0
                                            End Select
                                            If i131 <> 0 Then
                                                i174 = myGlobalData.vPozicProtivnik15(k150, 0)
                                                i175 = myGlobalData.vPozicProtivnik15(k150, 1)
                                                i176 = myGlobalData.vPozicProtivnik15(k150, 2)
                                                i177 = myGlobalData.vPozicProtivnik15(k150, 6)
                                                i178 = myGlobalData.vPozicProtivnik15(k150, 7)
                                                i179 = myGlobalData.vPozicProtivnik15(k150, 3)
                                                ' Columns 6 and 7 are screened, and both calls are
                                                ' made.
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(i177) And Not myGlobalData.f2.fAdvantage_prize_4Z(i178) Then
                                                    Dim i166 As Integer
                                                    Dim i167, i168, i169, i170 As Integer
                                                    ' The reset is needed because block-level locals
                                                    ' keep their values across loop iterations.
                                                    i166 = 0
                                                    If i166 = 0 Then
                                                        ' Keeps the two picks not equal to i152 as i167 and
                                                        ' i168, with the first match winning.
                                                        If i152 = i171 Then
                                                            i167 = i172
                                                            i168 = i173
                                                            i166 = 1
                                                        End If
                                                    End If

                                                    If i166 = 0 Then
                                                        If i152 = i172 Then
                                                            i167 = i171
                                                            i168 = i173
                                                            i166 = 1
                                                        End If
                                                    End If

                                                    If i166 = 0 Then
                                                        If i152 = i173 Then

                                                            i167 = i171
                                                            i168 = i172
                                                            i166 = 1
                                                        End If
                                                    End If
                                                    If i166 = 1 Then
                                                        If True Then
                                                            ' Second scan over the same 15 table, for a row that
                                                            ' starts with one of the two unused picks.
                                                            For k16 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                i169 = myGlobalData.vPozicProtivnik15(k16, 0)
                                                                Select Case i169
                                                                    Case i167, i168
                                                                        i131 = 1
                                                                    Case Else
                                                                        i131 = 0
                                                                End Select
                                                                If i131 <> 0 Then
                                                                    i170 = myGlobalData.vPozicProtivnik15(k16, 0)
                                                                    i181 = myGlobalData.vPozicProtivnik15(k16, 1)
                                                                    i182 = myGlobalData.vPozicProtivnik15(k16, 2)
                                                                    i183 = myGlobalData.vPozicProtivnik15(k16, 6)
                                                                    i184 = myGlobalData.vPozicProtivnik15(k16, 7)
                                                                    i180 = myGlobalData.vPozicProtivnik15(k16, 3)
                                                                    ' A different column 3 from the first 15-row also
                                                                    ' excludes that same row.
                                                                    If i180 <> i179 And Not myGlobalData.f2.fAdvantage_prize_4Z(i183) And Not myGlobalData.f2.fAdvantage_prize_4Z(i184) Then

                                                                        ' KOD 47_17 ************************
                                                                        Dim i165, i177_86 As Integer

                                                                        ' Reset before choosing i177_86, the 13-row value
                                                                        ' used by neither 15-row.
                                                                        i165 = 0
                                                                        If i165 = 0 Then
                                                                            If i169 = i167 Then
                                                                                i177_86 = i168
                                                                                i165 = 1
                                                                            End If
                                                                        End If

                                                                        If i165 = 0 Then
                                                                            If i169 = i168 Then
                                                                                i177_86 = i167
                                                                                i165 = 1
                                                                            End If
                                                                        End If

                                                                        If i165 = 1 Then
                                                                            ' The leftover 13-row value must pass the screen
                                                                            ' before the closing scan runs.
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(i177_86) Then
                                                                                ' The closing scan reuses i169, and the k16 loop
                                                                                ' reloads it at the top of each of its iterations.
                                                                                For k17 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                    i169 = myGlobalData.vPozicProtivnik20(k17, 0)
                                                                                    Select Case i169
                                                                                        Case i181, i182
                                                                                            i131 = 1
                                                                                        Case Else
                                                                                            i131 = 0
                                                                                    End Select
                                                                                    If i131 <> 0 Then
                                                                                        ' i171_5 equals i169 here and is the candidate
                                                                                        ' result.
                                                                                        i171_5 = myGlobalData.vPozicProtivnik20(k17, 0)
                                                                                        i175_2 = myGlobalData.vPozicProtivnik20(k17, 1)
                                                                                        i176_2 = myGlobalData.vPozicProtivnik20(k17, 3)
                                                                                        i177_2 = myGlobalData.vPozicProtivnik20(k17, 4)
                                                                                        i178_2 = myGlobalData.vPozicProtivnik20(k17, 5)
                                                                                        'ishodnaya para ne dolzhna byt v prishedshei pare
                                                                                        If (i171_5 = i150 And i175_2 = i153) Or (i171_5 = i153 And i175_2 = i150) Then

                                                                                        Else

                                                                                            ' Reached only when the closing row's columns 0 and
                                                                                            ' 1 are not the starting pair in either order.
                                                                                            Dim i184_2 As Boolean
                                                                                            ' Both operands are evaluated, so the screen on
                                                                                            ' i175_2 runs even when fPosRoundPos returns False.
                                                                                            i184_2 = myGlobalData.f2.fPosRoundPos(i171_5, i175_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(i175_2)

                                                                                            If i184_2 Then

                                                                                                'kr 47-79
                                                                                                Dim i168_3, i169_36 As Integer
                                                                                                Dim i171_2, i177_2_2 As Integer

                                                                                                ' Reset for each closing row, because block-level
                                                                                                ' locals keep old values.
                                                                                                i168_3 = 0
                                                                                                If i168_3 = 0 Then
                                                                                                    ' One check always matches, since i169 was required
                                                                                                    ' to be i181 or i182. i171_2 becomes the other
                                                                                                    ' column.
                                                                                                    If i169 = i181 Then
                                                                                                        i171_2 = i182
                                                                                                        i169_36 = i169
                                                                                                        i168_3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i168_3 = 0 Then
                                                                                                    If i169 = i182 Then
                                                                                                        i171_2 = i181
                                                                                                        i169_36 = i169
                                                                                                        i168_3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i168_3 = 1 Then
                                                                                                    ' The unused column of the second 15-row must pass
                                                                                                    ' the screen.
                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(i171_2) Then

                                                                                                        Dim i166_3 As Integer

                                                                                                        ' Reset so that the previous closing row's result
                                                                                                        ' does not carry over.
                                                                                                        i166_3 = 0
                                                                                                        If i166_3 = 0 Then
                                                                                                            ' The closing start value must also sit in column 1
                                                                                                            ' or 2 of the first 15-row, and the other column
                                                                                                            ' becomes i177_2_2. With no match, the row is
                                                                                                            ' dropped.
                                                                                                            If i175 = i169_36 Then
                                                                                                                i177_2_2 = i176
                                                                                                                i166_3 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If i166_3 = 0 Then
                                                                                                            If i176 = i169_36 Then
                                                                                                                i177_2_2 = i175
                                                                                                                i166_3 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If i166_3 = 1 Then
                                                                                                            ' This screen uses fAdvantage_loss, as the n = 2
                                                                                                            ' branch does, while every other screen in this
                                                                                                            ' branch uses fAdvantage_prize_4Z.
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(i177_2_2) Then
                                                                                                                'если прогресс нашел решение
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(i171_5, n) And myGlobalData.f2.fCourseIsResolved_2(i171_5, 2) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i171_5)) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' The value is written into vPozicIgrok, the same
                                                                                                                    ' field the n = 2 branch writes, not into a
                                                                                                                    ' vPozicProtivnik field.
                                                                                                                    myGlobalData.vPozicIgrok = i171_5
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Ends the search at the first hit, leaving every
                                                                                                                    ' remaining row unexamined.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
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
                        End If
                    Next
                End If
            Next

        End If

    End Sub

#End Region

End Class

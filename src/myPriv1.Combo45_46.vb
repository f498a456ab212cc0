' Picks a move by joining rows of the position tables in myGlobalData into chains of cells and
' testing the cells with predicates from myGlobalData.f2. Each routine nests loops that link one
' table to the next, mostly by matching a cell against a row's column 0. A cell is rejected when a
' side test passes on it, such as fAdvantage_loss on player tables or fAdvantage_prize_4Z on
' opponent tables. The first chain to pass writes its chosen cell to myGlobalData.vPozicIgrok,
' sets the class field vFlag3 to 1 and returns, so table row order decides which match wins. When
' nothing passes, neither value is touched.
Partial Public Class myPriv1

    ''' <summary>
    ''' Answers an opponent chain that runs through the opponent tables in five links: a 30-table
    ''' cell, then a 20-row starting on it, then a 15-row starting on the same cell, then a second
    ''' 15-row starting on the first row's column 1 or 2 cell, and last a 20-row starting on the
    ''' second row's column 1 or 2 cell. Each link must pass the f2 tests at its level, mostly with
    ''' fAdvantage_prize_4Z returning False. The first complete chain gives the move; if there is
    ''' none, nothing changes.
    ''' </summary>
    Private Sub fProtection_4_Combo46()
        '****** Защиты 4 от Треть + Роб + прорыв оста - в этом Долгожданном прорыве белых 4-ых - Прорыв белых 4-ых - Прорыв белых четвертых ***
        '****** + обещание
        Dim vFound1 As Int32
        ' These hold the column values of the current row at each level. They keep stale values
        ' between iterations, but each one is reloaded before the tests that read it.
        Dim v30_0, vKey, v20_0, v20_1, v20_3, v20_4, v20_5 As Int32
        Dim v15_0, v15_1, v15_2, v15_6, v15_7, v15_3 As Int32
        Dim v15b_0, v15b_1, v15b_2, v15b_6, v15b_7, v15b_3, vOther15 As Int32
        Dim v20b_1, v20b_0, v20b_3, v20b_4, v20b_5, vFound2, vOther15b As Int32
        ' Each 30-cell v30_0 is tried in table order, and only 20-rows whose column 0 equals v30_0 go
        ' further.
        For i30 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            ' Only column 0 of the 30 table is read. It is the cell that the whole chain must
            ' start on.
            v30_0 = myGlobalData.vPozicProtivnik30(i30, 0)
            ' The whole 20 table is scanned again for each 30-cell, and the same happens at every
            ' deeper level, so the work grows with the product of the table counts.
            For i20 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' vKey is shared by all four scanning loops. Each inner loop overwrites it. This
                ' does no harm here, because this Select Case has already been decided and the
                ' next pass of this loop reloads vKey first.
                vKey = myGlobalData.vPozicProtivnik20(i20, 0)
                Select Case vKey
                    Case v30_0
                        v20_0 = myGlobalData.vPozicProtivnik20(i20, 0) : v20_1 = myGlobalData.vPozicProtivnik20(i20, 1)
                        ' Columns 3 to 5 of this first 20-row are used only as the pairs (3, 4)
                        ' and (4, 5) in the fPosRoundPos tests. Column 1 also goes to
                        ' fAdvantage_prize, which is a different f2 test from the
                        ' fAdvantage_prize_4Z used at the later links.
                        v20_3 = myGlobalData.vPozicProtivnik20(i20, 3) : v20_4 = myGlobalData.vPozicProtivnik20(i20, 4) : v20_5 = myGlobalData.vPozicProtivnik20(i20, 5)
                        ' And binds tighter than Or, so the bracket reads (A And B And C) Or (Not
                        ' A And (Not B Or Not C)), with A = fPosRoundPos(v20_0, v20_1), B = (v20_3, v20_4)
                        ' and C = (v20_4, v20_5). The row passes only when A equals (B And C). For
                        ' example, A true, B true, C false fails, while A false, B true, C false
                        ' passes. And does not short-circuit, so every f2 call in this condition
                        ' runs even when an earlier term already decides it.
                        If Not myGlobalData.f2.fAdvantage_prize(v20_1, -1, -1, 1) And (myGlobalData.f2.fPosRoundPos(v20_0, v20_1) And myGlobalData.f2.fPosRoundPos(v20_3, v20_4) And myGlobalData.f2.fPosRoundPos(v20_4, v20_5) _
                        Or Not myGlobalData.f2.fPosRoundPos(v20_0, v20_1) And (Not myGlobalData.f2.fPosRoundPos(v20_3, v20_4) Or Not myGlobalData.f2.fPosRoundPos(v20_4, v20_5))) Then
                            ' Only 15-rows whose column 0 is the same cell v20_0 are followed.
                            For i15 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                ' Column 0 of each 15-row is compared with v20_0, which already
                                ' equals v30_0 because of the earlier match.
                                vKey = myGlobalData.vPozicProtivnik15(i15, 0)
                                Select Case vKey
                                    Case v20_0
                                        ' From the first 15-row, columns 1 and 2 give the entry
                                        ' points for the next link. Column 3 is the value that the
                                        ' second 15-row must differ in. Columns 6 and 7 are tested
                                        ' at once.
                                        v15_0 = myGlobalData.vPozicProtivnik15(i15, 0) : v15_1 = myGlobalData.vPozicProtivnik15(i15, 1) : v15_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                                        v15_6 = myGlobalData.vPozicProtivnik15(i15, 6) : v15_7 = myGlobalData.vPozicProtivnik15(i15, 7) : v15_3 = myGlobalData.vPozicProtivnik15(i15, 3)
                                        ' The cells in column 6 and column 7 must both fail
                                        ' fAdvantage_prize_4Z, or this 15-row is dropped.
                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(v15_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(v15_7) Then
                                            ' The second 15-row must start on v15_1 or v15_2. If
                                            ' either of those equals v20_0, this can be the same row
                                            ' as the first one.
                                            For i15b As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                ' vKey now holds column 0 of the candidate second
                                                ' 15-row. When this loop ends, control goes back to
                                                ' the i15 loop, which reloads vKey before its own
                                                ' Select.
                                                vKey = myGlobalData.vPozicProtivnik15(i15b, 0)
                                                Select Case vKey
                                                    Case v15_1, v15_2
                                                        ' Column 0 of the second row is loaded but takes no
                                                        ' part in the tests. Columns 1 and 2 give the entry
                                                        ' points for the last 20-row, and columns 3, 6 and 7
                                                        ' are tested.
                                                        v15b_0 = myGlobalData.vPozicProtivnik15(i15b, 0) : v15b_1 = myGlobalData.vPozicProtivnik15(i15b, 1) : v15b_2 = myGlobalData.vPozicProtivnik15(i15b, 2)
                                                        v15b_6 = myGlobalData.vPozicProtivnik15(i15b, 6) : v15b_7 = myGlobalData.vPozicProtivnik15(i15b, 7) : v15b_3 = myGlobalData.vPozicProtivnik15(i15b, 3)
                                                        ' Column 3 must differ between the two 15-rows. So
                                                        ' if the key lets the first 15-row in again, the row
                                                        ' fails here, because its column 3 equals v15_3.
                                                        If v15b_3 <> v15_3 And Not myGlobalData.f2.fAdvantage_prize_4Z(v15b_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(v15b_7) Then
                                                            ' vFound1 is cleared for each candidate row. The
                                                            ' Case above only lets in a vKey equal to v15_1 or
                                                            ' v15_2, so one of the two tests below always
                                                            ' matches and vFound1 always ends at 1 on this path.
                                                            vFound1 = 0
                                                            ' Picks the partner of vKey within the pair (v15_1,
                                                            ' v15_2). For example, v15_1 = 5, v15_2 = 9 and vKey = 9
                                                            ' gives vOther15 = 5. If v15_1 equals v15_2, the first
                                                            ' test wins and vOther15 is that same cell. Checking vFound1
                                                            ' before the second Select stops a second overwrite.
                                                            If vFound1 = 0 Then
                                                                ' vKey still holds the column 0 value just read in the
                                                                ' i15b loop, because the i20b loop that reuses vKey has
                                                                ' not started yet.
                                                                Select Case vKey
                                                                    Case v15_1
                                                                        vOther15 = v15_2 : vFound1 = 1
                                                                End Select
                                                            End If
                                                            ' This is reached only when vKey did not match
                                                            ' v15_1, which on this path means it equals v15_2.
                                                            If vFound1 = 0 Then
                                                                Select Case vKey
                                                                    Case v15_2
                                                                        vOther15 = v15_1 : vFound1 = 1
                                                                End Select
                                                            End If
                                                            ' vOther15 is the first 15-row's side cell that was
                                                            ' not used to reach the second 15-row.
                                                            If vFound1 = 1 Then
                                                                ' That side cell must also fail fAdvantage_prize_4Z.
                                                                ' Otherwise the whole second 15-row is dropped and
                                                                ' the i15b scan moves on.
                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vOther15) Then
                                                                    ' The last 20-row must start on v15b_1 or v15b_2, the
                                                                    ' other side of the second 15-row.
                                                                    For i20b As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                        ' This overwrites the second 15-row's key in vKey,
                                                                        ' which is why the partner of v15_1 or v15_2 was
                                                                        ' stored in vOther15 before this loop began.
                                                                        vKey = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                        Select Case vKey
                                                                            Case v15b_1, v15b_2
                                                                                v20b_1 = myGlobalData.vPozicProtivnik20(i20b, 1)
                                                                                v20b_0 = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                                ' Columns 0 and 1 feed the pair-skip test below, and
                                                                                ' columns 3 to 5 feed the column 3 test.
                                                                                v20b_3 = myGlobalData.vPozicProtivnik20(i20b, 3) : v20b_4 = myGlobalData.vPozicProtivnik20(i20b, 4) : v20b_5 = myGlobalData.vPozicProtivnik20(i20b, 5)
                                                                                ' And binds before Or, so this matches a row holding
                                                                                ' the same two cells as the first 20-row, in either
                                                                                ' order. For example, (7, 3) matches v20_0 = 3, v20_1 =
                                                                                ' 7. The empty Then branch skips that row, so the
                                                                                ' second link cannot reuse the first.
                                                                                If v20b_1 = v20_0 And v20b_0 = v20_1 Or v20b_0 = v20_0 And v20b_1 = v20_1 Then

                                                                                Else
                                                                                    ' Columns 3 to 5 are checked as one set against
                                                                                    ' v15b_3, so the order in which they are loaded does
                                                                                    ' not matter.
                                                                                    If v15b_3 <> v20b_3 And v15b_3 <> v20b_4 And v15b_3 <> v20b_5 And Not myGlobalData.f2.fAdvantage_prize_4Z(v20b_1) Then
                                                                                        ' vFound2 is cleared for each candidate 20-row. The
                                                                                        ' Case above admits vKey only as v15b_1 or v15b_2,
                                                                                        ' so vFound2 always ends at 1 on this path.
                                                                                        vFound2 = 0
                                                                                        ' Same partner rule as vFound1, applied to (v15b_1,
                                                                                        ' v15b_2): vOther15b becomes the cell of the pair that is
                                                                                        ' not vKey.
                                                                                        If vFound2 = 0 Then
                                                                                            Select Case vKey
                                                                                                Case v15b_1
                                                                                                    vOther15b = v15b_2 : vFound2 = 1
                                                                                            End Select
                                                                                        End If
                                                                                        If vFound2 = 0 Then
                                                                                            Select Case vKey
                                                                                                Case v15b_2
                                                                                                    vOther15b = v15b_1 : vFound2 = 1
                                                                                            End Select
                                                                                        End If
                                                                                        ' vOther15b is the second 15-row's side cell that
                                                                                        ' was not used to reach the last 20-row. The chain
                                                                                        ' holds only if that cell fails fAdvantage_prize_4Z.
                                                                                        If vFound2 = 1 Then
                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vOther15b) Then
                                                                                                ' The move is v15_0, the column 0 cell of the first
                                                                                                ' 15-row, which equals v20_0 and v30_0. It is not the
                                                                                                ' 20-row cell that completed the chain.
                                                                                                myGlobalData.vPozicIgrok = v15_0
                                                                                                ' vFlag3 = 1 tells the caller that vPozicIgrok was
                                                                                                ' set. Exit Sub leaves every nested loop at once, so
                                                                                                ' the first chain in table order wins and no later
                                                                                                ' row is looked at.
                                                                                                vFlag3 = 1 : Exit Sub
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
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Searches for a chain of four rows: a 20-row, then a 15-row on that row's column 0 cell, then
    ''' a second 15-row on the first 15-row's column 1 or 2 cell, then a last 20-row on the second
    ''' 15-row's column 1 or 2 cell. There is no 30-table start and no fPosRoundPos test. For n = 2
    ''' it walks the player tables and rejects cells for which fAdvantage_loss is True. For n = 1 it
    ''' walks the opponent tables and rejects cells for which fAdvantage_prize_4Z is True. Any other
    ''' n returns with nothing changed.
    ''' </summary>
    Private Sub fCombo46(ByVal n As Int32)
        '*** Долгожданный прорыв белых четвертых - Прорыв белых 4-ых - Прорыв белых четвертых - Прорыв белых четвертых ***
        Dim vKey, v20_0, v20_1, v20_3, v20_4, v20_5 As Int32
        ' The column variables are shared by both branches and are reloaded at each row.
        ' vFound1Igrok and vOther15Igrok serve the n = 2 branch, and vFound1 and vOther15 serve
        ' the n = 1 branch.
        Dim v15_0, v15_1, v15_2, v15_6, v15_7, v15_3 As Int32
        Dim v15b_0, v15b_1, v15b_2, v15b_6, v15b_7, v15b_3 As Int32
        Dim vFound1Igrok, vOther15Igrok, vFound1, vOther15 As Int32
        Dim v20b_1, v20b_0, v20b_4, v20b_3, v20b_5, vFound2, vOther15b As Int32
        ' The n = 2 and n = 1 blocks are separate Ifs, not a fallback. For n = 2, a search that
        ' finds nothing returns without looking at the opponent tables.
        If n = 2 Then
            ' Every player 20-row is tried as the chain start, in table order.
            For i20 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                v20_0 = myGlobalData.vPozicIgrok20(i20, 0)
                v20_1 = myGlobalData.vPozicIgrok20(i20, 1)
                v20_3 = myGlobalData.vPozicIgrok20(i20, 3) : v20_4 = myGlobalData.vPozicIgrok20(i20, 4) : v20_5 = myGlobalData.vPozicIgrok20(i20, 5)
                ' A 20-row whose column 1 cell passes fAdvantage_loss is skipped, along with all
                ' the work below it.
                If Not myGlobalData.f2.fAdvantage_loss(v20_1) Then
                    For i15 As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' vKey is shared by every scan in this branch. Inner loops overwrite it
                        ' only after this Select has been decided.
                        vKey = myGlobalData.vPozicIgrok15(i15, 0)
                        Select Case vKey
                            Case v20_0
                                v15_0 = myGlobalData.vPozicIgrok15(i15, 0) : v15_1 = myGlobalData.vPozicIgrok15(i15, 1) : v15_2 = myGlobalData.vPozicIgrok15(i15, 2)
                                v15_6 = myGlobalData.vPozicIgrok15(i15, 6) : v15_7 = myGlobalData.vPozicIgrok15(i15, 7) : v15_3 = myGlobalData.vPozicIgrok15(i15, 3)
                                ' The first 15-row's column 3 must differ from each of columns 3
                                ' to 5 of the 20-row. For example, v20_3 = 4, v20_4 = 8 and v20_5
                                ' = 12 reject v15_3 = 8 and accept v15_3 = 6. Columns 6 and 7 must
                                ' also fail fAdvantage_loss.
                                If v15_3 <> v20_3 And v15_3 <> v20_4 And v15_3 <> v20_5 And Not myGlobalData.f2.fAdvantage_loss(v15_6) And Not myGlobalData.f2.fAdvantage_loss(v15_7) Then
                                    ' The second 15-row is matched on column 0 only. It may start
                                    ' on either side cell of the first 15-row.
                                    For i15b As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        vKey = myGlobalData.vPozicIgrok15(i15b, 0)
                                        Select Case vKey
                                            Case v15_1, v15_2
                                                v15b_0 = myGlobalData.vPozicIgrok15(i15b, 0) : v15b_1 = myGlobalData.vPozicIgrok15(i15b, 1) : v15b_2 = myGlobalData.vPozicIgrok15(i15b, 2)
                                                v15b_6 = myGlobalData.vPozicIgrok15(i15b, 6) : v15b_7 = myGlobalData.vPozicIgrok15(i15b, 7) : v15b_3 = myGlobalData.vPozicIgrok15(i15b, 3)

                                                ' A column 3 equal to the first 15-row's column 3
                                                ' rejects the row. This also rules out using the
                                                ' first 15-row a second time.
                                                If v15b_3 <> v15_3 And Not myGlobalData.f2.fAdvantage_loss(v15b_6) And Not myGlobalData.f2.fAdvantage_loss(v15b_7) Then
                                                    ' The Case above admits vKey only as v15_1 or v15_2,
                                                    ' so vFound1Igrok always ends at 1.
                                                    vFound1Igrok = 0
                                                    ' Picks the partner of vKey in (v15_1, v15_2). If the
                                                    ' two are equal, the first test wins.
                                                    If vFound1Igrok = 0 Then
                                                        Select Case vKey
                                                            Case v15_1
                                                                vOther15Igrok = v15_2 : vFound1Igrok = 1
                                                        End Select
                                                    End If
                                                    If vFound1Igrok = 0 Then
                                                        Select Case vKey
                                                            Case v15_2
                                                                vOther15Igrok = v15_1 : vFound1Igrok = 1
                                                        End Select
                                                    End If
                                                    If vFound1Igrok = 1 Then
                                                        ' vOther15Igrok is the first 15-row's side cell that
                                                        ' was not used. It must fail fAdvantage_loss before
                                                        ' any last 20-row is looked for.
                                                        If Not myGlobalData.f2.fAdvantage_loss(vOther15Igrok) Then
                                                            ' vKey is overwritten from this point on, which is
                                                            ' why the partner cell was fixed above. When this
                                                            ' loop ends, the i15b loop reloads vKey.
                                                            For i20b As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                vKey = myGlobalData.vPozicIgrok20(i20b, 0)
                                                                Select Case vKey
                                                                    Case v15b_1, v15b_2
                                                                        v20b_1 = myGlobalData.vPozicIgrok20(i20b, 1)
                                                                        v20b_3 = myGlobalData.vPozicIgrok20(i20b, 3) : v20b_4 = myGlobalData.vPozicIgrok20(i20b, 4) : v20b_5 = myGlobalData.vPozicIgrok20(i20b, 5)
                                                                        v20b_0 = myGlobalData.vPozicIgrok20(i20b, 0)
                                                                        ' The empty Then drops a last 20-row whose columns 0
                                                                        ' and 1 are the first 20-row's two cells, in either
                                                                        ' order. For example, v20_0 = 14 and v20_1 = 2 drop
                                                                        ' the rows (14, 2) and (2, 14) but keep (14, 5).
                                                                        If v20b_1 = v20_0 And v20b_0 = v20_1 Or v20b_0 = v20_0 And v20b_1 = v20_1 Then
                                                                        Else
                                                                            ' Here column 3 loads into v20b_3 and column 4 into
                                                                            ' v20b_4. All three are compared as one set, so the
                                                                            ' result is the same as in fProtection_4_Combo46.
                                                                            If v15b_3 <> v20b_3 And v15b_3 <> v20b_4 And v15b_3 <> v20b_5 And Not myGlobalData.f2.fAdvantage_loss(v20b_1) Then
                                                                                ' vFound2 is cleared for each last 20-row. vKey is
                                                                                ' v15b_1 or v15b_2 because of the Case above, so
                                                                                ' vFound2 always ends at 1.
                                                                                vFound2 = 0
                                                                                If vFound2 = 0 Then
                                                                                    Select Case vKey
                                                                                        Case v15b_1
                                                                                            vOther15b = v15b_2 : vFound2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If vFound2 = 0 Then
                                                                                    Select Case vKey
                                                                                        Case v15b_2
                                                                                            vOther15b = v15b_1 : vFound2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If vFound2 = 1 Then
                                                                                    ' vOther15b is the second 15-row's side cell that
                                                                                    ' was not used to reach the last 20-row. It must
                                                                                    ' fail fAdvantage_loss as well.
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(vOther15b) Then
                                                                                        ' The move is vKey, the column 0 cell of the last
                                                                                        ' 20-row, which is v15b_1 or v15b_2.
                                                                                        ' fProtection_4_Combo46 answers with the chain start
                                                                                        ' instead.
                                                                                        myGlobalData.vPozicIgrok = vKey
                                                                                        ' Exit Sub ends the search at the first full chain
                                                                                        ' in table order. vFlag3 = 1 tells the caller that
                                                                                        ' vPozicIgrok now holds the move.
                                                                                        vFlag3 = 1 : Exit Sub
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
            Next
        End If
        ' Mirrors the n = 2 branch for the opponent. It makes the same joins and column tests on
        ' the vPozicProtivnik tables, with fAdvantage_prize_4Z in place of fAdvantage_loss. For n
        ' = 1 the player tables are not searched at all.
        If n = 1 Then
            For i20 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                v20_0 = myGlobalData.vPozicProtivnik20(i20, 0)
                v20_1 = myGlobalData.vPozicProtivnik20(i20, 1)
                v20_3 = myGlobalData.vPozicProtivnik20(i20, 3) : v20_4 = myGlobalData.vPozicProtivnik20(i20, 4) : v20_5 = myGlobalData.vPozicProtivnik20(i20, 5)
                ' Column 1 of the first opponent 20-row must fail fAdvantage_prize_4Z. No
                ' fPosRoundPos test is made at this step.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(v20_1) Then
                    For i15 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        vKey = myGlobalData.vPozicProtivnik15(i15, 0)
                        Select Case vKey
                            Case v20_0
                                v15_0 = myGlobalData.vPozicProtivnik15(i15, 0) : v15_1 = myGlobalData.vPozicProtivnik15(i15, 1) : v15_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                                v15_6 = myGlobalData.vPozicProtivnik15(i15, 6) : v15_7 = myGlobalData.vPozicProtivnik15(i15, 7) : v15_3 = myGlobalData.vPozicProtivnik15(i15, 3)
                                ' v15_3 must differ from each of v20_3, v20_4 and v20_5, and the
                                ' cells in columns 6 and 7 must both fail fAdvantage_prize_4Z.
                                If v15_3 <> v20_3 And v15_3 <> v20_4 And v15_3 <> v20_5 And Not myGlobalData.f2.fAdvantage_prize_4Z(v15_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(v15_7) Then
                                    For i15b As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        vKey = myGlobalData.vPozicProtivnik15(i15b, 0)
                                        Select Case vKey
                                            Case v15_1, v15_2
                                                v15b_0 = myGlobalData.vPozicProtivnik15(i15b, 0) : v15b_1 = myGlobalData.vPozicProtivnik15(i15b, 1) : v15b_2 = myGlobalData.vPozicProtivnik15(i15b, 2)
                                                v15b_6 = myGlobalData.vPozicProtivnik15(i15b, 6) : v15b_7 = myGlobalData.vPozicProtivnik15(i15b, 7) : v15b_3 = myGlobalData.vPozicProtivnik15(i15b, 3)
                                                ' A second 15-row with the same column 3 as the
                                                ' first is rejected, and this includes the first row
                                                ' itself.
                                                If v15b_3 <> v15_3 And Not myGlobalData.f2.fAdvantage_prize_4Z(v15b_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(v15b_7) Then
                                                    ' vFound1 always reaches 1 here, because the Case
                                                    ' above admitted vKey only as v15_1 or v15_2.
                                                    vFound1 = 0
                                                    If vFound1 = 0 Then
                                                        Select Case vKey
                                                            Case v15_1
                                                                vOther15 = v15_2 : vFound1 = 1
                                                        End Select
                                                    End If
                                                    If vFound1 = 0 Then
                                                        Select Case vKey
                                                            Case v15_2
                                                                vOther15 = v15_1 : vFound1 = 1
                                                        End Select
                                                    End If
                                                    If vFound1 = 1 Then
                                                        ' The first 15-row's other side cell must fail
                                                        ' fAdvantage_prize_4Z before any last 20-row is
                                                        ' searched.
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vOther15) Then
                                                            ' From here on, vKey holds column 0 of each opponent
                                                            ' 20-row. The i15b loop reloads it on its next pass.
                                                            For i20b As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                vKey = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                Select Case vKey
                                                                    Case v15b_1, v15b_2
                                                                        v20b_1 = myGlobalData.vPozicProtivnik20(i20b, 1)
                                                                        v20b_3 = myGlobalData.vPozicProtivnik20(i20b, 3) : v20b_4 = myGlobalData.vPozicProtivnik20(i20b, 4) : v20b_5 = myGlobalData.vPozicProtivnik20(i20b, 5)
                                                                        v20b_0 = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                        ' Drops a last 20-row whose two cells match the
                                                                        ' first 20-row's two cells, in either order.
                                                                        If v20b_1 = v20_0 And v20b_0 = v20_1 Or v20b_0 = v20_0 And v20b_1 = v20_1 Then
                                                                        Else
                                                                            ' Column 3 of the second 15-row must not equal any
                                                                            ' of the last 20-row's columns 3 to 5. The row's
                                                                            ' column 1 cell must also fail fAdvantage_prize_4Z.
                                                                            If v15b_3 <> v20b_3 And v15b_3 <> v20b_4 And v15b_3 <> v20b_5 And Not myGlobalData.f2.fAdvantage_prize_4Z(v20b_1) Then
                                                                                ' vFound2 selects vOther15b, the second 15-row's
                                                                                ' side cell that is not vKey.
                                                                                vFound2 = 0
                                                                                If vFound2 = 0 Then
                                                                                    Select Case vKey
                                                                                        Case v15b_1
                                                                                            vOther15b = v15b_2 : vFound2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If vFound2 = 0 Then
                                                                                    Select Case vKey
                                                                                        Case v15b_2
                                                                                            vOther15b = v15b_1 : vFound2 = 1
                                                                                    End Select
                                                                                End If
                                                                                If vFound2 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vOther15b) Then
                                                                                        ' The move is the last 20-row's start cell. It is
                                                                                        ' v15b_1 or v15b_2, read from vKey, which still
                                                                                        ' holds that row's column 0 value.
                                                                                        myGlobalData.vPozicIgrok = vKey
                                                                                        vFlag3 = 1 : Exit Sub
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
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks for an opponent 30-table cell that is also column 0 of a player 20-row whose column 1
    ''' cell passes fNotToLoseAdvantage(z33, -1, -1, 0). That cell becomes the move. If the opponent
    ''' 35 table is empty, the first such cell is taken at once. Otherwise the cell must also appear
    ''' in the player 35 list.
    ''' </summary>
    Private Sub fProtection_4Protivnik_4ZIgrok()
        '*** айкью Треть на Прорыве 4-ых со смертью ***
        Dim k3, z3, z33 As Int32
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            ' Every player 20-row is checked for each 30-cell, by plain equality on column 0.
            For a22 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                z3 = myGlobalData.vPozicIgrok20(a22, 0)
                If z3 = k3 Then
                    z33 = myGlobalData.vPozicIgrok20(a22, 1)
                    ' Only rows whose column 1 cell satisfies fNotToLoseAdvantage go further.
                    If myGlobalData.f2.fNotToLoseAdvantage(z33, -1, -1, 0) Then
                        ' The count tested here belongs to the opponent 35 table, while the list
                        ' searched below is the player 35 table, read as a one-dimensional array.
                        ' For example, vNumPozicProtivnik35 = 0 takes k3 even when the player list
                        ' is empty. A nonzero count together with an empty player list gives no
                        ' move from this row.
                        If myGlobalData.vNumPozicProtivnik35 = 0 Then
                            myGlobalData.vPozicIgrok = k3
                            vFlag3 = 1 : Exit Sub
                        End If
                        For a23 As Int32 = 0 To myGlobalData.vNumPozicIgrok35 - 1
                            ' z3 is reused for the 35-list entries. The next a22 pass reloads it
                            ' from column 0 before comparing.
                            z3 = myGlobalData.vPozicIgrok35(a23)
                            If z3 = k3 Then
                                myGlobalData.vPozicIgrok = k3
                                vFlag3 = 1 : Exit Sub
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Takes an opponent 30-table cell as the move when two conditions hold. First, some opponent
    ''' 47-row must hold that cell in column 3. Second, an opponent 24-row keyed by that 47-row's
    ''' column 0 cell must have cells in columns 1, 4 and 5 that all fail fAdvantage_prize_4Z. The
    ''' search stops at the first such 30-cell in table order.
    ''' </summary>
    Private Sub fProtection_4_Mass47_3()
        '*** الكباش материал защита 4 от Масса, удерживающая пару оставшихся белых четвертых (+ обещание) الكباش - ум защита ***
        Dim k3, z3, z33, z1, z44, z5, z66, zz3, zz33 As Int32
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                ' The 47 table is matched on column 3, not column 0. Its column 0 cell, z33, then
                ' becomes the key into the 24 table.
                z3 = myGlobalData.vPozicProtivnik47(a18, 3)
                Select Case z3
                    Case k3
                        z33 = myGlobalData.vPozicProtivnik47(a18, 0)
                        For a16 As Int32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            ' z3 is reused for the 24-row key. The Select on the 47 match has
                            ' already been decided, and the next a18 pass reloads z3.
                            z3 = myGlobalData.vPozicProtivnik24(a16, 0)
                            Select Case z3
                                Case z33
                                    z1 = myGlobalData.vPozicProtivnik24(a16, 1)
                                    z44 = myGlobalData.vPozicProtivnik24(a16, 4)
                                    z5 = myGlobalData.vPozicProtivnik24(a16, 5)
                                    z66 = myGlobalData.vPozicProtivnik24(a16, 2)
                                    zz3 = myGlobalData.vPozicProtivnik24(a16, 3)
                                    ' Columns 0 to 5 of the 24-row are loaded, but only columns 1,
                                    ' 4 and 5 enter the test below.
                                    zz33 = myGlobalData.vPozicProtivnik24(a16, 0)
                                    ' All three cells must fail fAdvantage_prize_4Z. If any one of
                                    ' them passes, the next 24-row with the same key is tried.
                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(z1) And Not myGlobalData.f2.fAdvantage_prize_4Z(z44) _
                                    And Not myGlobalData.f2.fAdvantage_prize_4Z(z5) Then
                                        ' The move is k3, the 30-cell, not a cell from the 47 or
                                        ' 24 rows.
                                        myGlobalData.vPozicIgrok = k3
                                        vFlag3 = 1 : Exit Sub
                                    End If
                            End Select
                        Next
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Takes the first cell of the opponent 33 list that meets two conditions:
    ''' fCourseIsResolved(k3, 1) is True, and the cell starts some opponent 47-row in column 0. The
    ''' order of the 33 list decides which cell wins.
    ''' </summary>
    Private Sub fProtection_Mass33_Mass47()
        '*** на прорыве четвертых с потерей двух оставшихся белых четвертых Опять Массу в эту мощную защиту активно включена вместе с двумя четвертми на просвет:) ***
        Dim k3, z3 As Int32
        For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik33 - 1
            ' The 33 table is read as a one-dimensional list of cells.
            k3 = myGlobalData.vPozicProtivnik33(a17)
            ' fCourseIsResolved is called once for each 33-cell, before the 47 scan, so a cell
            ' that fails it costs no 47 lookup.
            If myGlobalData.f2.fCourseIsResolved(k3, 1) Then
                For a22 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                    z3 = myGlobalData.vPozicProtivnik47(a22, 0)
                    If z3 = k3 Then
                        myGlobalData.vPozicIgrok = k3
                        vFlag3 = 1 : Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches for a 13-row whose column 0 cell starts a 20-row and whose columns 3 to 5 hold
    ''' three cells. One of those three cells must start a second 20-row. Of the two left over, one
    ''' must start a 47-row, and the other, its partner, must fail the side test. The move is that
    ''' 47-row's start cell. For n = 2 the player tables are used with fAdvantage_loss, for n = 1
    ''' the opponent tables with fAdvantage_prize_4Z, and any other n changes nothing.
    ''' </summary>
    Private Sub fCombo45(ByVal n As Int32)
        '***  *** Масса Прорыв пары оставшихся четвертых *** Массы 2КА48 и ПСМ так уж выступали, удерживая пару белых четвертых от прорыва
        Dim d3, z3, z33, z44, z5, zz3, zz33, z66, z77 As Int32
        ' zz7 and zz44 hold the two cells left after removing the second 20-row's start cell. zz5
        ' is the cell left after also removing the 47-row's start cell. b18 and b32 mark that each
        ' removal matched.
        Dim b18, zz7, zz44, b32, zz5 As Int32
        If n = 2 Then
            ' Each player 13-row is tried in table order.
            For a14 As Int32 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                z3 = myGlobalData.vPozicIgrok13(a14, 0)
                z33 = myGlobalData.vPozicIgrok13(a14, 3)
                z44 = myGlobalData.vPozicIgrok13(a14, 4)
                z5 = myGlobalData.vPozicIgrok13(a14, 5)
                zz3 = myGlobalData.vPozicIgrok13(a14, 6) : zz33 = myGlobalData.vPozicIgrok13(a14, 7)
                ' The cells in column 6 and column 7 must both fail fAdvantage_loss before any
                ' 20-row is looked at.
                If Not myGlobalData.f2.fAdvantage_loss(zz3) And Not myGlobalData.f2.fAdvantage_loss(zz33) Then
                    For a18 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        d3 = myGlobalData.vPozicIgrok20(a18, 0)
                        Select Case d3
                            Case z3
                                ' z66, the column 1 cell of a 20-row starting on the 13-row's
                                ' column 0 cell, must fail fAdvantage_loss. Each such row repeats
                                ' the a19 search for the same 13-row.
                                z66 = myGlobalData.vPozicIgrok20(a18, 1)
                                If Not myGlobalData.f2.fAdvantage_loss(z66) Then
                                    ' This is a separate scan of the whole 20 table. It can land
                                    ' on the same row as the a18 match when z3 equals z33, z44 or
                                    ' z5.
                                    For a19 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        d3 = myGlobalData.vPozicIgrok20(a19, 0)
                                        Select Case d3
                                            Case z33, z44, z5
                                                ' The second 20-row's column 1 cell must fail
                                                ' fAdvantage_loss.
                                                z77 = myGlobalData.vPozicIgrok20(a19, 1)
                                                If Not myGlobalData.f2.fAdvantage_loss(z77) Then
                                                    ' b18 removes d3 from the three cells and leaves zz7
                                                    ' and zz44. For example, z33 = 10, z44 = 11, z5 = 12
                                                    ' and d3 = 11 give zz7 = 10 and zz44 = 12. When
                                                    ' cells repeat, the earliest Case wins: d3 = z33 =
                                                    ' z44 leaves (z44, z5). b18 always ends at 1,
                                                    ' because the Case above admits only these three
                                                    ' cells.
                                                    b18 = 0
                                                    If b18 = 0 Then
                                                        ' d3 here is still the a19 row's column 0 value,
                                                        ' because the a17 loop that overwrites d3 has not
                                                        ' started yet.
                                                        Select Case d3
                                                            Case z33
                                                                zz7 = z44 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z44
                                                                zz7 = z33 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z5
                                                                zz7 = z33 : zz44 = z44 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 1 Then
                                                        ' The 47-row must start on zz7 or zz44. From here
                                                        ' on, d3 holds the 47-row's key, and the a19 loop
                                                        ' reloads d3 on its next pass.
                                                        For a17 As Int32 = 0 To myGlobalData.vNumPozicIgrok47 - 1
                                                            d3 = myGlobalData.vPozicIgrok47(a17, 0)
                                                            Select Case d3
                                                                Case zz7, zz44
                                                                    ' b32 picks zz5, the cell of (zz7, zz44) that is not
                                                                    ' d3. Continuing the example, a 47-row starting on
                                                                    ' 12 gives zz5 = 10. b32 always ends at 1.
                                                                    b32 = 0
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz7
                                                                                zz5 = zz44 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz44
                                                                                zz5 = zz7 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 1 Then
                                                                        ' The partner zz5 must fail fAdvantage_loss.
                                                                        ' Otherwise the next 47-row is tried.
                                                                        If Not myGlobalData.f2.fAdvantage_loss(zz5) Then
                                                                            ' The move is the 47-row's start cell, which is one
                                                                            ' of the two 13-row cells not used by the second
                                                                            ' 20-row.
                                                                            myGlobalData.vPozicIgrok = d3
                                                                            vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                    End If

                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
        ' Mirrors the n = 2 branch on the vPozicProtivnik tables, with fAdvantage_prize_4Z as the
        ' reject test. It runs only for n = 1.
        If n = 1 Then
            For a00 As Int32 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                z3 = myGlobalData.vPozicProtivnik13(a00, 0)
                z33 = myGlobalData.vPozicProtivnik13(a00, 3)
                z44 = myGlobalData.vPozicProtivnik13(a00, 4)
                z5 = myGlobalData.vPozicProtivnik13(a00, 5)
                zz3 = myGlobalData.vPozicProtivnik13(a00, 6) : zz33 = myGlobalData.vPozicProtivnik13(a00, 7)
                ' The opponent 13-row's cells in columns 6 and 7 must both fail
                ' fAdvantage_prize_4Z.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(zz3) And Not myGlobalData.f2.fAdvantage_prize_4Z(zz33) Then
                    For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        d3 = myGlobalData.vPozicProtivnik20(a18, 0)
                        Select Case d3
                            Case z3
                                z66 = myGlobalData.vPozicProtivnik20(a18, 1)
                                ' The first opponent 20-row's column 1 cell must fail
                                ' fAdvantage_prize_4Z.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(z66) Then
                                    For a19 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                        d3 = myGlobalData.vPozicProtivnik20(a19, 0)
                                        Select Case d3
                                            Case z33, z44, z5
                                                z77 = myGlobalData.vPozicProtivnik20(a19, 1)
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(z77) Then
                                                    ' This is the same removal as in the n = 2 branch.
                                                    ' d3 is the second 20-row's start cell, and zz7 and
                                                    ' zz44 are the other two cells from columns 3 to 5.
                                                    b18 = 0
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z33
                                                                zz7 = z44 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z44
                                                                zz7 = z33 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z5
                                                                zz7 = z33 : zz44 = z44 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 1 Then
                                                        For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                                                            d3 = myGlobalData.vPozicProtivnik47(a17, 0)
                                                            Select Case d3
                                                                Case zz7, zz44
                                                                    ' b32 selects zz5, the remaining cell that is not
                                                                    ' the 47-row's start cell d3.
                                                                    b32 = 0
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz7
                                                                                zz5 = zz44 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz44
                                                                                zz5 = zz7 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 1 Then
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(zz5) Then
                                                                            ' The move is the opponent 47-row's start cell d3.
                                                                            ' Exit Sub stops at the first match in table order.
                                                                            myGlobalData.vPozicIgrok = d3
                                                                            vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                    End If

                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

End Class

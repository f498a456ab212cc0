' Searches tables held in myGlobalData for a chain of linked rows. On the first chain that passes
' every check, it writes one cell value to myGlobalData.vPozicIgrok and sets vFlag3 to 1. fCombo86
' walks six nested levels over tables 13, 20, 27, 12, 27 again and 24, and its argument picks the
' side: 2 uses the vPozicIgrok* tables with f2.fAdvantage_loss as the reject test, and 1 uses the
' vPozicProtivnik* tables with f2.fAdvantage_prize_4Z. At each level, column 0 of the next table
' must equal a key carried down from above, and the flag chains between levels hand down the keys
' that were not joined. fProtection_Mass37_Type1_Mass33 runs only when myGlobalData.Igrok is "+"
' and does a shorter scan of the opponent tables 37, 33 and 30. Both methods share vPozicIgrok and
' vFlag3 as their output and leave them unchanged when nothing qualifies.
Partial Public Class myPriv1

    ''' <summary>
    ''' The result is a side effect at the innermost level; nothing is returned. Any n other than 1
    ''' or 2 does nothing at all. The search is depth-first and stops at the first full match, so
    ''' the row order in every table decides which value is reported when several chains qualify.
    ''' The cost grows with the product of the row counts of the scanned tables, but each Select
    ''' Case drops, at once, every row whose column 0 does not join.
    ''' </summary>
    Private Sub fCombo86(ByVal n As Integer)
        ' nFlag to nFlag6 each record that one branch of a first-match chain has fired. Each is
        ' reset to 0 just before its own chain, so a value left from an earlier row never carries
        ' into the next test.
        Dim nFlag As Integer
        Dim nFlag2 As Integer
        Dim nFlag3 As Integer
        Dim nFlag4 As Integer
        Dim nFlag5 As Integer
        Dim nFlag6 As Integer
        Dim vPosic11 As Integer
        ' vPosic17 is the join key at every level, and each inner loop overwrites it with the
        ' current row's column 0. So every flag chain that reads vPosic17 must run before the next
        ' inner loop starts, or it would compare against a deeper row's key.
        Dim vPosic17 As Integer
        Dim vPosic15_1 As Integer
        Dim vPosic14_1 As Integer
        Dim vPosic46 As Integer
        Dim vPosic60 As Integer
        Dim vPosic63 As Integer
        Dim vPosic10 As Integer
        Dim vPosic20 As Integer
        Dim vPosic40 As Integer
        Dim vPosic50 As Integer
        Dim vPosic23_2 As Integer
        Dim vPosic43_6_Q As Integer
        Dim vPosic12 As Integer
        Dim vPosic15 As Integer
        Dim vPosic16_2 As Integer
        Dim vPosic62 As Integer
        Dim vPosic64 As Integer
        Dim vPosic23 As Integer
        Dim vPosic22 As Integer
        Dim vPosic41 As Integer
        Dim vPosic51 As Integer
        Dim vPosic61 As Integer
        Dim vPosic13 As Integer
        Dim vPosic16 As Integer
        Dim vPosic27 As Integer
        Dim vPosic26 As Integer
        Dim vPosic42 As Integer
        Dim vPosic53 As Integer
        Dim vPosic71 As Integer
        Dim vPosic14 As Integer
        Dim vPosic32 As Integer
        Dim vPosic31 As Integer
        Dim vPosic43 As Integer
        Dim vPosic54 As Integer
        Dim vPosic26_7 As Integer
        Dim vPosic52 As Integer
        Dim vPosic37 As Integer
        Dim vPosic34 As Integer
        Dim vPosic44 As Integer
        Dim vPosic55 As Integer
        Dim vPosic36_7 As Integer
        Dim vPosic56 As Integer
        Dim vPosic45 As Integer
        Dim vPosic47 As Integer
        ' Each level has its own index variable. This lets table 27 be scanned twice in the same
        ' nest, by vI13 at level 3 and vI15 at level 5, without moving the outer position; i11 and
        ' i12 index tables 13 and 20, vI14 indexes table 12 and vI17 indexes table 24.
        Dim vI15 As Integer
        Dim vI17 As Integer
        Dim i11 As Integer
        Dim i12 As Integer
        Dim vI14 As Integer
        Dim vI13 As Integer


        ' Own-side search over the vPozicIgrok13, 20, 27, 12 and 24 tables, each bounded by its
        ' vNumPozicIgrok count. Any value for which f2.fAdvantage_loss returns True rejects the
        ' row under test. A count of 0 makes its For run zero times, so that level and everything
        ' under it is skipped.
        If n = 2 Then
            'работаем на свою колоду
            For i11 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                ' Level 1: a table 13 row supplies four join keys, column 0 and columns 3 to 5,
                ' while columns 8 and 9 are only screened. Example: a row 7, _, _, 12, 19, 25, _,
                ' _, a, b gives the keys 7, 12, 19 and 25, and the row is kept only if neither a
                ' nor b is rejected.
                vPosic11 = myGlobalData.vPozicIgrok13(i11, 0)
                vPosic12 = myGlobalData.vPozicIgrok13(i11, 3)
                vPosic13 = myGlobalData.vPozicIgrok13(i11, 4)
                vPosic14 = myGlobalData.vPozicIgrok13(i11, 5)
                vPosic52 = myGlobalData.vPozicIgrok13(i11, 8)
                vPosic56 = myGlobalData.vPozicIgrok13(i11, 9)
                ' VB And evaluates both calls even when the first already returned True. The table
                ' 13 row continues only when both screened columns pass.
                If Not (myGlobalData.f2.fAdvantage_loss(vPosic52)) And Not (myGlobalData.f2.fAdvantage_loss(vPosic56)) Then
                    ' Level 2: a table 20 row joins when its column 0 equals any of the four keys.
                    ' The Case list compares by value, so a key that occurs twice in the table 13
                    ' row still gives one match per table 20 row.
                    For i12 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        vPosic17 = myGlobalData.vPozicIgrok20(i12, 0)
                        Select Case vPosic17
                            Case vPosic11, vPosic12, vPosic13, vPosic14

                                ' vPosic10 is the value finally reported. It is the joined table
                                ' 20 column 0, and no deeper level writes to it, so it stays fixed
                                ' while the levels below are searched.
                                vPosic10 = myGlobalData.vPozicIgrok20(i12, 0)
                                vPosic23 = myGlobalData.vPozicIgrok20(i12, 1)
                                vPosic27 = myGlobalData.vPozicIgrok20(i12, 3)
                                vPosic32 = myGlobalData.vPozicIgrok20(i12, 4)
                                vPosic37 = myGlobalData.vPozicIgrok20(i12, 5)

                                ' Column 1 of the joined table 20 row is screened with the same
                                ' reject test before any deeper table is scanned.
                                If Not (myGlobalData.f2.fAdvantage_loss(vPosic23)) Then

                                    ' The Case above has already matched one of the four keys, so
                                    ' exactly one of the next four branches sets nFlag to 1. The
                                    ' joined key is dropped, and the other three keep their order
                                    ' in vPosic15_1, vPosic15 and vPosic16. With keys 7, 12, 19,
                                    ' 25 and a join on 19, they become 7, 12, 25.
                                    nFlag = 0
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic11 Then
                                            vPosic15_1 = vPosic12
                                            vPosic15 = vPosic13
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If
                                    ' Each later branch is guarded by nFlag = 0. If the joined
                                    ' value occurs in two slots, only the first slot in the order
                                    ' 11, 12, 13, 14 is dropped, and the other copy stays among
                                    ' the three keys passed down.
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic12 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic13
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic13 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic12
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If

                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic14 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic12
                                            vPosic16 = vPosic13
                                            nFlag = 1
                                        End If
                                    End If

                                    If nFlag = 1 Then
                                        ' Level 3: table 27 rows join on any of the three
                                        ' remaining keys. Columns 1 and 2 (vPosic22, vPosic26) are
                                        ' kept for the link test at level 5. Columns 3 and 4
                                        ' (vPosic31, vPosic34) are kept for the overlap tests at
                                        ' levels 5 and 6.
                                        For vI13 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                            ' vPosic17 is overwritten here. The level 2 body reads
                                            ' it only in the nFlag chain above, which has already
                                            ' finished.
                                            vPosic17 = myGlobalData.vPozicIgrok27(vI13, 0)
                                            Select Case vPosic17
                                                Case vPosic15_1, vPosic15, vPosic16
                                                    vPosic20 = myGlobalData.vPozicIgrok27(vI13, 0)
                                                    vPosic22 = myGlobalData.vPozicIgrok27(vI13, 1)
                                                    vPosic26 = myGlobalData.vPozicIgrok27(vI13, 2)
                                                    vPosic31 = myGlobalData.vPozicIgrok27(vI13, 3)
                                                    vPosic34 = myGlobalData.vPozicIgrok27(vI13, 4)

                                                    If 1 = 1 Then
                                                        ' This is the same drop-one step with three keys:
                                                        ' the joined key is removed, and the other two go to
                                                        ' vPosic14_1 and vPosic16_2. Continuing the example,
                                                        ' with keys 7, 12, 25 and a table 27 row keyed 12,
                                                        ' the second branch fires and leaves vPosic14_1 = 7
                                                        ' and vPosic16_2 = 25.
                                                        nFlag2 = 0
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic15_1 Then vPosic14_1 = vPosic15 : vPosic16_2 = vPosic16 : nFlag2 = 1
                                                        End If
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic15 Then vPosic14_1 = vPosic15_1 : vPosic16_2 = vPosic16 : nFlag2 = 1
                                                        End If
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic16 Then vPosic14_1 = vPosic15_1 : vPosic16_2 = vPosic15 : nFlag2 = 1
                                                        End If

                                                        ' nFlag2 always ends as 1 here for the same reason
                                                        ' as nFlag: the Case matched one of the three keys,
                                                        ' and the branches cover all three.
                                                        If nFlag2 = 1 Then
                                                            If 1 = 1 Then
                                                                ' Level 4: table 12 rows join on either of the last
                                                                ' two keys. Columns 1 to 3 become the join keys for
                                                                ' level 5, and columns 4 and 5 are screened first.
                                                                For vI14 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                                    vPosic17 = myGlobalData.vPozicIgrok12(vI14, 0)
                                                                    Select Case vPosic17
                                                                        Case vPosic14_1, vPosic16_2
                                                                            vPosic40 = myGlobalData.vPozicIgrok12(vI14, 0)
                                                                            vPosic41 = myGlobalData.vPozicIgrok12(vI14, 1)
                                                                            vPosic42 = myGlobalData.vPozicIgrok12(vI14, 2)
                                                                            vPosic43 = myGlobalData.vPozicIgrok12(vI14, 3)
                                                                            vPosic44 = myGlobalData.vPozicIgrok12(vI14, 4)
                                                                            vPosic45 = myGlobalData.vPozicIgrok12(vI14, 5)

                                                                            If Not (myGlobalData.f2.fAdvantage_loss(vPosic44)) And Not (myGlobalData.f2.fAdvantage_loss(vPosic45)) Then
                                                                                ' The unjoined key of the pair goes into vPosic46,
                                                                                ' which must also pass the reject test. In the
                                                                                ' example, a table 12 row keyed 25 leaves vPosic46 =
                                                                                ' 7, the one table 13 key that was never used for a
                                                                                ' join.
                                                                                nFlag3 = 0
                                                                                If nFlag3 = 0 Then
                                                                                    If vPosic17 = vPosic14_1 Then vPosic46 = vPosic16_2 : nFlag3 = 1
                                                                                End If
                                                                                If nFlag3 = 0 Then
                                                                                    If vPosic17 = vPosic16_2 Then vPosic46 = vPosic14_1 : nFlag3 = 1
                                                                                End If

                                                                                If nFlag3 = 1 Then
                                                                                    If Not (myGlobalData.f2.fAdvantage_loss(vPosic46)) Then
                                                                                        ' Level 5 is a second scan of table 27 with its own
                                                                                        ' index and its own variables, vPosic50 to vPosic55.
                                                                                        ' This keeps the level 3 values vPosic22, vPosic26,
                                                                                        ' vPosic31 and vPosic34 intact for the tests below;
                                                                                        ' reusing the level 3 variables would overwrite
                                                                                        ' them.
                                                                                        For vI15 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                                            vPosic17 = myGlobalData.vPozicIgrok27(vI15, 0)
                                                                                            Select Case vPosic17
                                                                                                ' The join keys here are the table 12 columns 1 to
                                                                                                ' 3, not the keys carried from table 13.
                                                                                                Case vPosic41, vPosic42, vPosic43
                                                                                                    vPosic50 = myGlobalData.vPozicIgrok27(vI15, 0)
                                                                                                    vPosic51 = myGlobalData.vPozicIgrok27(vI15, 1)
                                                                                                    vPosic53 = myGlobalData.vPozicIgrok27(vI15, 2)
                                                                                                    vPosic54 = myGlobalData.vPozicIgrok27(vI15, 3)
                                                                                                    vPosic55 = myGlobalData.vPozicIgrok27(vI15, 4)

                                                                                                    ' The level 3 and level 5 rows of table 27 must not
                                                                                                    ' share a value in columns 3 and 4: neither vPosic54
                                                                                                    ' nor vPosic55 may equal vPosic31 or vPosic34.
                                                                                                    ' Example: 31/34 = 4, 8 with 54/55 = 8, 11 is
                                                                                                    ' rejected, because 8 appears in both rows.
                                                                                                    If Not (vPosic31 = vPosic54) And Not (vPosic31 = vPosic55) And _
                                                                                                    Not (vPosic34 = vPosic54) And Not (vPosic34 = vPosic55) Then

                                                                                                        ' Drop-one step over the three table 12 keys. The
                                                                                                        ' key joined at this level is removed, and the other
                                                                                                        ' two go to vPosic60 and vPosic62 in column order.
                                                                                                        ' Since the Case matched one of them, nFlag4 always
                                                                                                        ' ends as 1.
                                                                                                        nFlag4 = 0
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic41 Then vPosic60 = vPosic42 : vPosic62 = vPosic43 : nFlag4 = 1
                                                                                                        End If
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic42 Then vPosic60 = vPosic41 : vPosic62 = vPosic43 : nFlag4 = 1
                                                                                                        End If
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic43 Then vPosic60 = vPosic41 : vPosic62 = vPosic42 : nFlag4 = 1
                                                                                                        End If

                                                                                                        If nFlag4 = 1 Then
                                                                                                            ' Link test: one of vPosic60 or vPosic62 must equal
                                                                                                            ' column 1 or 2 of the level 3 row. The branches are
                                                                                                            ' tried in the order 60=22, 60=26, 62=22, 62=26, and
                                                                                                            ' the first hit wins. vPosic63 gets the table 12 key
                                                                                                            ' that did not link, and vPosic64 the level 3 value
                                                                                                            ' that did not link. Example: 60 = 30, 62 = 41, 22 =
                                                                                                            ' 41, 26 = 9 gives 63 = 30 and 64 = 9.
                                                                                                            nFlag5 = 0
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic60 = vPosic22 Then vPosic63 = vPosic62 : vPosic64 = vPosic26 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic60 = vPosic26 Then vPosic63 = vPosic62 : vPosic64 = vPosic22 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic62 = vPosic22 Then vPosic63 = vPosic60 : vPosic64 = vPosic26 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic62 = vPosic26 Then vPosic63 = vPosic60 : vPosic64 = vPosic22 : nFlag5 = 1
                                                                                                            End If

                                                                                                            ' Only a linked pair continues. If none of the four
                                                                                                            ' comparisons hit, nFlag5 stays 0, and the next
                                                                                                            ' level 5 row of table 27 is tried.
                                                                                                            If nFlag5 = 1 Then
                                                                                                                ' Both leftovers from the link test must pass the
                                                                                                                ' reject test before table 24 is scanned.
                                                                                                                If Not (myGlobalData.f2.fAdvantage_loss(vPosic63)) And Not (myGlobalData.f2.fAdvantage_loss(vPosic64)) Then
                                                                                                                    ' Level 6: table 24 rows join on column 1 or column
                                                                                                                    ' 2 of the level 5 row, held in vPosic51 and
                                                                                                                    ' vPosic53.
                                                                                                                    For vI17 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                        vPosic17 = myGlobalData.vPozicIgrok24(vI17, 0)
                                                                                                                        Select Case vPosic17
                                                                                                                            Case vPosic51, vPosic53
                                                                                                                                ' The table 24 columns are read out of order. Column
                                                                                                                                ' 1 and columns 4 and 5 feed the reject tests, and
                                                                                                                                ' columns 2 and 3 feed the overlap test.
                                                                                                                                vPosic23_2 = myGlobalData.vPozicIgrok24(vI17, 1)
                                                                                                                                vPosic61 = myGlobalData.vPozicIgrok24(vI17, 4)
                                                                                                                                vPosic71 = myGlobalData.vPozicIgrok24(vI17, 5)
                                                                                                                                vPosic26_7 = myGlobalData.vPozicIgrok24(vI17, 2)
                                                                                                                                vPosic36_7 = myGlobalData.vPozicIgrok24(vI17, 3)
                                                                                                                                vPosic47 = myGlobalData.vPozicIgrok24(vI17, 0)

                                                                                                                                ' Table 24 columns 2 and 3 must differ from all four
                                                                                                                                ' overlap values gathered so far, vPosic31 and
                                                                                                                                ' vPosic34 from level 3 and vPosic54 and vPosic55
                                                                                                                                ' from level 5, which is eight inequality tests.
                                                                                                                                ' Columns 1, 4 and 5 must each pass the reject test.
                                                                                                                                ' As in every And chain here, all operands are
                                                                                                                                ' evaluated.
                                                                                                                                If Not (vPosic31 = vPosic26_7) And Not (vPosic31 = vPosic36_7) And _
                                                                                                                                Not (vPosic34 = vPosic26_7) And Not (vPosic34 = vPosic36_7) And _
                                                                                                                                Not (vPosic54 = vPosic26_7) And Not (vPosic54 = vPosic36_7) And _
                                                                                                                                Not (vPosic55 = vPosic26_7) And Not (vPosic55 = vPosic36_7) And _
                                                                                                                                Not (myGlobalData.f2.fAdvantage_loss(vPosic23_2)) And Not (myGlobalData.f2.fAdvantage_loss(vPosic61)) And Not (myGlobalData.f2.fAdvantage_loss(vPosic71)) Then

                                                                                                                                    'дополнительная проверка - защита от штриха. 17.05.2009
                                                                                                                                    nFlag6 = 0
                                                                                                                                    ' Picks the unjoined one of vPosic51 and vPosic53
                                                                                                                                    ' into vPosic43_6_Q. It is the last value screened
                                                                                                                                    ' before a chain is accepted. If both hold the same
                                                                                                                                    ' value, the first branch fires and vPosic43_6_Q
                                                                                                                                    ' equals the join key.
                                                                                                                                    If nFlag6 = 0 Then 'параллельные
                                                                                                                                        If vPosic17 = vPosic51 Then vPosic43_6_Q = vPosic53 : nFlag6 = 1
                                                                                                                                    End If
                                                                                                                                    If nFlag6 = 0 Then 'параллельные
                                                                                                                                        If vPosic17 = vPosic53 Then vPosic43_6_Q = vPosic51 : nFlag6 = 1
                                                                                                                                    End If

                                                                                                                                    If nFlag6 = 1 Then
                                                                                                                                        If Not (myGlobalData.f2.fAdvantage_loss(vPosic43_6_Q)) Then
                                                                                                                                            'сюда надо поместить найденную комбинацию
                                                                                                                                            myGlobalData.vPozicIgrok = vPosic10
                                                                                                                                            ' A full chain was found. The level 2 key vPosic10
                                                                                                                                            ' has been written to myGlobalData.vPozicIgrok, and
                                                                                                                                            ' vFlag3 becomes 1. Exit Sub abandons every open
                                                                                                                                            ' loop, so no later row of any table is examined.
                                                                                                                                            ' This file only ever sets vFlag3 to 1, so when no
                                                                                                                                            ' chain qualifies it keeps whatever value it had
                                                                                                                                            ' before the call.
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next vI17
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next vI15
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next vI14
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next vI13
                                    End If
                                End If
                            ' Table 20 rows whose column 0 matches none of the four keys fall here
                            ' and are skipped with no work.
                            Case Else
                        End Select
                    Next i12
                End If
            Next i11
        End If


        ' Opponent-side search: the same six-level walk over the vPozicProtivnik* tables, with
        ' f2.fAdvantage_prize_4Z as the reject test in place of fAdvantage_loss. The joins,
        ' drop-one steps, overlap tests and link test are identical to the own-side branch. The
        ' found value still goes into myGlobalData.vPozicIgrok. Because n holds a single value, at
        ' most one of the two branches runs per call.
        If n = 1 Then
            'работаем на соперника
            For i11 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                ' Level 1 for the opponent: the keys come from table 13 columns 0 and 3 to 5, and
                ' columns 8 and 9 are screened.
                vPosic11 = myGlobalData.vPozicProtivnik13(i11, 0)
                vPosic12 = myGlobalData.vPozicProtivnik13(i11, 3)
                vPosic13 = myGlobalData.vPozicProtivnik13(i11, 4)
                vPosic14 = myGlobalData.vPozicProtivnik13(i11, 5)
                vPosic52 = myGlobalData.vPozicProtivnik13(i11, 8)
                vPosic56 = myGlobalData.vPozicProtivnik13(i11, 9)
                If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic52)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic56)) Then

                    ' Level 2 scans the opponent table 20, bounded by vNumPozicProtivnik20. A
                    ' table 13 row that failed its screen never reaches this loop.
                    For i12 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        vPosic17 = myGlobalData.vPozicProtivnik20(i12, 0)
                        Select Case vPosic17
                            Case vPosic11, vPosic12, vPosic13, vPosic14

                                ' As on the own side, vPosic10 holds the joined column 0 and is
                                ' the value reported if the chain completes.
                                vPosic10 = myGlobalData.vPozicProtivnik20(i12, 0)
                                vPosic23 = myGlobalData.vPozicProtivnik20(i12, 1)
                                vPosic27 = myGlobalData.vPozicProtivnik20(i12, 3)
                                vPosic32 = myGlobalData.vPozicProtivnik20(i12, 4)
                                vPosic37 = myGlobalData.vPozicProtivnik20(i12, 5)

                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic23)) Then

                                    ' Duplicate example: with keys 3, 3, 10, 14 and a join on 3,
                                    ' only vPosic11 is dropped. This leaves 3, 10, 14, so the
                                    ' second 3 can still join a table 27 row at level 3.
                                    nFlag = 0
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic11 Then
                                            vPosic15_1 = vPosic12
                                            vPosic15 = vPosic13
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic12 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic13
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic13 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic12
                                            vPosic16 = vPosic14
                                            nFlag = 1
                                        End If
                                    End If
                                    If nFlag = 0 Then 'параллельные
                                        If vPosic17 = vPosic14 Then
                                            vPosic15_1 = vPosic11
                                            vPosic15 = vPosic12
                                            vPosic16 = vPosic13
                                            nFlag = 1
                                        End If
                                    End If

                                    If nFlag = 1 Then
                                        ' Level 3 over the opponent table 27; the values kept from
                                        ' this row feed both the link test and the overlap tests
                                        ' further down.
                                        For vI13 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            vPosic17 = myGlobalData.vPozicProtivnik27(vI13, 0)
                                            Select Case vPosic17
                                                Case vPosic15_1, vPosic15, vPosic16
                                                    vPosic20 = myGlobalData.vPozicProtivnik27(vI13, 0)
                                                    vPosic22 = myGlobalData.vPozicProtivnik27(vI13, 1)
                                                    vPosic26 = myGlobalData.vPozicProtivnik27(vI13, 2)
                                                    vPosic31 = myGlobalData.vPozicProtivnik27(vI13, 3)
                                                    vPosic34 = myGlobalData.vPozicProtivnik27(vI13, 4)

                                                    If 1 = 1 Then
                                                        ' Example: with remaining keys 3, 10, 14 and a table
                                                        ' 27 row keyed 14, the third branch fires, giving
                                                        ' vPosic14_1 = 3 and vPosic16_2 = 10.
                                                        nFlag2 = 0
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic15_1 Then vPosic14_1 = vPosic15 : vPosic16_2 = vPosic16 : nFlag2 = 1
                                                        End If
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic15 Then vPosic14_1 = vPosic15_1 : vPosic16_2 = vPosic16 : nFlag2 = 1
                                                        End If
                                                        If nFlag2 = 0 Then 'параллельные
                                                            If vPosic17 = vPosic16 Then vPosic14_1 = vPosic15_1 : vPosic16_2 = vPosic15 : nFlag2 = 1
                                                        End If

                                                        If nFlag2 = 1 Then
                                                            If 1 = 1 Then
                                                                ' Level 4 over the opponent table 12, joined on the
                                                                ' two keys left after level 3.
                                                                For vI14 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                    vPosic17 = myGlobalData.vPozicProtivnik12(vI14, 0)
                                                                    Select Case vPosic17
                                                                        Case vPosic14_1, vPosic16_2
                                                                            vPosic40 = myGlobalData.vPozicProtivnik12(vI14, 0)
                                                                            vPosic41 = myGlobalData.vPozicProtivnik12(vI14, 1)
                                                                            vPosic42 = myGlobalData.vPozicProtivnik12(vI14, 2)
                                                                            vPosic43 = myGlobalData.vPozicProtivnik12(vI14, 3)
                                                                            vPosic44 = myGlobalData.vPozicProtivnik12(vI14, 4)
                                                                            vPosic45 = myGlobalData.vPozicProtivnik12(vI14, 5)

                                                                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic44)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic45)) Then
                                                                                ' If vPosic14_1 and vPosic16_2 are equal, the first
                                                                                ' branch fires, and vPosic46 gets that same value,
                                                                                ' which is then screened.
                                                                                nFlag3 = 0
                                                                                If nFlag3 = 0 Then
                                                                                    If vPosic17 = vPosic14_1 Then vPosic46 = vPosic16_2 : nFlag3 = 1
                                                                                End If
                                                                                If nFlag3 = 0 Then
                                                                                    If vPosic17 = vPosic16_2 Then vPosic46 = vPosic14_1 : nFlag3 = 1
                                                                                End If

                                                                                If nFlag3 = 1 Then
                                                                                    If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic46)) Then
                                                                                        ' vI15 is reset by its For on each entry, so every
                                                                                        ' qualifying table 12 row rescans the opponent table
                                                                                        ' 27 from its first row.
                                                                                        For vI15 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                            vPosic17 = myGlobalData.vPozicProtivnik27(vI15, 0)
                                                                                            Select Case vPosic17
                                                                                                Case vPosic41, vPosic42, vPosic43
                                                                                                    vPosic50 = myGlobalData.vPozicProtivnik27(vI15, 0)
                                                                                                    vPosic51 = myGlobalData.vPozicProtivnik27(vI15, 1)
                                                                                                    vPosic53 = myGlobalData.vPozicProtivnik27(vI15, 2)
                                                                                                    vPosic54 = myGlobalData.vPozicProtivnik27(vI15, 3)
                                                                                                    vPosic55 = myGlobalData.vPozicProtivnik27(vI15, 4)

                                                                                                    ' Same overlap rule as the own side: the two table
                                                                                                    ' 27 rows may not share a value between columns 3
                                                                                                    ' and 4.
                                                                                                    If Not (vPosic31 = vPosic54) And Not (vPosic31 = vPosic55) And _
                                                                                                    Not (vPosic34 = vPosic54) And Not (vPosic34 = vPosic55) Then

                                                                                                        nFlag4 = 0
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic41 Then vPosic60 = vPosic42 : vPosic62 = vPosic43 : nFlag4 = 1
                                                                                                        End If
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic42 Then vPosic60 = vPosic41 : vPosic62 = vPosic43 : nFlag4 = 1
                                                                                                        End If
                                                                                                        If nFlag4 = 0 Then
                                                                                                            If vPosic17 = vPosic43 Then vPosic60 = vPosic41 : vPosic62 = vPosic42 : nFlag4 = 1
                                                                                                        End If

                                                                                                        If nFlag4 = 1 Then
                                                                                                            ' Link test example using the second branch: 60 = 5,
                                                                                                            ' 62 = 6, 22 = 2, 26 = 5. The test 60=22 fails and
                                                                                                            ' 60=26 hits, so 63 = 6 and 64 = 2, and the last two
                                                                                                            ' tests are skipped.
                                                                                                            nFlag5 = 0
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic60 = vPosic22 Then vPosic63 = vPosic62 : vPosic64 = vPosic26 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic60 = vPosic26 Then vPosic63 = vPosic62 : vPosic64 = vPosic22 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic62 = vPosic22 Then vPosic63 = vPosic60 : vPosic64 = vPosic26 : nFlag5 = 1
                                                                                                            End If
                                                                                                            If nFlag5 = 0 Then
                                                                                                                If vPosic62 = vPosic26 Then vPosic63 = vPosic60 : vPosic64 = vPosic22 : nFlag5 = 1
                                                                                                            End If

                                                                                                            If nFlag5 = 1 Then
                                                                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic63)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic64)) Then
                                                                                                                    ' Level 6 over the opponent table 24. If
                                                                                                                    ' vNumPozicProtivnik24 is 0, this loop runs zero
                                                                                                                    ' times, and no opponent chain can be reported.
                                                                                                                    For vI17 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                        vPosic17 = myGlobalData.vPozicProtivnik24(vI17, 0)
                                                                                                                        Select Case vPosic17
                                                                                                                            Case vPosic51, vPosic53
                                                                                                                                vPosic23_2 = myGlobalData.vPozicProtivnik24(vI17, 1)
                                                                                                                                vPosic61 = myGlobalData.vPozicProtivnik24(vI17, 4)
                                                                                                                                vPosic71 = myGlobalData.vPozicProtivnik24(vI17, 5)
                                                                                                                                vPosic26_7 = myGlobalData.vPozicProtivnik24(vI17, 2)
                                                                                                                                vPosic36_7 = myGlobalData.vPozicProtivnik24(vI17, 3)
                                                                                                                                vPosic47 = myGlobalData.vPozicProtivnik24(vI17, 0)

                                                                                                                                ' Eight overlap tests against table 24 columns 2 and
                                                                                                                                ' 3, plus three reject tests on columns 1, 4 and 5,
                                                                                                                                ' all evaluated in full.
                                                                                                                                If Not (vPosic31 = vPosic26_7) And Not (vPosic31 = vPosic36_7) And _
                                                                                                                                Not (vPosic34 = vPosic26_7) And Not (vPosic34 = vPosic36_7) And _
                                                                                                                                Not (vPosic54 = vPosic26_7) And Not (vPosic54 = vPosic36_7) And _
                                                                                                                                Not (vPosic55 = vPosic26_7) And Not (vPosic55 = vPosic36_7) And _
                                                                                                                                Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic23_2)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic61)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic71)) Then

                                                                                                                                    'дополнительная проверка - защита от штриха. 17.05.2009
                                                                                                                                    nFlag6 = 0
                                                                                                                                    ' The unjoined one of vPosic51 and vPosic53 goes
                                                                                                                                    ' into vPosic43_6_Q for the final screen.
                                                                                                                                    If nFlag6 = 0 Then 'параллельные
                                                                                                                                        If vPosic17 = vPosic51 Then vPosic43_6_Q = vPosic53 : nFlag6 = 1
                                                                                                                                    End If
                                                                                                                                    If nFlag6 = 0 Then 'параллельные
                                                                                                                                        If vPosic17 = vPosic53 Then vPosic43_6_Q = vPosic51 : nFlag6 = 1
                                                                                                                                    End If

                                                                                                                                    If nFlag6 = 1 Then
                                                                                                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPosic43_6_Q)) Then
                                                                                                                                            'сюда надо поместить найденную комбинацию
                                                                                                                                            myGlobalData.vPozicIgrok = vPosic10
                                                                                                                                            ' Same output as the own side: vPozicIgrok gets
                                                                                                                                            ' vPosic10 and vFlag3 becomes 1, and the remaining
                                                                                                                                            ' search is abandoned at once.
                                                                                                                                            vFlag3 = 1
                                                                                                                                            Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next vI17
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next vI15
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next vI14
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next vI13
                                    End If
                                End If
                            ' Opponent table 20 rows that match none of the four keys are skipped
                            ' here.
                            Case Else
                        End Select
                    Next i12
                End If
            Next i11

        End If

    End Sub


    ''' <summary>
    ''' The result is a side effect: on success it writes the chosen value to
    ''' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at once. When myGlobalData.Igrok is
    ''' anything but "+", or when no row qualifies, both outputs keep their previous values. The
    ''' first qualifying row of table 37 wins.
    ''' </summary>
    Private Sub fProtection_Mass37_Type1_Mass33()
        Dim i36 As Integer
        Dim i33 As Integer
        Dim vPosic31 As Integer
        Dim vPosic36 As Integer
        Dim vPosic33 As Integer

        Dim vI31 As Integer
        ' vFlag is 0 when the candidate is accepted, and 1 while a non-empty table 30 has not yet
        ' shown the candidate.
        Dim vFlag As Integer

        'проводим защиту на 3333333 если карты передают

        If myGlobalData.Igrok = "+" Then
            ' работаем на колоду оппонента в защите

            For i36 = 0 To myGlobalData.vNumPozicProtivnik37 - 1
                ' Each table 37 row gives a candidate in column 0 and a selector in column 1. Only
                ' rows whose selector is 1 go further; all others drop out of the Select Case,
                ' which has no Case Else.
                vPosic31 = myGlobalData.vPozicProtivnik37(i36, 0)
                vPosic36 = myGlobalData.vPozicProtivnik37(i36, 1)

                Select Case vPosic36
                    Case 1
                        ' The candidate must get True from f2.fCourseIsResolved, called with 2 as
                        ' its second argument, and False from f2.fCheck_DangerousCagesAtDagger.
                        ' And evaluates both calls.
                        If myGlobalData.f2.fCourseIsResolved(vPosic31, 2) And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPosic31)) Then
                            ' Table 33 is one-dimensional, and the candidate is used only if it
                            ' appears there. If it appears more than once, each copy repeats the
                            ' same table 30 check with the same result.
                            For i33 = 0 To myGlobalData.vNumPozicProtivnik33 - 1
                                vPosic33 = myGlobalData.vPozicProtivnik33(i33)
                                Select Case vPosic33
                                    Case vPosic31 'проверка достижимости валета
                                        ' Table 30 filters only when it has rows. An empty table
                                        ' 30 leaves vFlag at 0 and accepts the candidate at once;
                                        ' otherwise the candidate must appear in column 0 of table
                                        ' 30.
                                        vFlag = 0

                                        If myGlobalData.vNumPozicProtivnik30 > 0 Then
                                            vFlag = 1
                                            For vI31 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                                                ' vPosic33 is reused as the scan value here. This
                                                ' does not disturb the table 33 loop, because i33
                                                ' drives that loop and vPosic33 is reloaded at its
                                                ' top. Exit For stops at the first table 30 row
                                                ' equal to the candidate.
                                                vPosic33 = myGlobalData.vPozicProtivnik30(vI31, 0)
                                                If vPosic33 = vPosic31 Then vFlag = 0 : Exit For
                                            Next vI31
                                        End If
                                        ' Example: candidate 9 with table 30 column 0 = 4, 9 sets
                                        ' vFlag to 1, then back to 0 at the second row, so 9 is
                                        ' reported. With 4, 6 instead, vFlag stays 1, and the scan
                                        ' of table 33 and then table 37 goes on.
                                        If vFlag = 0 Then
                                            myGlobalData.vPozicIgrok = vPosic31
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                End Select
                            Next i33
                        End If
                End Select
            Next i36
        End If


    End Sub

End Class

Partial Public Class myPriv1

    ''' <summary>
    ''' Qualifies a candidate cell from table 24 through a chain of pattern rows: a 15 row anchored
    ''' on the cell, and a second 15 row anchored on an end of the first. After that come a 27 row
    ''' anchored on the second 15 row, and a 27 row and a 12 row both anchored on vzIg_1. Each link
    ''' must share a cell, and every leftover cell must pass fAdvantage_loss = False. The first
    ''' complete chain in table order wins.
    ''' </summary>
    Private Sub f3_Advantage_prize_20()
        ' Each vFound flag is set to 0 just before its block of alternative tests and to 1 by the
        ' first test in that block that matches. Later tests in the block check the flag first, so
        ' at most one alternative, the earliest in written order, fills the temps for a given set
        ' of rows.
        Dim vFound1 As Integer
        Dim vFound2 As Integer
        Dim vFound3 As Integer
        Dim vFound4 As Integer
        ' vzIg_1, vzIg_2 and vzIg_3 take cols 1, 4 and 5 of the current 24 row. All three must
        ' pass the fNotToLoseAdvantage test. vzIg_1 is also the key that the second 27 scan and
        ' the 12 scan match against col 0.
        Dim vzIg_1 As Integer
        Dim vzIg_2 As Integer
        Dim vzIg_3 As Integer
        ' vtemp1_0 and vtemp2_0 take cols 2 and 3 of the 24 row. vtemp1_0 is also the second
        ' argument of each fNotToLoseAdvantage call. Both are values that col 3 of the first 15
        ' row and cols 3, 4 of the second 27 row must avoid.
        Dim vtemp1_0 As Integer
        Dim vtemp2_0 As Integer
        Dim vPozicIgrok24_0 As Integer
        Dim vKey As Integer
        Dim vPozicIgrok15_0 As Integer
        Dim vPozicIgrok15_1 As Integer
        Dim vPozicIgrok15_2 As Integer
        Dim vPozicIgrok15_6 As Integer
        Dim vPozicIgrok15_7 As Integer
        Dim vtemp3_0 As Integer
        Dim vPozicIgrok15n_0 As Integer
        Dim vPozicIgrok15n_1 As Integer
        Dim vPozicIgrok15n_2 As Integer
        Dim vPozicIgrok15n_6 As Integer
        Dim vPozicIgrok15n_7 As Integer
        Dim vtemp3_1 As Integer
        ' The later temps hold chain cells that no earlier test has covered. vtemp4_0 is the free
        ' end of the first 15 row, vtemp5_0 and vtemp5_1 come from the 27n to 15n link, vtemp6_0
        ' to vtemp6_2 from the 12 to 27 link, and vtemp7_0 and vtemp7_1 from the 12 to 15n link.
        ' Each must give fAdvantage_loss = False.
        Dim vtemp4_0 As Integer
        Dim vPozicIgrok27_0 As Integer
        Dim vPozicIgrok27_1 As Integer
        Dim vPozicIgrok27_2 As Integer
        Dim vPozicIgrok27_3 As Integer
        Dim vPozicIgrok27_4 As Integer
        Dim vPozicIgrok27n_0 As Integer
        Dim vPozicIgrok27n_1 As Integer
        Dim vPozicIgrok27n_2 As Integer
        Dim vPozicIgrok27n_3 As Integer
        Dim vPozicIgrok27n_4 As Integer
        Dim vtemp5_0 As Integer
        Dim vtemp5_1 As Integer
        Dim vPozicIgrok12_0 As Integer
        Dim vPozicIgrok12_1 As Integer
        Dim vPozicIgrok12_2 As Integer
        Dim vPozicIgrok12_3 As Integer
        Dim vPozicIgrok12_4 As Integer
        Dim vPozicIgrok12_5 As Integer
        Dim vtemp6_0 As Integer
        Dim vtemp6_1 As Integer
        Dim vtemp6_2 As Integer
        Dim vtemp7_0 As Integer
        Dim vtemp7_1 As Integer
        ' Rows of table 24 are tried in index order, so row order sets priority. A count of 0
        ' makes the range 0 To -1, and the loop runs no times. When no chain completes, the sub
        ' ends without writing vPozicIgrok or vFlag3, so both keep whatever they held before the
        ' call.
        For v24 = 0 To vNumPozicIgrok24 - 1
            vzIg_1 = vPozicIgrok24(v24, 1)
            vzIg_2 = vPozicIgrok24(v24, 4)
            vzIg_3 = vPozicIgrok24(v24, 5)
            vtemp1_0 = vPozicIgrok24(v24, 2)
            vtemp2_0 = vPozicIgrok24(v24, 3)
            ' Col 0 is the candidate cell itself. It is the key that the first 15 scan matches
            ' and, on success, the move written to vPozicIgrok.
            vPozicIgrok24_0 = vPozicIgrok24(v24, 0)
            ' VB And and Or evaluate every operand. All five f2 calls run for every row, including
            ' fCheck_DangerousCagesAtDagger when Igrok is "0", even though its result is then
            ' ignored. AndAlso/OrElse would skip later calls. The three zIg cells are all tested
            ' against col 2 of the row, never col 3.
            If f2.fCourseIsResolved(vPozicIgrok24_0, 2) And (Igrok = "0" Or (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozicIgrok24_0) = False)) And f2.fNotToLoseAdvantage(vzIg_1, vtemp1_0, -1, 1) And f2.fNotToLoseAdvantage(vzIg_2, vtemp1_0, -1, 1) And f2.fNotToLoseAdvantage(vzIg_3, vtemp1_0, -1, 1) Then
                ' Table 15 is scanned in full for each qualifying 24 row. Several 15 rows may
                ' share col 0 with the candidate, and each is tried in turn until one completes
                ' the chain. If Igrok is neither "0" nor "+", the test above is False for every
                ' row, and this scan is never reached.
                For v15_0 = 0 To vNumPozicIgrok15 - 1
                    vKey = vPozicIgrok15(v15_0, 0)
                    If vKey = vPozicIgrok24_0 Then
                        vPozicIgrok15_0 = vPozicIgrok15(v15_0, 0)
                        vPozicIgrok15_1 = vPozicIgrok15(v15_0, 1)
                        vPozicIgrok15_2 = vPozicIgrok15(v15_0, 2)
                        ' Cols 1 and 2 are the two ends of the first 15 row. One of them must
                        ' anchor the second 15 row, and the other is tested later as vtemp4_0.
                        vPozicIgrok15_6 = vPozicIgrok15(v15_0, 6)
                        vPozicIgrok15_7 = vPozicIgrok15(v15_0, 7)
                        vtemp3_0 = vPozicIgrok15(v15_0, 3)
                        ' Col 3 of the first 15 row must differ from both col 2 and col 3 of the
                        ' 24 row, and its cols 6, 7 must not lose advantage.
                        If vtemp3_0 <> vtemp1_0 And vtemp3_0 <> vtemp2_0 And f2.fAdvantage_loss(vPozicIgrok15_6) = False And f2.fAdvantage_loss(vPozicIgrok15_7) = False Then
                            ' The second 15 scan also covers table 15 in full, keyed on either end
                            ' of the first 15 row. If the first 15 row is reached again here, its
                            ' col 3 equals vtemp3_0, and the inequality test below rejects it, so
                            ' a row never pairs with itself.
                            For v15_1 = 0 To vNumPozicIgrok15 - 1
                                vKey = vPozicIgrok15(v15_1, 0)
                                If vKey = vPozicIgrok15_1 OrElse vKey = vPozicIgrok15_2 Then
                                    ' vPozicIgrok15n_0 equals vKey at this point, which is the end
                                    ' of the first 15 row that was matched. It is copied so that
                                    ' the 27 stage can still use it after vKey is reused.
                                    vPozicIgrok15n_0 = vPozicIgrok15(v15_1, 0)
                                    vPozicIgrok15n_1 = vPozicIgrok15(v15_1, 1)
                                    vPozicIgrok15n_2 = vPozicIgrok15(v15_1, 2)
                                    vPozicIgrok15n_6 = vPozicIgrok15(v15_1, 6)
                                    vPozicIgrok15n_7 = vPozicIgrok15(v15_1, 7)
                                    vtemp3_1 = vPozicIgrok15(v15_1, 3)
                                    ' The two 15 rows must carry different col 3 values. A row
                                    ' with the same value is skipped even when the anchors
                                    ' connect.
                                    If vtemp3_0 <> vtemp3_1 Then
                                        ' vKey still holds col 0 of the second 15 row, so this
                                        ' block finds which end of the first 15 row it matched and
                                        ' keeps the other end in vtemp4_0. Example: first 15 row
                                        ' cols 1, 2 = 30, 41, and the second row is keyed 41. The
                                        ' first test misses and the second hits, so vtemp4_0 = 30.
                                        ' If both ends equal vKey, col 1 wins.
                                        vFound1 = 0
                                        If vFound1 = 0 Then
                                            If vKey = vPozicIgrok15_1 Then
                                                vtemp4_0 = vPozicIgrok15_2
                                                vFound1 = 1
                                            End If
                                        End If
                                        If vFound1 = 0 Then
                                            If vKey = vPozicIgrok15_2 Then
                                                vtemp4_0 = vPozicIgrok15_1
                                                vFound1 = 1
                                            End If
                                        End If
                                        ' The second 15 row passed the key test on one of these
                                        ' two ends, so one of the two tests above always matches,
                                        ' and vFound1 is 1 here.
                                        If vFound1 = 1 Then
                                            If f2.fAdvantage_loss(vtemp4_0) = False Then
                                                ' vKey is overwritten from here on. The v15_1 key
                                                ' test has already been used, and the next pass of
                                                ' that loop reads vKey again. Several 27 rows may be
                                                ' keyed on the shared end held in vPozicIgrok15n_0,
                                                ' and each is tried in order.
                                                For v27_0 = 0 To vNumPozicIgrok27 - 1
                                                    vKey = vPozicIgrok27(v27_0, 0)
                                                    If vKey = vPozicIgrok15n_0 Then
                                                        vPozicIgrok27_0 = vPozicIgrok27(v27_0, 0)
                                                        vPozicIgrok27_1 = vPozicIgrok27(v27_0, 1)
                                                        vPozicIgrok27_2 = vPozicIgrok27(v27_0, 2)
                                                        vPozicIgrok27_3 = vPozicIgrok27(v27_0, 3)
                                                        vPozicIgrok27_4 = vPozicIgrok27(v27_0, 4)
                                                        ' Cols 3 and 4 of the first 27 row must both differ
                                                        ' from col 3 of the second 15 row. Its cols 1 and 2
                                                        ' are kept for the shared-cell test against the 12
                                                        ' row.
                                                        If vtemp3_1 <> vPozicIgrok27_3 And vtemp3_1 <> vPozicIgrok27_4 Then
                                                            ' The second 27 scan runs in full for every first 27
                                                            ' row that passes. The first 27 row can match here
                                                            ' again only when vzIg_1 equals its key. Its cols 3
                                                            ' and 4 then equal vPozicIgrok27_3 and
                                                            ' vPozicIgrok27_4, so the test below rejects it.
                                                            For v27_1 = 0 To vNumPozicIgrok27 - 1
                                                                vKey = vPozicIgrok27(v27_1, 0)
                                                                ' Anchored on vzIg_1, col 1 of the 24 row, and not
                                                                ' on any cell of the 15 chain.
                                                                If vKey = vzIg_1 Then
                                                                    vPozicIgrok27n_0 = vPozicIgrok27(v27_1, 0)
                                                                    vPozicIgrok27n_1 = vPozicIgrok27(v27_1, 1)
                                                                    vPozicIgrok27n_2 = vPozicIgrok27(v27_1, 2)
                                                                    vPozicIgrok27n_3 = vPozicIgrok27(v27_1, 3)
                                                                    vPozicIgrok27n_4 = vPozicIgrok27(v27_1, 4)
                                                                    ' The second 27 row's cols 3 and 4 must each avoid
                                                                    ' both cols 2, 3 of the 24 row, both cols 3, 4 of
                                                                    ' the first 27 row, and col 3 of the second 15 row.
                                                                    If vPozicIgrok27n_3 <> vtemp1_0 And vPozicIgrok27n_3 <> vtemp2_0 And vPozicIgrok27n_4 <> vtemp1_0 And vPozicIgrok27n_4 <> vtemp2_0 And vPozicIgrok27n_3 <> vPozicIgrok27_3 And vPozicIgrok27n_3 <> vPozicIgrok27_4 And vPozicIgrok27n_4 <> vPozicIgrok27_3 And vPozicIgrok27n_4 <> vPozicIgrok27_4 And vtemp3_1 <> vPozicIgrok27n_3 And vtemp3_1 <> vPozicIgrok27n_4 Then
                                                                        ' Links the second 27 row to the second 15 row
                                                                        ' through a shared cell: one of 27n cols 1, 2 must
                                                                        ' equal one of 15n cols 6, 7. The pairs are tried as
                                                                        ' (1,6), (1,7), (2,6), (2,7). vtemp5_0 is the other
                                                                        ' 27n end and vtemp5_1 the other 15n end. Example:
                                                                        ' 27n = 40, 52 and 15n cols 6, 7 = 52, 61. The third
                                                                        ' test hits, giving vtemp5_0 = 40, vtemp5_1 = 61.
                                                                        vFound2 = 0
                                                                        If vFound2 = 0 Then
                                                                            If vPozicIgrok27n_1 = vPozicIgrok15n_6 Then
                                                                                vtemp5_0 = vPozicIgrok27n_2
                                                                                vtemp5_1 = vPozicIgrok15n_7
                                                                                vFound2 = 1
                                                                            End If
                                                                        End If
                                                                        If vFound2 = 0 Then
                                                                            If vPozicIgrok27n_1 = vPozicIgrok15n_7 Then
                                                                                vtemp5_0 = vPozicIgrok27n_2
                                                                                vtemp5_1 = vPozicIgrok15n_6
                                                                                vFound2 = 1
                                                                            End If
                                                                        End If
                                                                        If vFound2 = 0 Then
                                                                            If vPozicIgrok27n_2 = vPozicIgrok15n_6 Then
                                                                                vtemp5_0 = vPozicIgrok27n_1
                                                                                vtemp5_1 = vPozicIgrok15n_7
                                                                                vFound2 = 1
                                                                            End If
                                                                        End If
                                                                        If vFound2 = 0 Then
                                                                            If vPozicIgrok27n_2 = vPozicIgrok15n_7 Then
                                                                                vtemp5_0 = vPozicIgrok27n_1
                                                                                vtemp5_1 = vPozicIgrok15n_6
                                                                                vFound2 = 1
                                                                            End If
                                                                        End If
                                                                        If vFound2 = 1 Then
                                                                            ' Both free ends from the 27n to 15n link must give
                                                                            ' fAdvantage_loss = False. And evaluates both calls
                                                                            ' even when the first one returns True.
                                                                            If f2.fAdvantage_loss(vtemp5_0) = False And f2.fAdvantage_loss(vtemp5_1) = False Then
                                                                                ' Table 12 is scanned in full for each accepted 27n
                                                                                ' row. Cols 1 to 3 of a 12 row are the cells tied to
                                                                                ' the first 27 row and to the second 15 row. Cols 4
                                                                                ' and 5 are tested but never linked.
                                                                                For v12_0 = 0 To vNumPozicIgrok12 - 1
                                                                                    vKey = vPozicIgrok12(v12_0, 0)
                                                                                    ' Also anchored on vzIg_1, so it connects to the
                                                                                    ' chain only through the shared-cell tests below.
                                                                                    If vKey = vzIg_1 Then
                                                                                        vPozicIgrok12_0 = vPozicIgrok12(v12_0, 0)
                                                                                        vPozicIgrok12_1 = vPozicIgrok12(v12_0, 1)
                                                                                        vPozicIgrok12_2 = vPozicIgrok12(v12_0, 2)
                                                                                        vPozicIgrok12_3 = vPozicIgrok12(v12_0, 3)
                                                                                        vPozicIgrok12_4 = vPozicIgrok12(v12_0, 4)
                                                                                        vPozicIgrok12_5 = vPozicIgrok12(v12_0, 5)
                                                                                        ' Cols 4 and 5 are screened first. The six
                                                                                        ' shared-cell tests below run only for 12 rows whose
                                                                                        ' cols 4 and 5 both give fAdvantage_loss = False.
                                                                                        If f2.fAdvantage_loss(vPozicIgrok12_4) = False And f2.fAdvantage_loss(vPozicIgrok12_5) = False Then
                                                                                            ' Finds which of the 12 row's cols 1..3 is shared
                                                                                            ' with col 1 or col 2 of the first 27 row. The first
                                                                                            ' hit in the order shown wins. vtemp6_0 and vtemp6_1
                                                                                            ' get the other two 12 cells, and vtemp6_2 gets the
                                                                                            ' unshared 27 end. Example: 12 cols 1..3 = 12, 30,
                                                                                            ' 45 and 27 cols 1, 2 = 7, 30. The fourth test hits,
                                                                                            ' giving vtemp6_0 = 12, vtemp6_1 = 45, vtemp6_2 = 7.
                                                                                            ' With no shared cell the row is skipped.
                                                                                            vFound3 = 0
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_1 = vPozicIgrok27_1 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_2
                                                                                                    vtemp6_1 = vPozicIgrok12_3
                                                                                                    vtemp6_2 = vPozicIgrok27_2
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_1 = vPozicIgrok27_2 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_2
                                                                                                    vtemp6_1 = vPozicIgrok12_3
                                                                                                    vtemp6_2 = vPozicIgrok27_1
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_2 = vPozicIgrok27_1 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_1
                                                                                                    vtemp6_1 = vPozicIgrok12_3
                                                                                                    vtemp6_2 = vPozicIgrok27_2
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_2 = vPozicIgrok27_2 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_1
                                                                                                    vtemp6_1 = vPozicIgrok12_3
                                                                                                    vtemp6_2 = vPozicIgrok27_1
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_3 = vPozicIgrok27_1 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_2
                                                                                                    vtemp6_1 = vPozicIgrok12_1
                                                                                                    vtemp6_2 = vPozicIgrok27_2
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFound3 = 0 Then
                                                                                                If vPozicIgrok12_3 = vPozicIgrok27_2 Then
                                                                                                    vtemp6_0 = vPozicIgrok12_2
                                                                                                    vtemp6_1 = vPozicIgrok12_1
                                                                                                    vtemp6_2 = vPozicIgrok27_1
                                                                                                    vFound3 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' Once a shared cell is found, only the unshared end
                                                                                            ' of the first 27 row is tested here. The two
                                                                                            ' leftover 12 cells go on to the 15n link below.
                                                                                            If vFound3 = 1 Then
                                                                                                If f2.fAdvantage_loss(vtemp6_2) = False Then
                                                                                                    ' One of the two leftover 12 cells must also be an
                                                                                                    ' end of the second 15 row, either col 1 or col 2.
                                                                                                    ' vtemp7_0 is the leftover that is not shared, and
                                                                                                    ' vtemp7_1 is the 15n end that is not shared.
                                                                                                    ' vtemp6_0 is tried before vtemp6_1, and col 1
                                                                                                    ' before col 2.
                                                                                                    vFound4 = 0
                                                                                                    ' Continuing the earlier example, vtemp6_0 = 12 and
                                                                                                    ' vtemp6_1 = 45, with 15n cols 1, 2 = 45, 58. The
                                                                                                    ' first two tests miss and the third hits, giving
                                                                                                    ' vtemp7_0 = 12 and vtemp7_1 = 58.
                                                                                                    If vFound4 = 0 Then
                                                                                                        If vtemp6_0 = vPozicIgrok15n_1 Then
                                                                                                            vtemp7_0 = vtemp6_1
                                                                                                            vtemp7_1 = vPozicIgrok15n_2
                                                                                                            vFound4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFound4 = 0 Then
                                                                                                        If vtemp6_0 = vPozicIgrok15n_2 Then
                                                                                                            vtemp7_0 = vtemp6_1
                                                                                                            vtemp7_1 = vPozicIgrok15n_1
                                                                                                            vFound4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFound4 = 0 Then
                                                                                                        If vtemp6_1 = vPozicIgrok15n_1 Then
                                                                                                            vtemp7_0 = vtemp6_0
                                                                                                            vtemp7_1 = vPozicIgrok15n_2
                                                                                                            vFound4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFound4 = 0 Then
                                                                                                        If vtemp6_1 = vPozicIgrok15n_2 Then
                                                                                                            vtemp7_0 = vtemp6_0
                                                                                                            vtemp7_1 = vPozicIgrok15n_1
                                                                                                            vFound4 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' If no leftover 12 cell matches a 15n end, or
                                                                                                    ' either remaining cell fails, this 12 row is
                                                                                                    ' dropped and the scan moves on to the next 12 row.
                                                                                                    If vFound4 = 1 Then
                                                                                                        If f2.fAdvantage_loss(vtemp7_0) = False And f2.fAdvantage_loss(vtemp7_1) = False Then
                                                                                                            ' The move is always the 24 row's anchor; the chain
                                                                                                            ' cells only qualify it. Exit Sub stops the search,
                                                                                                            ' so a later row can never replace this choice.
                                                                                                            vPozicIgrok = vPozicIgrok24_0
                                                                                                            ' In this sub, vFlag3 is set to 1 only on this path,
                                                                                                            ' so it changes only when vPozicIgrok is also
                                                                                                            ' written.
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next v12_0
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next v27_1
                                                        End If
                                                    End If
                                                Next v27_0
                                            End If
                                        End If
                                    End If
                                End If
                            Next v15_1
                        End If
                    End If
                Next v15_0
            End If 'Igrok=0 igrok=+
        Next v24
    End Sub

    ''' <summary>
    ''' Only rows of table 37 with col 1 = 0 are candidates. The first one that has a 20 row passing
    ''' fNotToLoseAdvantage is chosen.
    ''' </summary>
    Private Sub fProtection_37Mass_4ZIgrok()
        ' vCounter starts at 0 on every call, so no count carries over between calls. An empty
        ' table leaves it at 0, and the search below is skipped.
        Dim vCounter As Integer = 0
        Dim vPozicProtivnik37_1 As Integer
        ' Example: with 8 rows, 6 of which have col 1 = 0, vCounter ends at 6 and the search runs.
        ' With 5 such rows, it ends at 5 and the sub returns without touching vPozicIgrok or
        ' vFlag3.
        For v37 = 0 To vNumPozicProtivnik37 - 1
            vPozicProtivnik37_1 = vPozicProtivnik37(v37, 1)
            If vPozicProtivnik37_1 = 0 Then
                vCounter = vCounter + 1
            End If
        Next v37
        ' The threshold applies to the whole table, so the counting pass must finish before any
        ' cell is tried. With fewer than six rows whose col 1 is 0, nothing is chosen.
        If vCounter >= 6 Then
            Dim vPozicProtivnik37_0 As Integer
            ' The second pass tries the same rows in the same order, so the first qualifying 37
            ' row by index is chosen. Rows whose col 1 is not 0 are skipped here, as they were in
            ' the count.
            For v37 = 0 To vNumPozicProtivnik37 - 1
                vPozicProtivnik37_1 = vPozicProtivnik37(v37, 1)
                If vPozicProtivnik37_1 = 0 Then
                    vPozicProtivnik37_0 = vPozicProtivnik37(v37, 0)
                    Dim vPozicIgrok20_0 As Integer
                    Dim vPozicIgrok20_1 As Integer
                    ' All 20 rows keyed on the 37 cell are tried. The first whose col 1 passes
                    ' wins. If none passes, the scan goes on to the next 37 row with col 1 = 0.
                    For v20 = 0 To vNumPozicIgrok20 - 1
                        vPozicIgrok20_0 = vPozicIgrok20(v20, 0)
                        If vPozicIgrok20_0 = vPozicProtivnik37_0 Then
                            vPozicIgrok20_1 = vPozicIgrok20(v20, 1)
                            ' The advantage test is made on col 1 of the 20 row, but the move
                            ' stored is the 37 row's own col 0 cell. The arguments -1, -1, 0
                            ' differ from the -1, 1 form used by the prize routines.
                            If f2.fNotToLoseAdvantage(vPozicIgrok20_1, -1, -1, 0) = True Then
                                vPozicIgrok = vPozicProtivnik37_0
                                ' The cell stored in vPozicIgrok is also col 0 of the matching 20
                                ' row, since the two were compared equal above.
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next v20
                End If
            Next v37
        End If
    End Sub

    ''' <summary>
    ''' Same search shape as f3_Advantage_prize_20, with these differences. "+" also needs col 6 of
    ''' the 24 row and col 8 of the first 15 row to be 0. The second 15 row's cols 6, 7 are tested
    ''' too. There is a single 27 stage, anchored on an end of the second 15 row, and no 12 stage.
    ''' No Protivnik mark may be counted within radius 1 of the candidate.
    ''' </summary>
    Private Sub f3_Advantage_prize_19()
        ' vFound1 and vFound2 follow the same pattern as in f3_Advantage_prize_20. Each is reset
        ' to 0, then set by the first of two ordered tests that matches.
        Dim vFound1 As Integer
        Dim vFound2 As Integer
        Dim vzIg_1 As Integer
        Dim vzIg_2 As Integer
        Dim vzIg_3 As Integer
        Dim vtemp1_0 As Integer
        Dim vtemp2_0 As Integer
        Dim vPozicIgrok24_0 As Integer
        Dim vPozicIgrok24_6 As Integer
        Dim vKey As Integer
        Dim vPozicIgrok15_0 As Integer
        Dim vPozicIgrok15_1 As Integer
        Dim vPozicIgrok15_2 As Integer
        Dim vPozicIgrok15_6 As Integer
        Dim vPozicIgrok15_7 As Integer
        Dim vPozicIgrok15_8 As Integer
        Dim vtemp3_0 As Integer
        Dim vPozicIgrok15n_0 As Integer
        Dim vPozicIgrok15n_1 As Integer
        Dim vPozicIgrok15n_2 As Integer
        Dim vPozicIgrok15n_6 As Integer
        Dim vPozicIgrok15n_7 As Integer
        Dim vtemp3_1 As Integer
        Dim vtemp4_0 As Integer
        Dim vPozicIgrok27_0 As Integer
        Dim vPozicIgrok27_1 As Integer
        Dim vPozicIgrok27_2 As Integer
        Dim vPozicIgrok27_3 As Integer
        Dim vPozicIgrok27_4 As Integer
        Dim vtemp5_0 As Integer
        ' Rows of table 24 are tried in order, and the first complete chain ends the sub. If no
        ' chain completes, vPozicIgrok and vFlag3 are left as they were. An empty table gives no
        ' iterations.
        For v24 = 0 To vNumPozicIgrok24 - 1
            vzIg_1 = vPozicIgrok24(v24, 1)
            vzIg_2 = vPozicIgrok24(v24, 4)
            vzIg_3 = vPozicIgrok24(v24, 5)
            vtemp1_0 = vPozicIgrok24(v24, 2)
            vtemp2_0 = vPozicIgrok24(v24, 3)
            vPozicIgrok24_0 = vPozicIgrok24(v24, 0)
            vPozicIgrok24_6 = vPozicIgrok24(v24, 6)
            ' Col 6 of the 24 row restricts only "+"; for "0" it is ignored. All operands are
            ' evaluated, as in f3_Advantage_prize_20.
            If f2.fCourseIsResolved(vPozicIgrok24_0, 2) And (Igrok = "0" Or (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPozicIgrok24_0) = False And vPozicIgrok24_6 = 0)) And f2.fNotToLoseAdvantage(vzIg_1, vtemp1_0, -1, 1) And f2.fNotToLoseAdvantage(vzIg_2, vtemp1_0, -1, 1) And f2.fNotToLoseAdvantage(vzIg_3, vtemp1_0, -1, 1) Then
                ' As in f3_Advantage_prize_20, col 3 of the first 15 row is kept in vtemp3_0 and
                ' its ends in vPozicIgrok15_1 and vPozicIgrok15_2. Col 8 is also read, for the "+"
                ' test below.
                For v15_0 = 0 To vNumPozicIgrok15 - 1
                    vKey = vPozicIgrok15(v15_0, 0)
                    If vKey = vPozicIgrok24_0 Then
                        vPozicIgrok15_0 = vPozicIgrok15(v15_0, 0)
                        vPozicIgrok15_1 = vPozicIgrok15(v15_0, 1)
                        vPozicIgrok15_2 = vPozicIgrok15(v15_0, 2)
                        vPozicIgrok15_6 = vPozicIgrok15(v15_0, 6)
                        vPozicIgrok15_7 = vPozicIgrok15(v15_0, 7)
                        vtemp3_0 = vPozicIgrok15(v15_0, 3)
                        vPozicIgrok15_8 = vPozicIgrok15(v15_0, 8)
                        ' Col 8 of the first 15 row must be 0 only when Igrok is "+".
                        If vtemp3_0 <> vtemp1_0 And vtemp3_0 <> vtemp2_0 And f2.fAdvantage_loss(vPozicIgrok15_6) = False And f2.fAdvantage_loss(vPozicIgrok15_7) = False And (Igrok = "0" Or (Igrok = "+" And vPozicIgrok15_8 = 0)) Then
                            ' The second 15 row must be keyed on an end of the first 15 row. The
                            ' first row cannot pair with itself, because its col 3 would equal
                            ' vtemp3_0 and fail the test below.
                            For v15_1 = 0 To vNumPozicIgrok15 - 1
                                vKey = vPozicIgrok15(v15_1, 0)
                                If vKey = vPozicIgrok15_1 OrElse vKey = vPozicIgrok15_2 Then
                                    vPozicIgrok15n_0 = vPozicIgrok15(v15_1, 0)
                                    vPozicIgrok15n_1 = vPozicIgrok15(v15_1, 1)
                                    vPozicIgrok15n_2 = vPozicIgrok15(v15_1, 2)
                                    vPozicIgrok15n_6 = vPozicIgrok15(v15_1, 6)
                                    vPozicIgrok15n_7 = vPozicIgrok15(v15_1, 7)
                                    vtemp3_1 = vPozicIgrok15(v15_1, 3)
                                    If vtemp3_0 <> vtemp3_1 And f2.fAdvantage_loss(vPozicIgrok15n_6) = False And f2.fAdvantage_loss(vPozicIgrok15n_7) = False Then
                                        ' Example: first 15 row cols 1, 2 = 14, 23, and the second
                                        ' row is keyed 14. The first test hits, so vtemp4_0 = 23,
                                        ' the end that is not shared, and it must then give
                                        ' fAdvantage_loss = False.
                                        vFound1 = 0
                                        If vFound1 = 0 Then
                                            If vKey = vPozicIgrok15_1 Then
                                                vtemp4_0 = vPozicIgrok15_2
                                                vFound1 = 1
                                            End If
                                        End If
                                        If vFound1 = 0 Then
                                            If vKey = vPozicIgrok15_2 Then
                                                vtemp4_0 = vPozicIgrok15_1
                                                vFound1 = 1
                                            End If
                                        End If
                                        If vFound1 = 1 Then
                                            If f2.fAdvantage_loss(vtemp4_0) = False Then
                                                ' Table 27 is scanned in full for each accepted
                                                ' second 15 row. Several rows may be keyed on its
                                                ' ends, and each is tried in order until one
                                                ' completes the chain.
                                                For v27_0 = 0 To vNumPozicIgrok27 - 1
                                                    vKey = vPozicIgrok27(v27_0, 0)
                                                    ' Unlike f3_Advantage_prize_20, the 27 row may
                                                    ' anchor on either end of the second 15 row, not on
                                                    ' its col 0.
                                                    If vKey = vPozicIgrok15n_1 OrElse vKey = vPozicIgrok15n_2 Then
                                                        vPozicIgrok27_0 = vPozicIgrok27(v27_0, 0)
                                                        vPozicIgrok27_1 = vPozicIgrok27(v27_0, 1)
                                                        vPozicIgrok27_2 = vPozicIgrok27(v27_0, 2)
                                                        vPozicIgrok27_3 = vPozicIgrok27(v27_0, 3)
                                                        vPozicIgrok27_4 = vPozicIgrok27(v27_0, 4)
                                                        ' Cols 3 and 4 of the 27 row must both differ from
                                                        ' col 3 of the second 15 row. The 27 row's cols 1
                                                        ' and 2 are tested with fAdvantage_loss below
                                                        ' instead of being linked to another row.
                                                        If vtemp3_1 <> vPozicIgrok27_3 And vtemp3_1 <> vPozicIgrok27_4 Then
                                                            ' vKey still holds col 0 of the 27 row, so this
                                                            ' block finds which end of the second 15 row it
                                                            ' matched and keeps the other end in vtemp5_0.
                                                            ' Example: second 15 row cols 1, 2 = 18, 26, with a
                                                            ' 27 row keyed 26, gives vtemp5_0 = 18. The key test
                                                            ' already matched one end, so vFound2 is 1 after the
                                                            ' block.
                                                            vFound2 = 0
                                                            If vFound2 = 0 Then
                                                                If vKey = vPozicIgrok15n_1 Then
                                                                    vtemp5_0 = vPozicIgrok15n_2
                                                                    vFound2 = 1
                                                                End If
                                                            End If
                                                            If vFound2 = 0 Then
                                                                If vKey = vPozicIgrok15n_2 Then
                                                                    vtemp5_0 = vPozicIgrok15n_1
                                                                    vFound2 = 1
                                                                End If
                                                            End If
                                                            If vFound2 = 1 Then
                                                                ' Every call here runs even after an earlier one
                                                                ' fails. A nonzero Protivnik count in radius 1
                                                                ' around the candidate rejects the whole chain.
                                                                If f2.fAdvantage_loss(vtemp5_0) = False And f2.fAdvantage_loss(vPozicIgrok27_1) = False And f2.fAdvantage_loss(vPozicIgrok27_2) = False And f2.fCountSymbolsInRadius(vPozicIgrok24_0, 1, Protivnik) = 0 Then
                                                                    ' As in f3_Advantage_prize_20, the move is the 24
                                                                    ' row's anchor, and Exit Sub keeps the first
                                                                    ' complete chain in table order.
                                                                    vPozicIgrok = vPozicIgrok24_0
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next v27_0
                                            End If
                                        End If
                                    End If
                                End If
                            Next v15_1
                        End If
                    End If
                Next v15_0
            End If 'Igrok=0 igrok=+
        Next v24
    End Sub

    ''' <summary>
    ''' Acts only for n = 2 with Igrok "0", or n = 1 with Igrok "+"; any other pairing returns with
    ''' no move and vFlag3 unchanged. The two branches mirror each other with the sides swapped. The
    ''' move is col 1 of the matching 20 row, never the 50 cell itself.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger_Zero4Z(ByVal n As Integer)
        ' The three locals are shared by both branches. Only one branch can run for a given n, so
        ' no value passes from one branch to the other.
        Dim vPozicProtivnik50_0 As Integer
        Dim vPozicProtivnik20_0 As Integer
        Dim vPozicProtivnik20_1 As Integer
        If n = 2 Then
            If Igrok = "0" Then
                ' 50 cells are tried in table order, and for each one every 20 row keyed on it.
                ' The first pair that passes the check ends the sub. An empty 50 or 20 table gives
                ' no move.
                For v50 = 0 To vNumPozicProtivnik50 - 1
                    vPozicProtivnik50_0 = vPozicProtivnik50(v50)
                    For v20 = 0 To vNumPozicIgrok20 - 1
                        vPozicProtivnik20_0 = vPozicIgrok20(v20, 0)
                        ' The check below takes the 50 cell, not a value from the 20 row, so each
                        ' matching 20 row of one 50 cell is tested with the same argument.
                        If vPozicProtivnik20_0 = vPozicProtivnik50_0 Then
                            vPozicProtivnik20_1 = vPozicIgrok20(v20, 1)
                            ' When this check fails, later 20 rows for the same 50 cell are still
                            ' tried before moving on.
                            If f2.fCheck_3(vPozicProtivnik50_0) = False Then
                                vPozicIgrok = vPozicProtivnik20_1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next v20
                Next v50
            End If 'Igrok="0"
        End If
        ' This test is separate from the n = 2 test, but n can equal only one of them, so at most
        ' one branch runs per call.
        If n = 1 Then
            If Igrok = "+" Then
                For v50 = 0 To vNumPozicIgrok50 - 1
                    ' vPozicProtivnik50_0 and vPozicProtivnik20_0/1 hold Igrok50 and Protivnik20
                    ' values in this branch; the names do not follow the side.
                    vPozicProtivnik50_0 = vPozicIgrok50(v50)
                    For v20 = 0 To vNumPozicProtivnik20 - 1
                        vPozicProtivnik20_0 = vPozicProtivnik20(v20, 0)
                        If vPozicProtivnik20_0 = vPozicProtivnik50_0 Then
                            vPozicProtivnik20_1 = vPozicProtivnik20(v20, 1)
                            ' As in the n = 2 branch, the argument depends only on the 50 cell,
                            ' and the move taken is col 1 of the Protivnik20 row.
                            If f2.fCheck_3Igrok(vPozicProtivnik50_0) = False Then
                                vPozicIgrok = vPozicProtivnik20_1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next v20
                Next v50
            End If 'Igrok="+"
        End If
    End Sub

    ''' <summary>
    ''' A 41 row holds two cells, and each must have a 20 row anchored on it whose col 1 passes the
    ''' test. n = 2 uses Protivnik41 with Igrok20 and fAdvantage_loss. n = 1 uses Igrok41 with
    ''' Protivnik20 and requires fAdvantage_prize_4Z to be False. Any other n does nothing.
    ''' </summary>
    Private Sub fCombo60(ByVal n As Integer)
        ' The 41 locals hold the two cells of the current 41 row. The 20 locals are reused for the
        ' 20 rows of both cells. The n = 1 branch fills them from the Igrok41 and Protivnik20
        ' tables despite the names.
        Dim vPozicProtivnik41_0 As Integer
        Dim vPozicProtivnik41_1 As Integer
        Dim vPozicIgrok20_0 As Integer
        Dim vPozicIgrok20_1 As Integer
        If n = 2 Then
            ' 41 rows are tried in table order. For each, a 20 row on the first cell must pass
            ' before the second cell's 20 rows are searched. Example: 41 row = 15, 22, with 20
            ' rows (15, 8) and (22, 9). If fAdvantage_loss gives False for 8 and for 9, the move
            ' is 9.
            For v41 = 0 To vNumPozicProtivnik41 - 1
                vPozicProtivnik41_0 = vPozicProtivnik41(v41, 0)
                vPozicProtivnik41_1 = vPozicProtivnik41(v41, 1)
                If True Then
                    For v20_0 = 0 To vNumPozicIgrok20 - 1
                        vPozicIgrok20_0 = vPozicIgrok20(v20_0, 0)
                        If vPozicIgrok20_0 = vPozicProtivnik41_0 Then
                            vPozicIgrok20_1 = vPozicIgrok20(v20_0, 1)
                            ' Col 1 of the first cell's 20 row is only tested here. It is never
                            ' stored as the move.
                            If f2.fAdvantage_loss(vPozicIgrok20_1) = False Then
                                ' The inner scan overwrites vPozicIgrok20_0 and vPozicIgrok20_1.
                                ' This does not disturb the outer v20_0 loop, which reads both
                                ' again at the top of its next pass. If several 20 rows on the
                                ' first cell pass, the inner scan is repeated for each.
                                For v20_1 = 0 To vNumPozicIgrok20 - 1
                                    vPozicIgrok20_0 = vPozicIgrok20(v20_1, 0)
                                    If vPozicIgrok20_0 = vPozicProtivnik41_1 Then
                                        vPozicIgrok20_1 = vPozicIgrok20(v20_1, 1)
                                        If True Then
                                            If f2.fAdvantage_loss(vPozicIgrok20_1) = False Then
                                                ' The move is col 1 of the second cell's 20 row, so
                                                ' the result always comes from the second cell of
                                                ' the 41 row.
                                                vPozicIgrok = vPozicIgrok20_1
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Next v20_1
                            End If
                        End If
                    Next v20_0
                End If
            Next v41
        End If

        ' n = 1 mirrors n = 2, using Igrok41 rows and Protivnik20 rows. n cannot equal both 1 and
        ' 2, so at most one branch runs.
        If n = 1 Then
            For v41 = 0 To vNumPozicIgrok41 - 1
                vPozicProtivnik41_0 = vPozicIgrok41(v41, 0)
                vPozicProtivnik41_1 = vPozicIgrok41(v41, 1)
                If True Then
                    For v20_0 = 0 To vNumPozicProtivnik20 - 1
                        vPozicIgrok20_0 = vPozicProtivnik20(v20_0, 0)
                        If vPozicIgrok20_0 = vPozicProtivnik41_0 Then
                            vPozicIgrok20_1 = vPozicProtivnik20(v20_0, 1)
                            ' Uses a different test from the n = 2 branch. The row is accepted
                            ' when fAdvantage_prize_4Z is False, not when fAdvantage_loss is
                            ' False.
                            If f2.fAdvantage_prize_4Z(vPozicIgrok20_1) = False Then
                                For v20_1 = 0 To vNumPozicProtivnik20 - 1
                                    vPozicIgrok20_0 = vPozicProtivnik20(v20_1, 0)
                                    If vPozicIgrok20_0 = vPozicProtivnik41_1 Then
                                        vPozicIgrok20_1 = vPozicProtivnik20(v20_1, 1)
                                        If True Then
                                            ' The second cell's 20 row gets the same
                                            ' fAdvantage_prize_4Z = False test, and its col 1
                                            ' becomes the move. The first cell's col 1 only gates
                                            ' the search.
                                            If f2.fAdvantage_prize_4Z(vPozicIgrok20_1) = False Then
                                                vPozicIgrok = vPozicIgrok20_1
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Next v20_1
                            End If
                        End If
                    Next v20_0
                End If
            Next v41
        End If
    End Sub
End Class

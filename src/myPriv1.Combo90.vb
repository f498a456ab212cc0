Partial Public Class myPriv1
    ''' <summary>
    ''' Searches for a chain of four linked table rows. On the first chain that passes every test,
    ''' it writes the first row's column 0 into vPozicIgrok, sets vFlag3 to 1 and returns at once. n
    ''' = 2 walks the Igrok tables with the f2.fAdvantage_loss tests. n = 1 walks the Protivnik
    ''' tables with the f2.fAdvantage_prize_4Z tests. Any other n, or no chain found, leaves
    ''' vPozicIgrok and vFlag3 as they were.
    ''' </summary>
    Private Sub fCombo90(ByVal n As Integer)
        ' This half runs only when Igrok is "0". With any other symbol, n = 2 does nothing.
        If n = 2 Then
            If Igrok = "0" Then
                ' Step one treats each of the first vNumPozicIgrok15 rows of vPozicIgrok15 as a
                ' candidate start. A count of 0 skips the whole search.
                For n15Igrok As Integer = 0 To vNumPozicIgrok15 - 1
                    ' Column 0 is the key that the later loops join on. Columns 1 and 2 hold two
                    ' linked keys. Column 3 is a value that later steps compare for inequality.
                    ' Columns 6 and 7 are fed to the loss test.
                    Dim vPomeg15 As Integer = vPozicIgrok15(n15Igrok, 0)
                    Dim vPomegciv1_15 As Integer = vPozicIgrok15(n15Igrok, 1)
                    Dim vPomegciv2_15 As Integer = vPozicIgrok15(n15Igrok, 2)
                    Dim vPomegciv1_15kvadrat As Integer = vPozicIgrok15(n15Igrok, 6)
                    Dim vPomegciv2_15kvadrat As Integer = vPozicIgrok15(n15Igrok, 7)
                    Dim vPomeg15_teniv_klnk_dopol As Integer = vPozicIgrok15(n15Igrok, 3)
                    ' The start row is dropped when f2.fAdvantage_loss is true for column 6 or
                    ' column 7. VB's And does not short-circuit, so both calls always run.
                    If Not f2.fAdvantage_loss(vPomegciv1_15kvadrat) And Not f2.fAdvantage_loss(vPomegciv2_15kvadrat) Then

                        If True Then
                            ' Step two scans vPozicIgrok24 for rows whose column 0 equals the
                            ' start row's key. Each match is tried in turn until a full chain is
                            ' found.
                            For n24Igrok As Integer = 0 To vNumPozicIgrok24 - 1
                                Dim vPomeg24 As Integer = vPozicIgrok24(n24Igrok, 0)
                                ' A Select Case with a variable Case acts as a plain equality test
                                ' against the start key here.
                                Select Case vPomeg24
                                    Case vPomeg15
                                        ' Columns 2 and 3 of this row form a pair that step four
                                        ' compares against. Columns 4 and 5 are tested with
                                        ' f2.fAdvantage_loss_2 rather than f2.fAdvantage_loss.
                                        Dim vPomegciv1_24 As Integer = vPozicIgrok24(n24Igrok, 1)
                                        Dim vPomegciv1_24kvadrat As Integer = vPozicIgrok24(n24Igrok, 4)
                                        Dim vPomegciv2_24kvadrat As Integer = vPozicIgrok24(n24Igrok, 5)
                                        Dim vPomegciv2_24 As Integer = vPozicIgrok24(n24Igrok, 2)
                                        Dim vPomegciv3_24 As Integer = vPozicIgrok24(n24Igrok, 3)
                                        Dim vPomeg24_teniv_klnk_dopol As Integer = vPozicIgrok24(n24Igrok, 0)
                                        ' The row passes only if the start row's column 3 matches
                                        ' neither value of this row's pair and columns 1, 4 and 5
                                        ' all pass their tests. Example: a start column 3 of 12
                                        ' with a pair of (12, 30) fails here.
                                        If vPomeg15_teniv_klnk_dopol <> vPomegciv2_24 And vPomeg15_teniv_klnk_dopol <> vPomegciv3_24 And Not f2.fAdvantage_loss(vPomegciv1_24) And Not f2.fAdvantage_loss_2(vPomegciv1_24kvadrat) And Not f2.fAdvantage_loss_2(vPomegciv2_24kvadrat) Then
                                            If True Then
                                                If True Then
                                                    ' Step three rescans vPozicIgrok15 for rows keyed by
                                                    ' one of the start row's two linked keys in columns
                                                    ' 1 and 2. It reuses the row count from step one.
                                                    For n15Igrok2 As Integer = 0 To vNumPozicIgrok15 - 1
                                                        Dim vPomeg15_2 As Integer = vPozicIgrok15(n15Igrok2, 0)
                                                        Select Case vPomeg15_2
                                                            ' The start row itself can match here if its own key
                                                            ' appears among its linked keys.
                                                            Case vPomegciv1_15, vPomegciv2_15
                                                                Dim vPomegciv1_15_2 As Integer = vPozicIgrok15(n15Igrok2, 1)
                                                                Dim vPomegciv2_15_2 As Integer = vPozicIgrok15(n15Igrok2, 2)
                                                                Dim vPomeg15_2_teniv_klnk_dopol As Integer = vPozicIgrok15(n15Igrok2, 3)
                                                                Dim vPomegciv1_15_2kvadrat As Integer = vPozicIgrok15(n15Igrok2, 6)
                                                                Dim vPomegciv2_15_2kvadrat As Integer = vPozicIgrok15(n15Igrok2, 7)
                                                                Dim vPomeg15_2_teniv_klnk_dopol2 As Integer = vPozicIgrok15(n15Igrok2, 3)
                                                                ' The third row's column 3 must differ from both
                                                                ' values of the step-two pair and from the start
                                                                ' row's column 3. Its columns 6 and 7 must also pass
                                                                ' the loss test.
                                                                If vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv2_24 And vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv3_24 And vPomeg15_2_teniv_klnk_dopol2 <> vPomeg15_teniv_klnk_dopol And Not f2.fAdvantage_loss(vPomegciv1_15_2kvadrat) And Not f2.fAdvantage_loss(vPomegciv2_15_2kvadrat) Then
                                                                    Dim vPomeg15_2_2 As Integer
                                                                    ' tFlag makes the two tests below exclusive. If
                                                                    ' columns 1 and 2 of the start row are equal, the
                                                                    ' first test wins and the chosen key is that same
                                                                    ' value.
                                                                    Dim tFlag As Integer = 0
                                                                    If tFlag = 0 Then
                                                                        ' This picks the start row's other linked key: a
                                                                        ' match on column 1 yields column 2, and a match on
                                                                        ' column 2 yields column 1. Example: start columns
                                                                        ' (40, 41) and a third row keyed 41 give 40.
                                                                        If vPomeg15_2 = vPomegciv1_15 Then
                                                                            vPomeg15_2_2 = vPomegciv2_15
                                                                            tFlag = 1
                                                                        End If
                                                                    End If
                                                                    If tFlag = 0 Then
                                                                        If vPomeg15_2 = vPomegciv2_15 Then
                                                                            vPomeg15_2_2 = vPomegciv1_15
                                                                            tFlag = 1
                                                                        End If
                                                                    End If
                                                                    ' The Select Case above already matched one of the
                                                                    ' two keys, so tFlag is always 1 at this point.
                                                                    If tFlag = 1 Then
                                                                        ' The other linked key must pass f2.fAdvantage_loss
                                                                        ' as well. Both neighbours of the start are
                                                                        ' therefore checked before step four.
                                                                        If Not f2.fAdvantage_loss(vPomeg15_2_2) Then
                                                                            ' Step four scans vPozicIgrok24 for rows keyed by
                                                                            ' the third row's column 2 or its column 3.
                                                                            For n24Igrok3 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                                Dim vPomeg24_3 As Integer = vPozicIgrok24(n24Igrok3, 0)
                                                                                Select Case vPomeg24_3
                                                                                    Case vPomegciv2_15_2, vPomeg15_2_teniv_klnk_dopol
                                                                                        Dim vPomegciv1_24_3 As Integer = vPozicIgrok24(n24Igrok3, 1)
                                                                                        Dim vPomegciv1_24kvadrat_3 As Integer = vPozicIgrok24(n24Igrok3, 4)
                                                                                        Dim vPomegciv2_24kvadrat_3 As Integer = vPozicIgrok24(n24Igrok3, 5)
                                                                                        Dim vPomegciv2_24_3 As Integer = vPozicIgrok24(n24Igrok3, 2)
                                                                                        Dim vPomegciv3_24_3 As Integer = vPozicIgrok24(n24Igrok3, 3)
                                                                                        Dim vPomeg24_3_teniv_klnk_dopol As Integer = vPozicIgrok24(n24Igrok3, 0)
                                                                                        ' VB's And binds tighter than Or, so this is true
                                                                                        ' when this row's pair equals the step-two pair in
                                                                                        ' the same or swapped order. Such rows fall into the
                                                                                        ' empty Then branch and are skipped. Example: a
                                                                                        ' step-two pair of (7, 9) rejects (9, 7) but accepts
                                                                                        ' (7, 8).
                                                                                        If vPomegciv2_24_3 = vPomegciv2_24 And vPomegciv3_24_3 = vPomegciv3_24 Or vPomegciv3_24_3 = vPomegciv2_24 And vPomegciv2_24_3 = vPomegciv3_24 Then
                                                                                        Else
                                                                                            ' This has the same shape as step two's test, but it
                                                                                            ' uses the third row's column 3. Columns 4 and 5
                                                                                            ' here go through f2.fAdvantage_loss, not the _2
                                                                                            ' variant.
                                                                                            If vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv2_24_3 And vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv3_24_3 And Not f2.fAdvantage_loss(vPomegciv1_24_3) And Not f2.fAdvantage_loss(vPomegciv1_24kvadrat_3) And Not f2.fAdvantage_loss(vPomegciv2_24kvadrat_3) Then
                                                                                                Dim vPomeg24_3_2 As Integer
                                                                                                ' As in step three, tFlag2 makes the two tests
                                                                                                ' exclusive and decides which of the third row's
                                                                                                ' keys counts as the other one.
                                                                                                Dim tFlag2 As Integer = 0
                                                                                                If tFlag2 = 0 Then
                                                                                                    ' A match on the third row's column 2 yields its
                                                                                                    ' column 3, and a match on column 3 yields column 2.
                                                                                                    ' The Case match guarantees that tFlag2 reaches 1.
                                                                                                    If vPomeg24_3 = vPomegciv2_15_2 Then
                                                                                                        vPomeg24_3_2 = vPomeg15_2_teniv_klnk_dopol
                                                                                                        tFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If tFlag2 = 0 Then
                                                                                                    If vPomeg24_3 = vPomeg15_2_teniv_klnk_dopol Then
                                                                                                        vPomeg24_3_2 = vPomegciv2_15_2
                                                                                                        tFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If tFlag2 = 1 Then
                                                                                                    ' When that other key also passes the loss test, the
                                                                                                    ' whole four-row chain is accepted.
                                                                                                    If Not f2.fAdvantage_loss(vPomeg24_3_2) Then
                                                                                                        ' The answer is the start row's key, not any later
                                                                                                        ' row's. Exit Sub ends all four loops, so the first
                                                                                                        ' chain in row order wins and the n = 1 half is
                                                                                                        ' never reached.
                                                                                                        vPozicIgrok = vPomeg15
                                                                                                        vFlag3 = 1
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next 'n24Igrok3
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next 'n15Igrok2
                                                End If
                                            End If
                                        End If
                                End Select
                            Next 'n24Igrok
                        End If
                    End If
                Next 'n15Igrok
            End If
        End If


        ' This mirrors the block above over the Protivnik tables and runs only when Protivnik is
        ' "0". Every test uses f2.fAdvantage_prize_4Z or its _2 variant where the other half uses
        ' the loss tests.
        If n = 1 Then
            If Protivnik = "0" Then
                ' Step one here takes its starts from the first vNumPozicProtivnik15 rows of
                ' vPozicProtivnik15, which has the same column layout as the Igrok table.
                For n15Protivnik As Integer = 0 To vNumPozicProtivnik15 - 1
                    Dim vPomeg15 As Integer = vPozicProtivnik15(n15Protivnik, 0)
                    Dim vPomegciv1_15 As Integer = vPozicProtivnik15(n15Protivnik, 1)
                    Dim vPomegciv2_15 As Integer = vPozicProtivnik15(n15Protivnik, 2)
                    Dim vPomegciv1_15kvadrat As Integer = vPozicProtivnik15(n15Protivnik, 6)
                    Dim vPomegciv2_15kvadrat As Integer = vPozicProtivnik15(n15Protivnik, 7)
                    Dim vPomeg15_teniv_klnk_dopol As Integer = vPozicProtivnik15(n15Protivnik, 3)
                    ' A start row survives only if neither column 6 nor column 7 makes
                    ' f2.fAdvantage_prize_4Z true.
                    If Not f2.fAdvantage_prize_4Z(vPomegciv1_15kvadrat) And Not f2.fAdvantage_prize_4Z(vPomegciv2_15kvadrat) Then

                        If True Then
                            ' Step two joins vPozicProtivnik24 rows to the start row on column 0.
                            For n24Protivnik As Integer = 0 To vNumPozicProtivnik24 - 1
                                Dim vPomeg24 As Integer = vPozicProtivnik24(n24Protivnik, 0)
                                Select Case vPomeg24
                                    Case vPomeg15
                                        Dim vPomegciv1_24 As Integer = vPozicProtivnik24(n24Protivnik, 1)
                                        Dim vPomegciv1_24kvadrat As Integer = vPozicProtivnik24(n24Protivnik, 4)
                                        Dim vPomegciv2_24kvadrat As Integer = vPozicProtivnik24(n24Protivnik, 5)
                                        Dim vPomegciv2_24 As Integer = vPozicProtivnik24(n24Protivnik, 2)
                                        Dim vPomegciv3_24 As Integer = vPozicProtivnik24(n24Protivnik, 3)
                                        Dim vPomeg24_teniv_klnk_dopol As Integer = vPozicProtivnik24(n24Protivnik, 0)
                                        ' This is the same rule as step two above: column 3 of the
                                        ' start must avoid this row's pair, and columns 1, 4 and 5
                                        ' must all fail their prize tests.
                                        If vPomeg15_teniv_klnk_dopol <> vPomegciv2_24 And vPomeg15_teniv_klnk_dopol <> vPomegciv3_24 And Not f2.fAdvantage_prize_4Z(vPomegciv1_24) And Not f2.fAdvantage_prize_4Z_2(vPomegciv1_24kvadrat) And Not f2.fAdvantage_prize_4Z_2(vPomegciv2_24kvadrat) Then
                                            If True Then
                                                If True Then
                                                    ' Step three looks for rows keyed by either of the
                                                    ' start row's linked keys.
                                                    For n15Protivnik2 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                        Dim vPomeg15_2 As Integer = vPozicProtivnik15(n15Protivnik2, 0)
                                                        Select Case vPomeg15_2
                                                            Case vPomegciv1_15, vPomegciv2_15
                                                                Dim vPomegciv1_15_2 As Integer = vPozicProtivnik15(n15Protivnik2, 1)
                                                                Dim vPomegciv2_15_2 As Integer = vPozicProtivnik15(n15Protivnik2, 2)
                                                                Dim vPomeg15_2_teniv_klnk_dopol As Integer = vPozicProtivnik15(n15Protivnik2, 3)
                                                                Dim vPomegciv1_15_2kvadrat As Integer = vPozicProtivnik15(n15Protivnik2, 6)
                                                                Dim vPomegciv2_15_2kvadrat As Integer = vPozicProtivnik15(n15Protivnik2, 7)
                                                                Dim vPomeg15_2_teniv_klnk_dopol2 As Integer = vPozicProtivnik15(n15Protivnik2, 3)
                                                                ' The third row's column 3 must differ from the
                                                                ' step-two pair and from the start row's column 3.
                                                                If vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv2_24 And vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv3_24 And vPomeg15_2_teniv_klnk_dopol2 <> vPomeg15_teniv_klnk_dopol And Not f2.fAdvantage_prize_4Z(vPomegciv1_15_2kvadrat) And Not f2.fAdvantage_prize_4Z(vPomegciv2_15_2kvadrat) Then
                                                                    Dim vPomeg15_2_2 As Integer
                                                                    Dim tFlag As Integer = 0
                                                                    If tFlag = 0 Then
                                                                        ' As before, the start row's other linked key is
                                                                        ' chosen here, and tFlag always ends at 1.
                                                                        If vPomeg15_2 = vPomegciv1_15 Then
                                                                            vPomeg15_2_2 = vPomegciv2_15
                                                                            tFlag = 1
                                                                        End If
                                                                    End If
                                                                    If tFlag = 0 Then
                                                                        If vPomeg15_2 = vPomegciv2_15 Then
                                                                            vPomeg15_2_2 = vPomegciv1_15
                                                                            tFlag = 1
                                                                        End If
                                                                    End If
                                                                    If tFlag = 1 Then
                                                                        ' The remaining neighbour of the start must also
                                                                        ' fail f2.fAdvantage_prize_4Z.
                                                                        If Not f2.fAdvantage_prize_4Z(vPomeg15_2_2) Then
                                                                            ' Step four looks for rows keyed by the third row's
                                                                            ' column 2 or column 3.
                                                                            For n24Protivnik3 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                Dim vPomeg24_3 As Integer = vPozicProtivnik24(n24Protivnik3, 0)
                                                                                Select Case vPomeg24_3
                                                                                    Case vPomegciv2_15_2, vPomeg15_2_teniv_klnk_dopol
                                                                                        Dim vPomegciv1_24_3 As Integer = vPozicProtivnik24(n24Protivnik3, 1)
                                                                                        Dim vPomegciv1_24kvadrat_3 As Integer = vPozicProtivnik24(n24Protivnik3, 4)
                                                                                        Dim vPomegciv2_24kvadrat_3 As Integer = vPozicProtivnik24(n24Protivnik3, 5)
                                                                                        Dim vPomegciv2_24_3 As Integer = vPozicProtivnik24(n24Protivnik3, 2)
                                                                                        Dim vPomegciv3_24_3 As Integer = vPozicProtivnik24(n24Protivnik3, 3)
                                                                                        Dim vPomeg24_3_teniv_klnk_dopol As Integer = vPozicProtivnik24(n24Protivnik3, 0)
                                                                                        ' A row whose pair equals the step-two pair in
                                                                                        ' either order is skipped.
                                                                                        If vPomegciv2_24_3 = vPomegciv2_24 And vPomegciv3_24_3 = vPomegciv3_24 Or vPomegciv3_24_3 = vPomegciv2_24 And vPomegciv2_24_3 = vPomegciv3_24 Then
                                                                                        Else
                                                                                            ' As in the other half, columns 4 and 5 at this step
                                                                                            ' use f2.fAdvantage_prize_4Z, not the _2 variant.
                                                                                            If vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv2_24_3 And vPomeg15_2_teniv_klnk_dopol2 <> vPomegciv3_24_3 And Not f2.fAdvantage_prize_4Z(vPomegciv1_24_3) And Not f2.fAdvantage_prize_4Z(vPomegciv1_24kvadrat_3) And Not f2.fAdvantage_prize_4Z(vPomegciv2_24kvadrat_3) Then
                                                                                                Dim vPomeg24_3_2 As Integer
                                                                                                Dim tFlag2 As Integer = 0
                                                                                                If tFlag2 = 0 Then
                                                                                                    ' The third row's other key is chosen from its
                                                                                                    ' columns 2 and 3 in the same way as in the Igrok
                                                                                                    ' half.
                                                                                                    If vPomeg24_3 = vPomegciv2_15_2 Then
                                                                                                        vPomeg24_3_2 = vPomeg15_2_teniv_klnk_dopol
                                                                                                        tFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If tFlag2 = 0 Then
                                                                                                    If vPomeg24_3 = vPomeg15_2_teniv_klnk_dopol Then
                                                                                                        vPomeg24_3_2 = vPomegciv2_15_2
                                                                                                        tFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If tFlag2 = 1 Then
                                                                                                    If Not f2.fAdvantage_prize_4Z(vPomeg24_3_2) Then
                                                                                                        ' The result still goes to vPozicIgrok, so the
                                                                                                        ' chosen Protivnik start key becomes the position
                                                                                                        ' for Igrok.
                                                                                                        vPozicIgrok = vPomeg15
                                                                                                        vFlag3 = 1
                                                                                                        Exit Sub
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next 'n24Protivnik3
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next 'n15Protivnik2
                                                End If
                                            End If
                                        End If
                                End Select
                            Next 'n24Protivnik
                        End If
                    End If
                Next 'n15Protivnik
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses one point out of column 0 of the first vNumPozicProtivnik30 rows of
    ''' vPozicProtivnik30, using neighbourhood counts from f2.fCountSymbolsInRadius. The choice is
    ''' stored in vPozicIgrok with vFlag3 = 1. If no point qualifies, both fields keep their old
    ''' values.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_4()
        Dim tPosic As Integer
        Dim vCountCell7777 As Integer
        Dim vCountCell2 As Integer
        Dim vEmptyCount As Integer
        Dim vDotCount As Integer
        Dim vEmptyDotCount As Integer
        Dim n4Point As Integer

        ' -1 marks that nothing has been chosen yet, and the final test relies on no real point
        ' being -1.
        tPosic = -1
        ' Acceptance needs at least 3 Igrok symbols, so a start of 0 is below every accepted score
        ' and the first qualifying point always becomes the choice.
        Dim n4Max As Integer = 0

        For i15Alpha_3 As Integer = 0 To vNumPozicProtivnik30 - 1
            n4Point = vPozicProtivnik30(i15Alpha_3, 0)

            vCountCell7777 = f2.fCountSymbolsInRadius(n4Point, 4, Protivnik) 'нужно избавиться от одного символа путём прямого взятия
            vCountCell2 = f2.fCountSymbolsInRadius(n4Point, 3, Igrok) 'нужно побить такое число символов
            ' Both "." and "B" are counted within radius 1 and summed as free neighbours.
            vDotCount = f2.fCountSymbolsInRadius(n4Point, 1, ".")
            vEmptyCount = f2.fCountSymbolsInRadius(n4Point, 1, "B")
            vEmptyDotCount = vDotCount + vEmptyCount

            ' A point qualifies with at most 4 Protivnik symbols within radius 4, at least 3 Igrok
            ' symbols within radius 3 and at least 4 free neighbours. Example: counts of 4, 3 and
            ' 4 pass, while 5, 6 and 8 fail on the first test.
            If vCountCell7777 <= 4 And vCountCell2 >= 3 And vEmptyDotCount >= 4 Then
                ' And binds tighter than Or. With Igrok "+", the point must not be flagged by
                ' f2.fCheck_DangerousCagesAtDagger. With Igrok "0", there is no such check. Any
                ' other Igrok rejects every point.
                If Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(n4Point) Or Igrok = "0" Then
                    ' The <= comparison lets a later point with an equal count replace an earlier
                    ' one. Example: qualifying points with Igrok counts 3, 5 and 5 end with the
                    ' third point chosen.
                    If n4Max <= vCountCell2 Then
                        tPosic = n4Point
                        n4Max = vCountCell2  'максимальное число протиков
                    End If
                End If
            End If
        Next

        If tPosic <> -1 Then
            vPozicIgrok = tPosic
            vFlag3 = 1
        Else

        End If
    End Sub

    ''' <summary>
    ''' Uses the same selection loop as above with different rules. A point needs at least 4
    ''' Protivnik symbols within radius 4 instead of at most 4. It also needs at least 3 Igrok
    ''' symbols within radius 3 and at least 2 "B" cells counted by f2.fCountSymbolsInRadius2 within
    ''' radius 5.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_5()
        Dim vCountCell7777 As Integer
        Dim vCountCell2 As Integer
        Dim vEmptyCount As Integer
        Dim vEmptyDotCount As Integer
        Dim n4Point As Integer

        Dim tPosic As Integer = -1
        Dim n4Max As Integer = 0

        For i15Alpha_3 As Integer = 0 To vNumPozicProtivnik30 - 1
            n4Point = vPozicProtivnik30(i15Alpha_3, 0)
            vCountCell7777 = f2.fCountSymbolsInRadius(n4Point, 4, Protivnik) 'нужно избавиться от одного символа путём прямого взятия
            vCountCell2 = f2.fCountSymbolsInRadius(n4Point, 3, Igrok) 'нужно побить такое число символов
            ' Here "." cells are not counted, so the free score is the "B" count alone.
            vEmptyCount = f2.fCountSymbolsInRadius2(n4Point, 5, "B")
            vEmptyDotCount = vEmptyCount

            If vCountCell7777 >= 4 And vCountCell2 >= 3 And vEmptyDotCount >= 2 Then

                If Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(n4Point) Or Igrok = "0" Then
                    ' Points are ranked by that "B" count, with the largest winning and ties going
                    ' to the later row. Example: qualifying "B" counts of 2, 6 and 4 choose the
                    ' second point.
                    If n4Max <= vEmptyDotCount Then
                        tPosic = n4Point
                        n4Max = vEmptyDotCount 'максимальное число протиков
                    End If
                End If
            End If
        Next

        ' With no qualifying point, vPozicIgrok and vFlag3 are left untouched.
        If tPosic <> -1 Then
            vPozicIgrok = tPosic
            vFlag3 = 1
        Else

        End If
    End Sub


    ''' <summary>
    ''' Chooses a point that has at least 4 "B" cells within radius 6, as counted by
    ''' f2.fCountSymbolsInRadius2. Candidates are ranked by many "B" cells and few Igrok symbols
    ''' within radius 3. The result goes to vPozicIgrok with vFlag3 = 1.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_6()
        Dim tPosic As Integer
        Dim vCountCell7777 As Integer
        Dim vCountCell2 As Integer
        Dim vEmptyCount As Integer
        Dim vDotCount As Integer
        Dim vEmptyDotCount As Integer
        Dim n4Point As Integer

        tPosic = -1
        Dim n4Max As Integer = 0
        ' Starting at 10 lets the first qualifying point in, provided its Igrok count is at most
        ' 10.
        Dim n5Min As Integer = 10

        For i15Alpha_3 As Integer = 0 To vNumPozicProtivnik30 - 1
            n4Point = vPozicProtivnik30(i15Alpha_3, 0)

            vCountCell7777 = f2.fCountSymbolsInRadius(n4Point, 4, Protivnik) 'нужно избавиться от одного символа путём прямого взятия
            vCountCell2 = f2.fCountSymbolsInRadius(n4Point, 3, Igrok) 'нужно побить такое число символов

            vDotCount = f2.fCountSymbolsInRadius(n4Point, 6, ".")
            vEmptyCount = f2.fCountSymbolsInRadius2(n4Point, 6, "B")
            vEmptyDotCount = vEmptyCount

            ' A point is considered once it has at least 4 "B" cells, with no minimum on Igrok or
            ' Protivnik symbols.
            If Not vEmptyDotCount < 4 Then


                ' The Igrok rule is the same as in the two routines above: with "+" the point must
                ' not be flagged by f2.fCheck_DangerousCagesAtDagger, with "0" there is no check,
                ' and any other symbol rejects every point.
                If Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(n4Point) Or Igrok = "0" Then
                    ' A point replaces the current choice only if it is no worse on both scores at
                    ' once, so the order of rows can change the result. Example: if the choice so
                    ' far has 5 "B" and 2 Igrok, a point with 7 "B" and 3 Igrok is rejected, while
                    ' one with 6 "B" and 1 Igrok replaces it.
                    If n4Max <= vEmptyDotCount And n5Min >= vCountCell2 Then
                        tPosic = n4Point
                        n4Max = vEmptyDotCount 'максимальное число протиков
                        n5Min = vCountCell2
                    End If
                End If
            End If
        Next

        ' The stored point is the last one accepted by the test above, which is not always the one
        ' with the most "B" cells.
        If tPosic <> -1 Then
            vPozicIgrok = tPosic
            vFlag3 = 1
        Else

        End If
    End Sub

End Class

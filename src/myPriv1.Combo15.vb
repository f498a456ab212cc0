' Searches one side's tables for a linked chain of rows and, on the first chain found, stores one
' row key in vPozicIgrok and sets vFlag3 to 1. For n = 2 it reads the vPozicIgrok15, vPozicIgrok24
' and vPozicIgrok20 tables, and for n = 1 the matching vPozicProtivnik tables; any other n does
' nothing. The chain is built by nested loops in a fixed order. A first 15-row and a first 24-row
' are keyed on one of its ids. Two more 15-rows are keyed on its columns 6 and 7, and their zones
' must cover both zones of the 24-row. A second 24-row is keyed inside one of those 15-rows, then
' a 20-row is matched on zone and ids, and a last 15-row lookup confirms the zone. The tables and
' their counts must be filled before the call. The class fields vPos1_1, vPos2_1 and vPos3_1 serve
' as scratch and are overwritten even when no chain is found.
Option Strict On
Option Explicit On 

Partial Public Class myPriv1

#Region "Kombinacii"

    'Комбинация 15
    Private Sub fCombo15(ByVal n As Integer)
        ' One loop index per nesting level: i picks the first 15-row, j the first 24-row, j1 and
        ' j2 two more 15-rows, j3 the second 24-row, j4 the 20-row and j5 the last 15-row lookup.
        Dim i As Integer, j As Integer, j1 As Integer, j2 As Integer, j3 As Integer, j4 As Integer, j5 As Integer
        ' Each iFlag marks that one of a group of first-match tests has succeeded, so the later
        ' tests in that group are skipped. iSide records which 15-row held the second 24-row's
        ' key: 1 for the j1 row, 2 for the j2 row, and 0 for neither.
        Dim iFlag1 As Integer, iFlag2 As Integer, iFlag3 As Integer, iFlag4 As Integer, iFlag5 As Integer, iSide As Integer
        ' The suffix tells which 15-row a value came from (_1 is row i, _2 is row j1, _3 is row
        ' j2, _4 is row j5). The letter a is column 0, which is the row key; b and c are columns 1
        ' and 2; d and e are columns 6 and 7. The zone is column 3.
        Dim vPlayer15a_1 As Integer, vPlayer15b_1 As Integer, vPlayer15c_1 As Integer, vPlayer15d_1 As Integer, vPlayer15e_1 As Integer, vZone15_1 As Integer
        Dim vPlayer15a_2 As Integer, vPlayer15b_2 As Integer, vPlayer15c_2 As Integer, vPlayer15d_2 As Integer, vPlayer15e_2 As Integer, vZone15_2 As Integer
        Dim vPlayer15a_3 As Integer, vPlayer15b_3 As Integer, vPlayer15c_3 As Integer, vPlayer15d_3 As Integer, vPlayer15e_3 As Integer, vZone15_3 As Integer
        Dim vPlayer15d_4 As Integer, vPlayer15e_4 As Integer, vZone15_4 As Integer
        ' Fields of a 24-row: the key is in column 0, a in column 1, b and c in columns 4 and 5,
        ' and the two zones in columns 2 and 3; _1 is row j and _2 is row j3.
        Dim vPlayer24a_1 As Integer, vPlayer24b_1 As Integer, vPlayer24c_1 As Integer, vZone24a_1 As Integer, vZone24b_1 As Integer
        Dim vPlayer24a_2 As Integer, vPlayer24b_2 As Integer, vPlayer24c_2 As Integer, vZone24a_2 As Integer, vZone24b_2 As Integer
        ' From the 20-row: a, b and c are columns 3 to 5 and are compared with zone values; d and
        ' e are columns 0 and 1 and are compared with player ids.
        Dim vPlayer20a As Integer, vPlayer20b As Integer, vPlayer20c As Integer, vPlayer20d As Integer, vPlayer20e As Integer
        ' vZone2 is the zone of the first 24-row that the j1 row did not match. vZoneCorner is the
        ' zone of whichever 15-row holds the second 24-row's key. vZoneOpp is the zone of the
        ' second 24-row that is not the first 15-row's zone.
        Dim vZone1 As Integer, vZone2 As Integer, vZoneCorner As Integer, vZoneOpp As Integer
        ' vFree1 and vFree2 are the column 1 and 2 ids of the 15-row that did not hold the second
        ' 24-row's key. vFreeRest is whichever of the two was not found in the 20-row.
        Dim vFree1 As Integer, vFree2 As Integer, vFreeSel As Integer, vFreeRest As Integer
        ' vPos20_1 and vPos20_2 are the two zone columns of the 20-row left after removing the one
        ' equal to vZoneCorner. vStartPos is the key of the 15-row that held the second 24-row's
        ' key.
        Dim vPos20_1 As Integer, vPos20_2 As Integer, vStartPos As Integer

        'Игрок 2:
        If n = 2 Then

            ' If vNumPozicIgrok15 is 0 this loop never runs and the sub ends without touching
            ' vFlag3 or vPozicIgrok.
            For i = 0 To vNumPozicIgrok15 - 1
                vPlayer15a_1 = vPozicIgrok15(i, 0)
                vPlayer15b_1 = vPozicIgrok15(i, 1)
                vPlayer15c_1 = vPozicIgrok15(i, 2)
                vPlayer15d_1 = vPozicIgrok15(i, 6)
                vPlayer15e_1 = vPozicIgrok15(i, 7)
                ' This zone is kept for two later checks: one zone of the second 24-row must equal
                ' it, and the row found by the last lookup must lie in it.
                vZone15_1 = vPozicIgrok15(i, 3)

                ' All five ids of the first 15-row must make f2.fAdvantage_loss return False. VB's
                ' And does not short-circuit, so all five calls run every time, even after one has
                ' already failed.
                If Not f2.fAdvantage_loss(vPlayer15a_1) And Not f2.fAdvantage_loss(vPlayer15b_1) And Not f2.fAdvantage_loss(vPlayer15c_1) And Not f2.fAdvantage_loss(vPlayer15d_1) And Not f2.fAdvantage_loss(vPlayer15e_1) Then
                    ' Looks for every 24-row whose key equals one of the three ids in columns 0 to
                    ' 2 of the current 15-row.
                    For j = 0 To vNumPozicIgrok24 - 1
                        ' vPos1_1 is a class field, not a local, and is reused as scratch for the
                        ' row key in every loop. After the sub returns it holds the last key read.
                        vPos1_1 = vPozicIgrok24(j, 0)

                        If vPos1_1 = vPlayer15a_1 Or vPos1_1 = vPlayer15b_1 Or vPos1_1 = vPlayer15c_1 Then

                            vPlayer24a_1 = vPozicIgrok24(j, 1)
                            vPlayer24b_1 = vPozicIgrok24(j, 4)
                            vPlayer24c_1 = vPozicIgrok24(j, 5)
                            vZone24a_1 = vPozicIgrok24(j, 2)
                            vZone24b_1 = vPozicIgrok24(j, 3)

                            ' The 24-row's column 1 id is tested with f2.fAdvantage_loss. Its
                            ' column 4 and 5 ids are tested with f2.fNotToLoseAdvantage, passing
                            ' the first zone of the row and the literals -1 and 2.
                            If Not f2.fAdvantage_loss(vPlayer24a_1) And f2.fNotToLoseAdvantage(vPlayer24b_1, vZone24a_1, -1, 2) And f2.fNotToLoseAdvantage(vPlayer24c_1, vZone24a_1, -1, 2) Then

                                ' The first 24-row's key is saved in vPos2_1 because vPos1_1 is
                                ' overwritten by the inner loops. The j3 loop uses vPos2_1 to skip
                                ' that same key.
                                vPos2_1 = vPos1_1

                                ' Finds 15-rows keyed by column 6 or 7 of the first 15-row. Each
                                ' such row is tried in table order.
                                For j1 = 0 To vNumPozicIgrok15 - 1
                                    vPos1_1 = vPozicIgrok15(j1, 0)

                                    If vPos1_1 = vPlayer15d_1 Or vPos1_1 = vPlayer15e_1 Then

                                        vZone15_2 = vPozicIgrok15(j1, 3)
                                        vPlayer15b_2 = vPozicIgrok15(j1, 1)
                                        vPlayer15c_2 = vPozicIgrok15(j1, 2)
                                        vPlayer15d_2 = vPozicIgrok15(j1, 6)
                                        vPlayer15e_2 = vPozicIgrok15(j1, 7)
                                        vPlayer15a_2 = vPozicIgrok15(j1, 0)

                                        ' The flag is reset for each candidate row so the two zone
                                        ' tests below pick exactly one case. The test against
                                        ' vZone24a_1 runs first and wins when both zones are
                                        ' equal. Example: vZone24a_1 = 5, vZone24b_1 = 8 and
                                        ' vZone15_2 = 8 fail the first test, and the second sets
                                        ' vZone2 = 5. The j2 loop must then find a row in zone 5.
                                        iFlag1 = 0

                                        If iFlag1 = 0 Then
                                            If vZone15_2 = vZone24a_1 Then
                                                iFlag1 = 1
                                                vZone1 = vZone24a_1
                                                vZone2 = vZone24b_1
                                            End If
                                        End If

                                        If iFlag1 = 0 Then
                                            If vZone15_2 = vZone24b_1 Then
                                                iFlag1 = 1
                                                vZone1 = vZone24b_1
                                                vZone2 = vZone24a_1
                                            End If
                                        End If

                                        If iFlag1 = 1 Then
                                            ' Columns 1, 2, 6 and 7 of the j1 row must all make
                                            ' f2.fAdvantage_loss return False; its column 0 key is
                                            ' not tested here.
                                            If Not f2.fAdvantage_loss(vPlayer15b_2) And Not f2.fAdvantage_loss(vPlayer15c_2) And Not f2.fAdvantage_loss(vPlayer15d_2) And Not f2.fAdvantage_loss(vPlayer15e_2) Then

                                                ' Scans the same 15-table again for rows keyed by
                                                ' column 6 or 7 of the first 15-row. If the first
                                                ' 24-row's two zones are equal, this row can be the
                                                ' same row as j1.
                                                For j2 = 0 To vNumPozicIgrok15 - 1
                                                    vPos1_1 = vPozicIgrok15(j2, 0)

                                                    If vPos1_1 = vPlayer15d_1 Or vPos1_1 = vPlayer15e_1 Then
                                                        vZone15_3 = vPozicIgrok15(j2, 3)
                                                        vPlayer15b_3 = vPozicIgrok15(j2, 1)
                                                        vPlayer15c_3 = vPozicIgrok15(j2, 2)
                                                        vPlayer15d_3 = vPozicIgrok15(j2, 6)
                                                        vPlayer15e_3 = vPozicIgrok15(j2, 7)
                                                        vPlayer15a_3 = vPozicIgrok15(j2, 0)

                                                        ' The j2 row must lie in the zone of the first
                                                        ' 24-row that the j1 row did not take, so together
                                                        ' the two rows cover both of its zones.
                                                        If vZone15_3 = vZone2 Then
                                                            If Not f2.fAdvantage_loss(vPlayer15b_3) And Not f2.fAdvantage_loss(vPlayer15c_3) And Not f2.fAdvantage_loss(vPlayer15d_3) And Not f2.fAdvantage_loss(vPlayer15e_3) Then
                                                                ' The second 24-row is searched over the whole
                                                                ' table. Every row whose key differs from the first
                                                                ' 24-row's key is tried.
                                                                For j3 = 0 To vNumPozicIgrok24 - 1
                                                                    vPos1_1 = vPozicIgrok24(j3, 0)

                                                                    If Not (vPos1_1 = vPos2_1) Then

                                                                        ' Both values are reset for each row, so iSide is 0
                                                                        ' unless one of the two tests below matches.
                                                                        iFlag2 = 0
                                                                        iSide = 0

                                                                        ' The j1 row is tested first. If the key appears in
                                                                        ' columns 1 or 2 of both the j1 and j2 rows, iSide
                                                                        ' becomes 1 and the j2 row supplies the free ids.
                                                                        If iFlag2 = 0 Then
                                                                            If vPos1_1 = vPlayer15b_2 Or vPos1_1 = vPlayer15c_2 Then
                                                                                iFlag2 = 1
                                                                                vZoneCorner = vZone15_2
                                                                                iSide = 1
                                                                                ' When the key came from the j1 row, the free ids
                                                                                ' are the j2 row's column 1 and 2 ids, and the other
                                                                                ' way round for iSide = 2.
                                                                                vFree1 = vPlayer15b_3
                                                                                vFree2 = vPlayer15c_3
                                                                            End If
                                                                        End If

                                                                        If iFlag2 = 0 Then
                                                                            If vPos1_1 = vPlayer15b_3 Or vPos1_1 = vPlayer15c_3 Then
                                                                                iFlag2 = 1
                                                                                vZoneCorner = vZone15_3
                                                                                iSide = 2
                                                                                vFree1 = vPlayer15b_2
                                                                                vFree2 = vPlayer15c_2
                                                                            End If
                                                                        End If

                                                                        ' The key of the second 24-row goes into the class
                                                                        ' field vPos3_1 before the remaining checks. It
                                                                        ' becomes the result only if the whole chain passes;
                                                                        ' otherwise it stays as the last candidate.
                                                                        If iFlag2 = 1 Then
                                                                            vPos3_1 = vPos1_1
                                                                            vPlayer24a_2 = vPozicIgrok24(j3, 1)
                                                                            vPlayer24b_2 = vPozicIgrok24(j3, 4)
                                                                            vPlayer24c_2 = vPozicIgrok24(j3, 5)
                                                                            vZone24a_2 = vPozicIgrok24(j3, 2)
                                                                            vZone24b_2 = vPozicIgrok24(j3, 3)

                                                                            ' All three players of the second 24-row (columns 1,
                                                                            ' 4 and 5) must make f2.fNotToLoseAdvantage return
                                                                            ' True, passing its first zone and the literals -1
                                                                            ' and 2.
                                                                            If f2.fNotToLoseAdvantage(vPlayer24a_2, vZone24a_2, -1, 2) And f2.fNotToLoseAdvantage(vPlayer24b_2, vZone24a_2, -1, 2) And f2.fNotToLoseAdvantage(vPlayer24c_2, vZone24a_2, -1, 2) Then
                                                                                ' Chooses which zone of the second 24-row equals the
                                                                                ' first 15-row's zone and keeps the other one.
                                                                                ' Example: with zones 3 and 7 and vZone15_1 = 3,
                                                                                ' vZoneOpp becomes 7. If neither zone matches, this
                                                                                ' 24-row is dropped.
                                                                                iFlag3 = 0

                                                                                If iFlag3 = 0 Then
                                                                                    If vZone15_1 = vZone24a_2 Then
                                                                                        iFlag3 = 1
                                                                                        vZoneOpp = vZone24b_2
                                                                                    End If
                                                                                End If

                                                                                If iFlag3 = 0 Then
                                                                                    If vZone15_1 = vZone24b_2 Then
                                                                                        iFlag3 = 1
                                                                                        vZoneOpp = vZone24a_2
                                                                                    End If
                                                                                End If

                                                                                If iFlag3 = 1 Then

                                                                                    'Находим Игрока 2 по ходу 20:
                                                                                    For j4 = 0 To vNumPozicIgrok20 - 1
                                                                                        ' Every 20-row is tried. Its zone columns 3 to 5 are
                                                                                        ' matched against vZoneCorner and vZoneOpp, and its
                                                                                        ' id columns 0 and 1 against the free ids.
                                                                                        vPlayer20a = vPozicIgrok20(j4, 3)
                                                                                        vPlayer20b = vPozicIgrok20(j4, 4)
                                                                                        vPlayer20c = vPozicIgrok20(j4, 5)
                                                                                        vPlayer20d = vPozicIgrok20(j4, 0)
                                                                                        vPlayer20e = vPozicIgrok20(j4, 1)

                                                                                        ' Finds the first of the three zone columns that
                                                                                        ' equals vZoneCorner and keeps the other two in
                                                                                        ' order. Example: with vZoneCorner = 4 and columns 3
                                                                                        ' to 5 holding 2, 4 and 9, vPos20_1 = 2 and vPos20_2
                                                                                        ' = 9.
                                                                                        iFlag4 = 0

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20a Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20b
                                                                                                vPos20_2 = vPlayer20c
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20b Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20a
                                                                                                vPos20_2 = vPlayer20c
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20c Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20a
                                                                                                vPos20_2 = vPlayer20b
                                                                                            End If
                                                                                        End If

                                                                                        ' Checks whether one of the two free ids is in
                                                                                        ' column 0 or 1 of this 20-row; vFree1 is checked
                                                                                        ' first and wins if both appear.
                                                                                        iFlag5 = 0

                                                                                        If iFlag5 = 0 Then
                                                                                            If vFree1 = vPlayer20d Or vFree1 = vPlayer20e Then
                                                                                                iFlag5 = 1
                                                                                                vFreeSel = vFree1
                                                                                                vFreeRest = vFree2
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag5 = 0 Then
                                                                                            If vFree2 = vPlayer20d Or vFree2 = vPlayer20e Then
                                                                                                iFlag5 = 1
                                                                                                vFreeSel = vFree2
                                                                                                vFreeRest = vFree1
                                                                                            End If
                                                                                        End If

                                                                                        ' Both flags are reset for each 20-row, and both are
                                                                                        ' required here. This keeps vPos20 or vFreeRest
                                                                                        ' values left over from an earlier 20-row from being
                                                                                        ' used.
                                                                                        If iFlag4 = 1 And iFlag5 = 1 Then
                                                                                            ' The second 24-row's other zone must be one of the
                                                                                            ' two zone columns of the 20-row that remain after
                                                                                            ' vZoneCorner was removed.
                                                                                            If vZoneOpp = vPos20_1 Or vZoneOpp = vPos20_2 Then

                                                                                                ' The free id not found in the 20-row must make
                                                                                                ' f2.fNotToLoseAdvantage return True with -1, -1 and
                                                                                                ' 2. Both id columns of the 20-row must make
                                                                                                ' f2.fAdvantage_loss return False.
                                                                                                If f2.fNotToLoseAdvantage(vFreeRest, -1, -1, 2) And Not f2.fAdvantage_loss(vPlayer20d) And Not f2.fAdvantage_loss(vPlayer20e) Then

                                                                                                    ' iSide is 1 or 2 at this point because iFlag2 was
                                                                                                    ' 1. This picks the key of the 15-row that held the
                                                                                                    ' second 24-row's key.
                                                                                                    If iSide = 1 Then
                                                                                                        vStartPos = vPlayer15a_2
                                                                                                    End If

                                                                                                    If iSide = 2 Then
                                                                                                        vStartPos = vPlayer15a_3
                                                                                                    End If

                                                                                                    ' Looks up every 15-row whose key equals vStartPos.
                                                                                                    ' If it finds the j1 or j2 row again, vZone15_4
                                                                                                    ' equals vZoneCorner, so the test below then
                                                                                                    ' requires vZoneCorner to equal the first 15-row's
                                                                                                    ' zone.
                                                                                                    For j5 = 0 To vNumPozicIgrok15 - 1
                                                                                                        vPos1_1 = vPozicIgrok15(j5, 0)
                                                                                                        If vPos1_1 = vStartPos Then
                                                                                                            vZone15_4 = vPozicIgrok15(j5, 3)
                                                                                                            vPlayer15d_4 = vPozicIgrok15(j5, 6)
                                                                                                            vPlayer15e_4 = vPozicIgrok15(j5, 7)

                                                                                                            ' The row must share the first 15-row's zone, and
                                                                                                            ' its column 6 and 7 ids must make
                                                                                                            ' f2.fAdvantage_loss return False.
                                                                                                            If vZone15_1 = vZone15_4 And Not f2.fAdvantage_loss(vPlayer15d_4) And Not f2.fAdvantage_loss(vPlayer15e_4) Then
                                                                                                                ' Success publishes the second 24-row's key and sets
                                                                                                                ' vFlag3 to 1. Exit Sub leaves every loop at once,
                                                                                                                ' so the first chain in loop order is the one
                                                                                                                ' returned.
                                                                                                                vPozicIgrok = vPos3_1
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    Next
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
                                                Next

                                            End If
                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next


        End If

        'Игрок 1
        If n = 1 Then

            ' Same search as for n = 2, but on the vPozicProtivnik tables and their counts.
            ' Single-id tests use Not f2.fAdvantage_prize_4Z, and four-argument tests use Not
            ' f2.fAdvantage_prize with the same arguments as before.
            For i = 0 To vNumPozicProtivnik15 - 1
                vPlayer15a_1 = vPozicProtivnik15(i, 0)
                vPlayer15b_1 = vPozicProtivnik15(i, 1)
                vPlayer15c_1 = vPozicProtivnik15(i, 2)
                vPlayer15d_1 = vPozicProtivnik15(i, 6)
                vPlayer15e_1 = vPozicProtivnik15(i, 7)
                ' As in the other branch, this zone must later equal one zone of the second 24-row
                ' and the zone of the final lookup row.
                vZone15_1 = vPozicProtivnik15(i, 3)

                ' All five ids of the first row must make f2.fAdvantage_prize_4Z return False; all
                ' five calls run because And does not short-circuit.
                If Not f2.fAdvantage_prize_4Z(vPlayer15a_1) And Not f2.fAdvantage_prize_4Z(vPlayer15b_1) And Not f2.fAdvantage_prize_4Z(vPlayer15c_1) And Not f2.fAdvantage_prize_4Z(vPlayer15d_1) And Not f2.fAdvantage_prize_4Z(vPlayer15e_1) Then
                    For j = 0 To vNumPozicProtivnik24 - 1
                        vPos1_1 = vPozicProtivnik24(j, 0)

                        ' Only 24-rows keyed by column 0, 1 or 2 of the current first row
                        ' continue.
                        If vPos1_1 = vPlayer15a_1 Or vPos1_1 = vPlayer15b_1 Or vPos1_1 = vPlayer15c_1 Then
                            vPlayer24a_1 = vPozicProtivnik24(j, 1)
                            vPlayer24b_1 = vPozicProtivnik24(j, 4)
                            vPlayer24c_1 = vPozicProtivnik24(j, 5)
                            vZone24a_1 = vPozicProtivnik24(j, 2)
                            vZone24b_1 = vPozicProtivnik24(j, 3)

                            ' The column 1 id is tested with f2.fAdvantage_prize_4Z. The column 4
                            ' and 5 ids must make f2.fAdvantage_prize return False with this row's
                            ' first zone and -1 and 2.
                            If Not f2.fAdvantage_prize_4Z(vPlayer24a_1) And Not f2.fAdvantage_prize(vPlayer24b_1, vZone24a_1, -1, 2) And Not f2.fAdvantage_prize(vPlayer24c_1, vZone24a_1, -1, 2) Then
                                ' Saves the first 24-row key so the j3 search can skip it after
                                ' vPos1_1 has been reused.
                                vPos2_1 = vPos1_1

                                For j1 = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(j1, 0)

                                    ' Only rows keyed by column 6 or 7 of the first row are tried
                                    ' as the j1 row.
                                    If vPos1_1 = vPlayer15d_1 Or vPos1_1 = vPlayer15e_1 Then
                                        vZone15_2 = vPozicProtivnik15(j1, 3)
                                        vPlayer15b_2 = vPozicProtivnik15(j1, 1)
                                        vPlayer15c_2 = vPozicProtivnik15(j1, 2)
                                        vPlayer15d_2 = vPozicProtivnik15(j1, 6)
                                        vPlayer15e_2 = vPozicProtivnik15(j1, 7)
                                        vPlayer15a_2 = vPozicProtivnik15(j1, 0)

                                        ' The test against vZone24a_1 runs first, so when both
                                        ' zones are equal vZone2 becomes vZone24b_1.
                                        iFlag1 = 0

                                        If iFlag1 = 0 Then
                                            If vZone15_2 = vZone24a_1 Then
                                                iFlag1 = 1
                                                vZone1 = vZone24a_1
                                                vZone2 = vZone24b_1
                                            End If
                                        End If

                                        If iFlag1 = 0 Then
                                            If vZone15_2 = vZone24b_1 Then
                                                iFlag1 = 1
                                                vZone1 = vZone24b_1
                                                vZone2 = vZone24a_1
                                            End If
                                        End If

                                        If iFlag1 = 1 Then

                                            ' Columns 1, 2, 6 and 7 of the j1 row must make
                                            ' f2.fAdvantage_prize_4Z return False.
                                            If Not f2.fAdvantage_prize_4Z(vPlayer15b_2) And Not f2.fAdvantage_prize_4Z(vPlayer15c_2) And Not f2.fAdvantage_prize_4Z(vPlayer15d_2) And Not f2.fAdvantage_prize_4Z(vPlayer15e_2) Then

                                                For j2 = 0 To vNumPozicProtivnik15 - 1
                                                    vPos1_1 = vPozicProtivnik15(j2, 0)

                                                    If vPos1_1 = vPlayer15d_1 Or vPos1_1 = vPlayer15e_1 Then
                                                        vZone15_3 = vPozicProtivnik15(j2, 3)
                                                        vPlayer15b_3 = vPozicProtivnik15(j2, 1)
                                                        vPlayer15c_3 = vPozicProtivnik15(j2, 2)
                                                        vPlayer15d_3 = vPozicProtivnik15(j2, 6)
                                                        vPlayer15e_3 = vPozicProtivnik15(j2, 7)
                                                        vPlayer15a_3 = vPozicProtivnik15(j2, 0)

                                                        ' The j2 row must lie in the first 24-row's
                                                        ' remaining zone, and its four ids must pass the
                                                        ' same test as the j1 row.
                                                        If vZone15_3 = vZone2 Then
                                                            If Not f2.fAdvantage_prize_4Z(vPlayer15b_3) And Not f2.fAdvantage_prize_4Z(vPlayer15c_3) And Not f2.fAdvantage_prize_4Z(vPlayer15d_3) And Not f2.fAdvantage_prize_4Z(vPlayer15e_3) Then
                                                                For j3 = 0 To vNumPozicProtivnik24 - 1
                                                                    vPos1_1 = vPozicProtivnik24(j3, 0)

                                                                    ' Skips 24-rows keyed like the first 24-row. The
                                                                    ' tests below then decide which 15-row holds the
                                                                    ' key, with the j1 row tested first.
                                                                    If Not (vPos1_1 = vPos2_1) Then

                                                                        iFlag2 = 0
                                                                        iSide = 0

                                                                        If iFlag2 = 0 Then
                                                                            If vPos1_1 = vPlayer15b_2 Or vPos1_1 = vPlayer15c_2 Then
                                                                                iFlag2 = 1
                                                                                vZoneCorner = vZone15_2
                                                                                iSide = 1
                                                                                vFree1 = vPlayer15b_3
                                                                                vFree2 = vPlayer15c_3
                                                                            End If
                                                                        End If

                                                                        If iFlag2 = 0 Then
                                                                            If vPos1_1 = vPlayer15b_3 Or vPos1_1 = vPlayer15c_3 Then
                                                                                iFlag2 = 1
                                                                                vZoneCorner = vZone15_3
                                                                                iSide = 2
                                                                                vFree1 = vPlayer15b_2
                                                                                vFree2 = vPlayer15c_2
                                                                            End If
                                                                        End If

                                                                        ' vPos3_1 takes the candidate key before the
                                                                        ' remaining checks, just as in the n = 2 branch.
                                                                        If iFlag2 = 1 Then
                                                                            vPos3_1 = vPos1_1
                                                                            vPlayer24a_2 = vPozicProtivnik24(j3, 1)
                                                                            vPlayer24b_2 = vPozicProtivnik24(j3, 4)
                                                                            vPlayer24c_2 = vPozicProtivnik24(j3, 5)
                                                                            vZone24a_2 = vPozicProtivnik24(j3, 2)
                                                                            vZone24b_2 = vPozicProtivnik24(j3, 3)

                                                                            ' All three players of the second 24-row must make
                                                                            ' f2.fAdvantage_prize return False with its first
                                                                            ' zone and -1 and 2.
                                                                            If Not f2.fAdvantage_prize(vPlayer24a_2, vZone24a_2, -1, 2) And Not f2.fAdvantage_prize(vPlayer24b_2, vZone24a_2, -1, 2) And Not f2.fAdvantage_prize(vPlayer24c_2, vZone24a_2, -1, 2) Then
                                                                                ' One zone of the second 24-row must equal the first
                                                                                ' row's zone, and vZoneOpp keeps the other. With
                                                                                ' zones 3 and 7 and vZone15_1 = 7, vZoneOpp is 3.
                                                                                iFlag3 = 0

                                                                                If iFlag3 = 0 Then
                                                                                    If vZone15_1 = vZone24a_2 Then
                                                                                        iFlag3 = 1
                                                                                        vZoneOpp = vZone24b_2
                                                                                    End If
                                                                                End If

                                                                                If iFlag3 = 0 Then
                                                                                    If vZone15_1 = vZone24b_2 Then
                                                                                        iFlag3 = 1
                                                                                        vZoneOpp = vZone24a_2
                                                                                    End If
                                                                                End If

                                                                                ' The 20-row search follows, with the same column
                                                                                ' layout as the vPozicIgrok20 table in the other
                                                                                ' branch.
                                                                                If iFlag3 = 1 Then

                                                                                    'Находим Игрока 2 по ходу 20:
                                                                                    For j4 = 0 To vNumPozicProtivnik20 - 1
                                                                                        vPlayer20a = vPozicProtivnik20(j4, 3)
                                                                                        vPlayer20b = vPozicProtivnik20(j4, 4)
                                                                                        vPlayer20c = vPozicProtivnik20(j4, 5)
                                                                                        vPlayer20d = vPozicProtivnik20(j4, 0)
                                                                                        vPlayer20e = vPozicProtivnik20(j4, 1)

                                                                                        ' Picks the first zone column equal to vZoneCorner
                                                                                        ' and keeps the other two for the vZoneOpp test.
                                                                                        iFlag4 = 0

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20a Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20b
                                                                                                vPos20_2 = vPlayer20c
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20b Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20a
                                                                                                vPos20_2 = vPlayer20c
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag4 = 0 Then
                                                                                            If vZoneCorner = vPlayer20c Then
                                                                                                iFlag4 = 1
                                                                                                vPos20_1 = vPlayer20a
                                                                                                vPos20_2 = vPlayer20b
                                                                                            End If
                                                                                        End If

                                                                                        ' Finds which free id appears in column 0 or 1 of
                                                                                        ' this 20-row; vFree1 wins if both do.
                                                                                        iFlag5 = 0

                                                                                        If iFlag5 = 0 Then
                                                                                            If vFree1 = vPlayer20d Or vFree1 = vPlayer20e Then
                                                                                                iFlag5 = 1
                                                                                                vFreeSel = vFree1
                                                                                                vFreeRest = vFree2
                                                                                            End If
                                                                                        End If

                                                                                        If iFlag5 = 0 Then
                                                                                            If vFree2 = vPlayer20d Or vFree2 = vPlayer20e Then
                                                                                                iFlag5 = 1
                                                                                                vFreeSel = vFree2
                                                                                                vFreeRest = vFree1
                                                                                            End If
                                                                                        End If

                                                                                        ' Both flags come from this same 20-row because they
                                                                                        ' are reset for each j4 row.
                                                                                        If iFlag4 = 1 And iFlag5 = 1 Then
                                                                                            If vZoneOpp = vPos20_1 Or vZoneOpp = vPos20_2 Then

                                                                                                ' vFreeRest must make f2.fAdvantage_prize return
                                                                                                ' False with -1, -1 and 2. Both id columns of the
                                                                                                ' 20-row must make f2.fAdvantage_prize_4Z return
                                                                                                ' False.
                                                                                                If Not f2.fAdvantage_prize(vFreeRest, -1, -1, 2) And Not f2.fAdvantage_prize_4Z(vPlayer20d) And Not f2.fAdvantage_prize_4Z(vPlayer20e) Then

                                                                                                    ' iSide is 1 or 2 here and picks the key of the
                                                                                                    ' 15-row that held the second 24-row's key.
                                                                                                    If iSide = 1 Then
                                                                                                        vStartPos = vPlayer15a_2
                                                                                                    End If

                                                                                                    If iSide = 2 Then
                                                                                                        vStartPos = vPlayer15a_3
                                                                                                    End If

                                                                                                    ' Every 15-row keyed by vStartPos is tried. If it is
                                                                                                    ' the j1 or j2 row again, the zone test needs
                                                                                                    ' vZoneCorner to equal the first row's zone.
                                                                                                    For j5 = 0 To vNumPozicProtivnik15 - 1
                                                                                                        vPos1_1 = vPozicProtivnik15(j5, 0)
                                                                                                        If vPos1_1 = vStartPos Then
                                                                                                            vZone15_4 = vPozicProtivnik15(j5, 3)
                                                                                                            vPlayer15d_4 = vPozicProtivnik15(j5, 6)
                                                                                                            vPlayer15e_4 = vPozicProtivnik15(j5, 7)

                                                                                                            ' Final check: same zone as the first row, and its
                                                                                                            ' column 6 and 7 ids must make
                                                                                                            ' f2.fAdvantage_prize_4Z return False.
                                                                                                            If vZone15_1 = vZone15_4 And Not f2.fAdvantage_prize_4Z(vPlayer15d_4) And Not f2.fAdvantage_prize_4Z(vPlayer15e_4) Then
                                                                                                                ' This branch also writes its result to vPozicIgrok
                                                                                                                ' and sets vFlag3 to 1, then leaves at once, so the
                                                                                                                ' first chain found wins.
                                                                                                                vPozicIgrok = vPos3_1
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    Next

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
                                                Next

                                            End If
                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If

    End Sub

#End Region

End Class

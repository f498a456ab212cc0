' Searches several shared position tables in myGlobalData for chains of rows whose ids link from
' one table to the next, and calls fMass3_Mass26 with an id for each chain that passes every
' filter. fF1_4Z_3 follows 13-, 20- and 24-table rows, and
' fF3Z_11_21_Plus_11_13_Plus_21_23_Plus_11_21 follows 27-, 12- and 24-table rows. Each routine
' runs one pass over the vPozicIgrok tables and then an identical pass over the vPozicProtivnik
' tables. The players' pass filters with fAdvantage_loss or fNotToLoseAdvantage and sends 2 as the
' fourth fMass3_Mass26 argument. The opponents' pass filters with negated fAdvantage_prize_4Z or
' fAdvantage_prize and sends 1. Neither routine returns a value, and each combination of rows is
' visited, so the same id can be sent more than once.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
	''' <summary>
	''' Searches four nested levels. A 13-row supplies four ids and two cards, a 20-row must name
	''' one of those four ids, a 24-row must name one of the three ids left, and the two ids still
	''' left are each tested, with the other one sent to fMass3_Mass26. Both passes share every
	''' local, and each local is reassigned before it is read in each pass, so no value carries from
	''' the players' pass into the opponents' pass.
	''' </summary>
	Private Sub fF1_4Z_3()
		Dim vLice As Integer
		Dim vLice1 As Integer
		Dim vLice2 As Integer
		Dim vLice3 As Integer
		Dim vLice4 As Integer
		' vLice_1 to vLice_3 hold the three 13-row ids left after the 20-row's id is removed.
		' vLice_4 and vLice_5 hold the two ids left after the 24-row's id is also removed.
		Dim vLice_1 As Integer
		Dim vLice_2 As Integer
		Dim vLice_3 As Integer
		Dim vLice_4 As Integer
		Dim vLice_5 As Integer
		' vKarta1 and vKarta2 are columns 8 and 9 of the current 13-row; both must pass the card
		' filter, or no 20-row is looked at for that 13-row.
		Dim vKarta1 As Integer
		Dim vKarta2 As Integer
		Dim vNomer4 As Integer
		Dim vNomer24_11 As Integer
		Dim vNomer24_14 As Integer
		Dim vKarta24 As Integer
		' Each step flag becomes 1 once the position equal to the current id is found, so the
		' later position checks are skipped and only the first equal position is removed.
		Dim vNomerStep1 As Integer
		Dim vNomerStep2 As Integer
		' vAdvantage is reused for every membership test and every filter result. Each If reads it
		' right after it is set, so inserting another assignment between a test and its If would
		' change which branch runs.
		Dim vAdvantage As Boolean
        ' In VB.NET the As clause applies to every name in the list, so i, x and y are all Integer
        ' loop counters.
        Dim i, x, y As Integer

        ' The loop bound is the count in vNumPozicIgrok13, not the array length, so a count of 0
        ' skips the whole players' pass. A count larger than the array's first dimension makes the
        ' access throw IndexOutOfRangeException.
        For i = 0 To myGlobalData.vNumPozicIgrok13 - 1
            ' Column 0 and columns 3 to 5 of a 13-row are taken as its four ids; columns 1, 2, 6
            ' and 7 are not read here.
            vLice1 = myGlobalData.vPozicIgrok13(i, 0)

            vLice2 = myGlobalData.vPozicIgrok13(i, 3)
            vLice3 = myGlobalData.vPozicIgrok13(i, 4)
            vLice4 = myGlobalData.vPozicIgrok13(i, 5)

            vKarta1 = myGlobalData.vPozicIgrok13(i, 8)
            vKarta2 = myGlobalData.vPozicIgrok13(i, 9)

            ' Both cards must make fAdvantage_loss return False. VB's And evaluates both calls
            ' even when the first one already makes the result False.
            vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vKarta1) And Not myGlobalData.f2.fAdvantage_loss(vKarta2)
            ' This If is evaluated once, before the x loop starts, so vAdvantage being overwritten
            ' inside the loop does not end the loop early.
            If vAdvantage Then
                For x = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    ' vPos2_1 is set back to -1 at the start of every 20-row, before any of the
                    ' filter calls made for that row.
                    myGlobalData.vPos2_1 = -1
                    vLice = myGlobalData.vPozicIgrok20(x, 0)

                    ' A Select Case with a list matches when vLice equals any one of the four ids;
                    ' if two of vLice1 to vLice4 hold the same value, that is still a single
                    ' match.
                    Select Case vLice
                        Case vLice1, vLice2, vLice3, vLice4
                            vAdvantage = True
                        Case Else
                            vAdvantage = False
                    End Select
                    If vAdvantage Then
                        vNomer4 = myGlobalData.vPozicIgrok20(x, 1)

                        ' Column 1 of the matched 20-row must make fAdvantage_loss return False;
                        ' otherwise the row adds nothing and the next 20-row is tried.
                        vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vNomer4)
                        If vAdvantage Then

                            ' The Select above already proved that vLice is one of vLice1 to
                            ' vLice4, so one of the four checks below always sets vNomerStep1 to
                            ' 1. The checks run in order and stop at the first equal position. For
                            ' example, ids 5, 5, 7, 9 with vLice 5 leave 5, 7, 9.
                            vNomerStep1 = 0

                            If vNomerStep1 = 0 Then
                                If vLice = vLice1 Then
                                    vLice_1 = vLice2
                                    vLice_2 = vLice3
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice2 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice3
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice3 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice2
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice4 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice2
                                    vLice_3 = vLice3
                                    vNomerStep1 = 1
                                End If
                            End If

                            ' Always true at this point, because the position checks above cannot
                            ' all miss.
                            If vNomerStep1 = 1 Then

                                ' The whole 24-table is scanned for every 20-row that qualifies.
                                ' The same 24-row can therefore be reached under several 13-rows
                                ' or 20-rows, which is one way fMass3_Mass26 gets repeated calls
                                ' with the same id.
                                For y = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                    ' vLice is reused for the 24-row's id. The 20-row's id is no
                                    ' longer needed once vLice_1 to vLice_3 are set, and the next
                                    ' x iteration loads it again.
                                    vLice = myGlobalData.vPozicIgrok24(y, 0)

                                    Select Case vLice
                                        Case vLice_1, vLice_2, vLice_3
                                            vAdvantage = True
                                        Case Else
                                            vAdvantage = False
                                    End Select
                                    If vAdvantage Then
                                        ' A 24-row here gives three ids (columns 1, 4 and 5) and
                                        ' one card (column 2); column 3 is not read in this
                                        ' routine.
                                        vNomer4 = myGlobalData.vPozicIgrok24(y, 1)
                                        vNomer24_11 = myGlobalData.vPozicIgrok24(y, 4)
                                        vNomer24_14 = myGlobalData.vPozicIgrok24(y, 5)
                                        vKarta24 = myGlobalData.vPozicIgrok24(y, 2)

                                        ' All three ids must make fNotToLoseAdvantage return True
                                        ' for the row's card with the fixed -1, 0 arguments. And
                                        ' runs all three calls regardless of earlier results.
                                        vAdvantage = myGlobalData.f2.fNotToLoseAdvantage(vNomer4, vKarta24, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vNomer24_11, vKarta24, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vNomer24_14, vKarta24, -1, 0)

                                        If vAdvantage Then

                                            ' The Select on vLice_1 to vLice_3 guarantees a match,
                                            ' so vNomerStep2 always ends as 1. vLice_4 and vLice_5
                                            ' keep the order of vLice_1 to vLice_3 with the first
                                            ' equal id removed.
                                            vNomerStep2 = 0

                                            ' Определяем остальные 2
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_1 Then
                                                    vLice_4 = vLice_2
                                                    vLice_5 = vLice_3
                                                    vNomerStep2 = 1
                                                End If
                                            End If
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_2 Then
                                                    vLice_4 = vLice_1
                                                    vLice_5 = vLice_3
                                                    vNomerStep2 = 1
                                                End If
                                            End If
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_3 Then
                                                    vLice_4 = vLice_1
                                                    vLice_5 = vLice_2
                                                    vNomerStep2 = 1
                                                End If
                                            End If

                                            ' Each of the two remaining ids is tested on its own,
                                            ' and when it passes, the other id is sent, so zero,
                                            ' one or two calls happen. Example: 13-row ids 5, 7,
                                            ' 9, 11, 20-row id 9 and 24-row id 7 give vLice_4 = 5
                                            ' and vLice_5 = 11. If 5 passes, 11 is sent; if 11
                                            ' passes, 5 is sent.
                                            If vNomerStep2 = 1 Then
                                                vAdvantage = myGlobalData.f2.fNotToLoseAdvantage(vLice_4, -1, -1, 0)
                                                If vAdvantage Then
                                                    ' The fMass3_Mass26 arguments other than the id are
                                                    ' fixed at -1, 10, 2 and four -1s. The opponents'
                                                    ' pass uses the same values except for 1 in the
                                                    ' fourth place.
                                                    fMass3_Mass26(vLice_5, -1, 10, 2, -1, -1, -1, -1)
                                                End If
                                                ' vAdvantage is reassigned here, so the second test
                                                ' does not depend on the outcome of the first.
                                                vAdvantage = myGlobalData.f2.fNotToLoseAdvantage(vLice_5, -1, -1, 0)
                                                If vAdvantage Then
                                                    fMass3_Mass26(vLice_4, -1, 10, 2, -1, -1, -1, -1)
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
        Next

		' Противники

        For i = 0 To myGlobalData.vNumPozicProtivnik13 - 1
            ' The opponents' pass repeats the players' search step for step on the vPozicProtivnik
            ' tables, with the same column layout and the same locals. Only the filter calls and
            ' the fourth fMass3_Mass26 argument differ.
            vLice1 = myGlobalData.vPozicProtivnik13(i, 0)

            vLice2 = myGlobalData.vPozicProtivnik13(i, 3)
            vLice3 = myGlobalData.vPozicProtivnik13(i, 4)
            vLice4 = myGlobalData.vPozicProtivnik13(i, 5)

            ' Columns 8 and 9 are again the two cards of the 13-row.
            vKarta1 = myGlobalData.vPozicProtivnik13(i, 8)
            vKarta2 = myGlobalData.vPozicProtivnik13(i, 9)

            If (vKarta1 = 67 And vKarta2 = 147) Or (vKarta1 = 147 And vKarta2 = 67) Then
                myGlobalData.v1 = myGlobalData.v1
            End If
            ' A card qualifies here when fAdvantage_prize_4Z returns False for it, in place of the
            ' players' fAdvantage_loss test. Both cards must qualify.
            vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta2)
            If vAdvantage Then
                For x = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    ' vPos2_1 is reset per 20-row in this pass as well.
                    myGlobalData.vPos2_1 = -1
                    vLice = myGlobalData.vPozicProtivnik20(x, 0)
                    Select Case vLice
                        Case vLice1, vLice2, vLice3, vLice4
                            vAdvantage = True
                        Case Else
                            vAdvantage = False
                    End Select
                    If vAdvantage Then
                        vNomer4 = myGlobalData.vPozicProtivnik20(x, 1)

                        ' The matched 20-row's column 1 must make fAdvantage_prize_4Z return
                        ' False.
                        vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer4)
                        If vAdvantage Then

                            vNomerStep1 = 0

                            If vNomerStep1 = 0 Then
                                If vLice = vLice1 Then
                                    vLice_1 = vLice2
                                    vLice_2 = vLice3
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice2 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice3
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice3 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice2
                                    vLice_3 = vLice4
                                    vNomerStep1 = 1
                                End If
                            End If
                            If vNomerStep1 = 0 Then
                                If vLice = vLice4 Then
                                    vLice_1 = vLice1
                                    vLice_2 = vLice2
                                    vLice_3 = vLice3
                                    vNomerStep1 = 1
                                End If
                            End If

                            ' As in the players' pass, the Select has already proved a match, so
                            ' vLice_1 to vLice_3 are always set here.
                            If vNomerStep1 = 1 Then

                                ' Full scan of the opponents' 24-table for each qualifying 20-row;
                                ' vLice is again reused for the 24-row's id.
                                For y = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    vLice = myGlobalData.vPozicProtivnik24(y, 0)

                                    Select Case vLice
                                        Case vLice_1, vLice_2, vLice_3
                                            vAdvantage = True
                                        Case Else
                                            vAdvantage = False
                                    End Select
                                    If vAdvantage Then
                                        ' Same columns as the players' 24-table: ids in 1, 4 and 5
                                        ' and the card in 2.
                                        vNomer4 = myGlobalData.vPozicProtivnik24(y, 1)
                                        vNomer24_11 = myGlobalData.vPozicProtivnik24(y, 4)
                                        vNomer24_14 = myGlobalData.vPozicProtivnik24(y, 5)
                                        vKarta24 = myGlobalData.vPozicProtivnik24(y, 2)

                                        ' All three ids must make fAdvantage_prize return False
                                        ' for the row's card with -1, 0. The players' pass instead
                                        ' required fNotToLoseAdvantage to return True.
                                        vAdvantage = Not myGlobalData.f2.fAdvantage_prize(vNomer4, vKarta24, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(vNomer24_11, vKarta24, -1, 0) And Not myGlobalData.f2.fAdvantage_prize(vNomer24_14, vKarta24, -1, 0)

                                        If vAdvantage Then

                                            ' vLice_4 and vLice_5 are again the two of vLice_1 to
                                            ' vLice_3 other than the first one equal to the
                                            ' 24-row's id.
                                            vNomerStep2 = 0

                                            ' Определяем остальные 2
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_1 Then
                                                    vLice_4 = vLice_2
                                                    vLice_5 = vLice_3
                                                    vNomerStep2 = 1
                                                End If
                                            End If
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_2 Then
                                                    vLice_4 = vLice_1
                                                    vLice_5 = vLice_3
                                                    vNomerStep2 = 1
                                                End If
                                            End If
                                            If vNomerStep2 = 0 Then
                                                If vLice = vLice_3 Then
                                                    vLice_4 = vLice_1
                                                    vLice_5 = vLice_2
                                                    vNomerStep2 = 1
                                                End If
                                            End If

                                            If vNomerStep2 = 1 Then
                                                ' The pairing is the same as in the players' pass: a
                                                ' passing vLice_4 sends vLice_5 and a passing
                                                ' vLice_5 sends vLice_4, each with 1 as the fourth
                                                ' argument.
                                                vAdvantage = Not myGlobalData.f2.fAdvantage_prize(vLice_4, -1, -1, 0)
                                                If vAdvantage Then
                                                    fMass3_Mass26(vLice_5, -1, 10, 1, -1, -1, -1, -1)
                                                End If
                                                vAdvantage = Not myGlobalData.f2.fAdvantage_prize(vLice_5, -1, -1, 0)
                                                If vAdvantage Then
                                                    fMass3_Mass26(vLice_4, -1, 10, 1, -1, -1, -1, -1)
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
        Next

	End Sub
	''' <summary>
	''' Follows a longer chain. A 27-row's column 0 selects a 12-row with three ids, and a 24-row on
	''' one of those ids leaves two of them. A second 12-row, starting on one of the 27-row's ids in
	''' columns 1 and 2, must share one of those two, and a last 24-row on one of that 12-row's
	''' other ids decides whether the shared id is sent to fMass3_Mass26. Neither 24-row may carry
	''' the 27-row's pair from columns 3 and 4, and the two 24-rows may not share a card.
	''' </summary>
	Private Sub fF3Z_11_21_Plus_11_13_Plus_21_23_Plus_11_21()

		' Игроки

		Dim vLice27 As Integer
		' vNomer27 and vNomer27_11 (columns 1 and 2) are the ids the second 12-row may start on.
		' vNomer27_14 and vKarta27 (columns 3 and 4) form the pair that a 24-row's two cards must
		' not equal in either order.
		Dim vNomer27 As Integer
		Dim vNomer27_1 As Integer
		Dim vNomer27_11 As Integer
		Dim vNomer27_14 As Integer
		Dim vKarta27 As Integer
		' vLice12 is reused as the column-0 id at all four nested levels. Each level reads it only
		' right after loading it, and what later levels need is copied out first into vNomer_1,
		' vNomer_2, vNomer27_1 and vNomer24_17.
		Dim vLice12 As Integer
		Dim vNomer12 As Integer
		Dim vNomer12_11 As Integer
		Dim vNomer12_12 As Integer
		Dim vNomer12_13 As Integer
		Dim vKarta12 As Integer
		Dim vKarta12_11 As Integer
		' Second 12-row: columns 1 to 3 are its ids, searched for the id it shares with vNomer_1
		' or vNomer_2, and columns 4 and 5 are its cards.
		Dim vNomer12_20 As Integer
		Dim vNomer12_21 As Integer
		Dim vNomer12_22 As Integer
		Dim vNomer12_23 As Integer
		Dim vKarta12_21 As Integer
		Dim vKarta12_22 As Integer
		' Ids and cards of the first 24-row. vKarta12_Xx and vKarta12_Yy stay unchanged while the
		' inner loops run, because the last 24-row's cards are compared against them.
		Dim vNomer12_Xx As Integer
		Dim vNomer12_Yy As Integer
		Dim vNomer12_Zz As Integer
		Dim vKarta12_Xx As Integer
		Dim vKarta12_Yy As Integer
		Dim vKarta12_Zz As Integer
		' vNomer_1 and vNomer_2 are the first 12-row's ids left after the first 24-row. vNomer_3
		' and vNomer_4 are the second 12-row's ids other than the shared one. vNomer_5 is the
		' unshared one of vNomer_1 and vNomer_2, and vNomer_6 is the shared one that gets sent.
		Dim vNomer_1 As Integer
		Dim vNomer_2 As Integer
		Dim vNomer_3 As Integer
		Dim vNomer_4 As Integer
		Dim vNomer_5 As Integer
		Dim vNomer_6 As Integer
		' Ids (columns 1, 4, 5) and cards (columns 2, 3) of the last 24-row.
		Dim vNomer24_12 As Integer
		Dim vNomer24_15 As Integer
		Dim vNomer24_16 As Integer
		Dim vNomer24_17 As Integer
		Dim vKarta24_11 As Integer
		Dim vKarta24_12 As Integer
		Dim vKarta24_13 As Integer
		' vNomerStep1, vNomerStep2 and vNomerStep4 always reach 1, because a Select before each of
		' them proves a match. vNomerStep3 can stay 0 when the second 12-row shares no id with
		' vNomer_1 or vNomer_2.
		Dim vNomerStep1 As Integer
		Dim vNomerStep2 As Integer
		Dim vNomerStep3 As Integer
		Dim vNomerStep4 As Integer

		Dim vAdvantage As Boolean

        ' All five counters are Integer, since the As clause covers the whole list.
        Dim k, y, i, x, z As Integer

        ' Players' pass over the 27-table; a vNumPozicIgrok27 of 0 skips the whole pass.
        For k = 0 To myGlobalData.vNumPozicIgrok27 - 1

            ' Игрок 27 
            vLice27 = myGlobalData.vPozicIgrok27(k, 0)
            ' Columns 1 to 4 are read as listed above; column 0 is used only to find matching
            ' 12-rows.
            vNomer27 = myGlobalData.vPozicIgrok27(k, 1)
            vNomer27_11 = myGlobalData.vPozicIgrok27(k, 2)
            vNomer27_14 = myGlobalData.vPozicIgrok27(k, 3)
            vKarta27 = myGlobalData.vPozicIgrok27(k, 4)

            ' vAdvantage is set to True, so the block below runs for every 27-row.
            vAdvantage = True


            If vAdvantage Then

                ' Ищу 3-го игрока с найденной 27-ой (последняя взятка и  не девятая взятка) и последняя взятка
                For i = 0 To myGlobalData.vNumPozicIgrok12 - 1
                    ' Only 12-rows whose column 0 equals the 27-row's column 0 continue. Several
                    ' may match, and each is explored in full.
                    vLice12 = myGlobalData.vPozicIgrok12(i, 0)
                    Select Case vLice12
                        Case vLice27
                            vAdvantage = True
                        Case Else
                            vAdvantage = False
                    End Select
                    If vAdvantage Then

                        ' Columns 1 to 3 are the row's three ids and columns 4 and 5 its two
                        ' cards.
                        vNomer12 = myGlobalData.vPozicIgrok12(i, 0)
                        vNomer12_11 = myGlobalData.vPozicIgrok12(i, 1)
                        vNomer12_12 = myGlobalData.vPozicIgrok12(i, 2)
                        vNomer12_13 = myGlobalData.vPozicIgrok12(i, 3)
                        vKarta12 = myGlobalData.vPozicIgrok12(i, 4)
                        vKarta12_11 = myGlobalData.vPozicIgrok12(i, 5)

                        ' Both cards of this 12-row must make fAdvantage_loss return False;
                        ' otherwise the next 12-row is tried.
                        vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vKarta12) And Not myGlobalData.f2.fAdvantage_loss(vKarta12_11)
                        If vAdvantage Then
                            ' Ищу 4-го игрока не из 27-12-ой цепочки и не вошедшего в 24-11
                            For y = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                ' The first 24-row must start on one of the 12-row's three ids,
                                ' and that id is the one removed when vNomer_1 and vNomer_2 are
                                ' chosen.
                                vLice12 = myGlobalData.vPozicIgrok24(y, 0)
                                Select Case vLice12
                                    Case vNomer12_11, vNomer12_12, vNomer12_13
                                        vAdvantage = True
                                    Case Else
                                        vAdvantage = False
                                End Select
                                If vAdvantage Then
                                    ' Column 3 is read as a second card here, so each 24-row gives
                                    ' a card pair (columns 2 and 3) and three ids (columns 1, 4
                                    ' and 5).
                                    vNomer12_Xx = myGlobalData.vPozicIgrok24(y, 1)
                                    vNomer12_Yy = myGlobalData.vPozicIgrok24(y, 4)
                                    vNomer12_Zz = myGlobalData.vPozicIgrok24(y, 5)
                                    vKarta12_Xx = myGlobalData.vPozicIgrok24(y, 2)
                                    vKarta12_Yy = myGlobalData.vPozicIgrok24(y, 3)
                                    vKarta12_Zz = myGlobalData.vPozicIgrok24(y, 0)

                                    ' All three ids of the first 24-row must make fAdvantage_loss
                                    ' return False.
                                    vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vNomer12_Xx) And Not myGlobalData.f2.fAdvantage_loss(vNomer12_Yy) And Not myGlobalData.f2.fAdvantage_loss(vNomer12_Zz)
                                    If vAdvantage Then

                                        ' True when the 24-row's card pair equals the 27-row's
                                        ' pair in either order. For example, cards (30, 31) or
                                        ' (31, 30) match vNomer27_14 = 30 and vKarta27 = 31. A
                                        ' match takes the empty Then branch, so only rows that do
                                        ' not match continue, in the Else branch.
                                        vAdvantage = ((vKarta12_Xx = vNomer27_14) And (vKarta12_Yy = vKarta27)) Or ((vKarta12_Yy = vNomer27_14) And (vKarta12_Xx = vKarta27))
                                        If vAdvantage Then
                                        Else

                                            ' vNomer_1 and vNomer_2 keep the column order of the
                                            ' three ids with the matched id removed. For example,
                                            ' ids 10, 12, 14 with vLice12 = 12 give vNomer_1 = 10
                                            ' and vNomer_2 = 14.
                                            vNomerStep1 = 0
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_11 Then
                                                    vNomer_1 = vNomer12_12
                                                    vNomer_2 = vNomer12_13
                                                    vNomerStep1 = 1
                                                End If
                                            End If
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_12 Then
                                                    vNomer_1 = vNomer12_11
                                                    vNomer_2 = vNomer12_13
                                                    vNomerStep1 = 1
                                                End If
                                            End If
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_13 Then
                                                    vNomer_1 = vNomer12_11
                                                    vNomer_2 = vNomer12_12
                                                    vNomerStep1 = 1
                                                End If
                                            End If

                                            If vNomerStep1 = 1 Then
                                                ' The 12-table is scanned again from the top. The
                                                ' second 12-row only has to start on vNomer27 or
                                                ' vNomer27_11, so it can be any such row, including
                                                ' one already met in the i loop.
                                                For z = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                                    vLice12 = myGlobalData.vPozicIgrok12(z, 0)
                                                    Select Case vLice12
                                                        Case vNomer27, vNomer27_11
                                                            vAdvantage = True
                                                        Case Else
                                                            vAdvantage = False
                                                    End Select
                                                    If vAdvantage Then
                                                        ' The second 12-row's columns are loaded into
                                                        ' separate locals, so the first 12-row's values are
                                                        ' not overwritten.
                                                        vNomer12_20 = myGlobalData.vPozicIgrok12(z, 0)
                                                        vNomer12_21 = myGlobalData.vPozicIgrok12(z, 1)
                                                        vNomer12_22 = myGlobalData.vPozicIgrok12(z, 2)
                                                        vNomer12_23 = myGlobalData.vPozicIgrok12(z, 3)
                                                        vKarta12_21 = myGlobalData.vPozicIgrok12(z, 4)
                                                        vKarta12_22 = myGlobalData.vPozicIgrok12(z, 5)

                                                        ' Both cards of the second 12-row must make
                                                        ' fAdvantage_loss return False.
                                                        vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vKarta12_21) And Not myGlobalData.f2.fAdvantage_loss(vKarta12_22)
                                                        If vAdvantage Then

                                                            ' vNomer27_1 becomes whichever of vNomer27 and
                                                            ' vNomer27_11 the second 12-row did not start on.
                                                            ' vNomerStep2 always ends as 1, because the Select
                                                            ' just matched one of them.
                                                            vNomerStep2 = 0

                                                            If vNomerStep2 = 0 Then
                                                                If vLice12 = vNomer27 Then
                                                                    vNomer27_1 = vNomer27_11
                                                                    vNomerStep2 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep2 = 0 Then
                                                                If vLice12 = vNomer27_11 Then
                                                                    vNomer27_1 = vNomer27
                                                                    vNomerStep2 = 1
                                                                End If
                                                            End If

                                                            ' vNomer_1 is looked for among the second 12-row's
                                                            ' ids before vNomer_2, so if both appear, vNomer_1
                                                            ' is taken as the shared id. The shared id goes to
                                                            ' vNomer_6, the other id of the pair to vNomer_5,
                                                            ' and the second 12-row's two remaining ids to
                                                            ' vNomer_3 and vNomer_4.
                                                            vNomerStep3 = 0

                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_21 Then
                                                                    vNomer_3 = vNomer12_22
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_22 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_23 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_22
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If

                                                            ' Reached only when vNomer_1 is not among the three
                                                            ' ids. In that case vNomer_2 is the shared id and
                                                            ' vNomer_1 becomes vNomer_5.
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_21 Then
                                                                    vNomer_3 = vNomer12_22
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_22 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_23 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_22
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If

                                                            ' When no id is shared, vNomerStep3 stays 0 and this
                                                            ' 12-row is dropped. vNomer_3 to vNomer_6 may still
                                                            ' hold values from an earlier row, and this check
                                                            ' keeps them from being read.
                                                            If (vNomerStep2 = 1) And (vNomerStep3 = 1) Then
                                                                ' Ищу 5-го игрока не из 3-12-ой цепочки и не вошедшего в 24-11
                                                                vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vNomer_5)
                                                                If vAdvantage Then
                                                                    ' The last 24-row must start on vNomer_3 or
                                                                    ' vNomer_4, the second 12-row's ids other than the
                                                                    ' shared one.
                                                                    For x = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                        vLice12 = myGlobalData.vPozicIgrok24(x, 0)
                                                                        Select Case vLice12
                                                                            Case vNomer_3, vNomer_4
                                                                                vAdvantage = True
                                                                            Case Else
                                                                                vAdvantage = False
                                                                        End Select
                                                                        If vAdvantage Then
                                                                            ' Same column layout as the first 24-row: ids in 1,
                                                                            ' 4 and 5 and cards in 2 and 3.
                                                                            vNomer24_12 = myGlobalData.vPozicIgrok24(x, 1)
                                                                            vNomer24_15 = myGlobalData.vPozicIgrok24(x, 4)
                                                                            vNomer24_16 = myGlobalData.vPozicIgrok24(x, 5)
                                                                            vKarta24_11 = myGlobalData.vPozicIgrok24(x, 2)
                                                                            vKarta24_12 = myGlobalData.vPozicIgrok24(x, 3)
                                                                            vKarta24_13 = myGlobalData.vPozicIgrok24(x, 0)

                                                                            ' The last 24-row's two cards must each differ from
                                                                            ' both of the first 24-row's cards, and its three
                                                                            ' ids must make fAdvantage_loss return False. For
                                                                            ' example, first cards (20, 21) and last cards (21,
                                                                            ' 22) fail because 21 repeats.
                                                                            vAdvantage = Not (vKarta24_11 = vKarta12_Xx) And Not (vKarta24_11 = vKarta12_Yy) And Not (vKarta24_12 = vKarta12_Xx) And Not (vKarta24_12 = vKarta12_Yy) And Not myGlobalData.f2.fAdvantage_loss(vNomer24_12) And Not myGlobalData.f2.fAdvantage_loss(vNomer24_15) And Not myGlobalData.f2.fAdvantage_loss(vNomer24_16)
                                                                            If vAdvantage Then
                                                                                ' The same either-order comparison against the
                                                                                ' 27-row's pair as for the first 24-row; a match is
                                                                                ' skipped through the empty Then branch.
                                                                                vAdvantage = ((vKarta24_11 = vNomer27_14) And (vKarta24_12 = vKarta27)) Or ((vKarta24_12 = vNomer27_14) And (vKarta24_11 = vKarta27))
                                                                                If vAdvantage Then
                                                                                Else
                                                                                    ' vNomer24_17 is whichever of vNomer_3 and vNomer_4
                                                                                    ' the last 24-row did not start on.
                                                                                    vNomerStep4 = 0
                                                                                    If vNomerStep4 = 0 Then
                                                                                        If vLice12 = vNomer_3 Then
                                                                                            vNomer24_17 = vNomer_4
                                                                                            vNomerStep4 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vNomerStep4 = 0 Then
                                                                                        If vLice12 = vNomer_4 Then
                                                                                            vNomer24_17 = vNomer_3
                                                                                            vNomerStep4 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If vNomerStep4 = 1 Then
                                                                                        ' Only that leftover id is tested. Example: 27-row
                                                                                        ' (4, 6, 8, 30, 31); a 12-row on 4 with ids 10, 12,
                                                                                        ' 14; a 24-row on 12 with cards (20, 21) gives
                                                                                        ' vNomer_1 = 10 and vNomer_2 = 14. A 12-row on 8
                                                                                        ' with ids 16, 14, 18 shares 14, so vNomer_3 = 16,
                                                                                        ' vNomer_4 = 18 and vNomer_6 = 14. A 24-row on 18
                                                                                        ' with cards (22, 23) leaves 16.
                                                                                        vAdvantage = Not myGlobalData.f2.fAdvantage_loss(vNomer24_17)
                                                                                        If vAdvantage Then
                                                                                            ' The shared id vNomer_6 is sent, not the leftover
                                                                                            ' id that was tested, with 2 as the fourth argument.
                                                                                            fMass3_Mass26(vNomer_6, -1, 10, 2, -1, -1, -1, -1)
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
                Next
            End If
        Next

		' Противники


        For k = 0 To myGlobalData.vNumPozicProtivnik27 - 1

            ' Игрок 27 
            vLice27 = myGlobalData.vPozicProtivnik27(k, 0)
            ' The opponents' pass repeats the same chain on the vPozicProtivnik tables, with
            ' identical columns and locals. Every filter becomes a test that fAdvantage_prize_4Z
            ' returns False, and the fourth fMass3_Mass26 argument is 1.
            vNomer27 = myGlobalData.vPozicProtivnik27(k, 1)
            vNomer27_11 = myGlobalData.vPozicProtivnik27(k, 2)
            vNomer27_14 = myGlobalData.vPozicProtivnik27(k, 3)
            vKarta27 = myGlobalData.vPozicProtivnik27(k, 4)

            ' Set to True again, so every opponent 27-row is explored.
            vAdvantage = True


            If vAdvantage Then

                ' Ищу 3-го игрока с найденной 27-ой (последняя взятка и  не девятая взятка) и последняя взятка
                For i = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                    ' As in the players' pass, several 12-rows may share the 27-row's column 0,
                    ' and each is followed in full.
                    vLice12 = myGlobalData.vPozicProtivnik12(i, 0)
                    Select Case vLice12
                        Case vLice27
                            vAdvantage = True
                        Case Else
                            vAdvantage = False
                    End Select
                    If vAdvantage Then

                        vNomer12 = myGlobalData.vPozicProtivnik12(i, 0)
                        vNomer12_11 = myGlobalData.vPozicProtivnik12(i, 1)
                        vNomer12_12 = myGlobalData.vPozicProtivnik12(i, 2)
                        vNomer12_13 = myGlobalData.vPozicProtivnik12(i, 3)
                        vKarta12 = myGlobalData.vPozicProtivnik12(i, 4)
                        vKarta12_11 = myGlobalData.vPozicProtivnik12(i, 5)

                        ' Both cards of the first opponent 12-row must make fAdvantage_prize_4Z
                        ' return False.
                        vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta12) And Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta12_11)
                        If vAdvantage Then
                            ' Ищу 4-го игрока не из 27-12-ой цепочки и не вошедшего в 24-11
                            For y = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                ' The first 24-row must start on one of the three ids in columns 1
                                ' to 3 of the 12-row.
                                vLice12 = myGlobalData.vPozicProtivnik24(y, 0)
                                Select Case vLice12
                                    Case vNomer12_11, vNomer12_12, vNomer12_13
                                        vAdvantage = True
                                    Case Else
                                        vAdvantage = False
                                End Select
                                If vAdvantage Then
                                    vNomer12_Xx = myGlobalData.vPozicProtivnik24(y, 1)
                                    vNomer12_Yy = myGlobalData.vPozicProtivnik24(y, 4)
                                    vNomer12_Zz = myGlobalData.vPozicProtivnik24(y, 5)
                                    vKarta12_Xx = myGlobalData.vPozicProtivnik24(y, 2)
                                    vKarta12_Yy = myGlobalData.vPozicProtivnik24(y, 3)
                                    vKarta12_Zz = myGlobalData.vPozicProtivnik24(y, 0)

                                    ' All three ids of the first 24-row must make
                                    ' fAdvantage_prize_4Z return False.
                                    vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer12_Xx) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer12_Yy) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer12_Zz)
                                    If vAdvantage Then

                                        ' A 24-row whose cards equal the 27-row's pair in either
                                        ' order takes the empty branch and is skipped.
                                        vAdvantage = ((vKarta12_Xx = vNomer27_14) And (vKarta12_Yy = vKarta27)) Or ((vKarta12_Yy = vNomer27_14) And (vKarta12_Xx = vKarta27))
                                        If vAdvantage Then
                                        Else

                                            ' vNomer_1 and vNomer_2 are the two ids of the 12-row
                                            ' left after the 24-row's id is removed, in column
                                            ' order.
                                            vNomerStep1 = 0
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_11 Then
                                                    vNomer_1 = vNomer12_12
                                                    vNomer_2 = vNomer12_13
                                                    vNomerStep1 = 1
                                                End If
                                            End If
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_12 Then
                                                    vNomer_1 = vNomer12_11
                                                    vNomer_2 = vNomer12_13
                                                    vNomerStep1 = 1
                                                End If
                                            End If
                                            If vNomerStep1 = 0 Then
                                                If vLice12 = vNomer12_13 Then
                                                    vNomer_1 = vNomer12_11
                                                    vNomer_2 = vNomer12_12
                                                    vNomerStep1 = 1
                                                End If
                                            End If

                                            If vNomerStep1 = 1 Then
                                                ' Second scan of the opponents' 12-table; the row
                                                ' must start on vNomer27 or vNomer27_11.
                                                For z = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                    vLice12 = myGlobalData.vPozicProtivnik12(z, 0)
                                                    Select Case vLice12
                                                        Case vNomer27, vNomer27_11
                                                            vAdvantage = True
                                                        Case Else
                                                            vAdvantage = False
                                                    End Select
                                                    If vAdvantage Then
                                                        vNomer12_20 = myGlobalData.vPozicProtivnik12(z, 0)
                                                        vNomer12_21 = myGlobalData.vPozicProtivnik12(z, 1)
                                                        vNomer12_22 = myGlobalData.vPozicProtivnik12(z, 2)
                                                        vNomer12_23 = myGlobalData.vPozicProtivnik12(z, 3)
                                                        vKarta12_21 = myGlobalData.vPozicProtivnik12(z, 4)
                                                        vKarta12_22 = myGlobalData.vPozicProtivnik12(z, 5)

                                                        ' Both cards of the second 12-row must make
                                                        ' fAdvantage_prize_4Z return False.
                                                        vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta12_21) And Not myGlobalData.f2.fAdvantage_prize_4Z(vKarta12_22)
                                                        If vAdvantage Then

                                                            ' vNomerStep2 always reaches 1 here, for the same
                                                            ' reason as in the players' pass.
                                                            vNomerStep2 = 0

                                                            If vNomerStep2 = 0 Then
                                                                If vLice12 = vNomer27 Then
                                                                    vNomer27_1 = vNomer27_11
                                                                    vNomerStep2 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep2 = 0 Then
                                                                If vLice12 = vNomer27_11 Then
                                                                    vNomer27_1 = vNomer27
                                                                    vNomerStep2 = 1
                                                                End If
                                                            End If

                                                            ' The shared-id search again tries vNomer_1 before
                                                            ' vNomer_2 and leaves vNomerStep3 at 0 when neither
                                                            ' appears.
                                                            vNomerStep3 = 0

                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_21 Then
                                                                    vNomer_3 = vNomer12_22
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_22 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_1 = vNomer12_23 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_22
                                                                    vNomer_5 = vNomer_2
                                                                    vNomer_6 = vNomer_1
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If

                                                            ' Reached only when vNomer_1 is absent from the
                                                            ' second 12-row; vNomer_2 then becomes the shared id
                                                            ' vNomer_6.
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_21 Then
                                                                    vNomer_3 = vNomer12_22
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_22 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_23
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If
                                                            If vNomerStep3 = 0 Then
                                                                If vNomer_2 = vNomer12_23 Then
                                                                    vNomer_3 = vNomer12_21
                                                                    vNomer_4 = vNomer12_22
                                                                    vNomer_5 = vNomer_1
                                                                    vNomer_6 = vNomer_2
                                                                    vNomerStep3 = 1
                                                                End If
                                                            End If

                                                            ' As in the players' pass, vNomer_5, the unshared
                                                            ' id, must make fAdvantage_prize_4Z return False
                                                            ' before the last 24-table scan starts.
                                                            If (vNomerStep2 = 1) And (vNomerStep3 = 1) Then
                                                                ' Ищу 5-го игрока не из 3-12-ой цепочки и не вошедшего в 24-11
                                                                vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer_5)
                                                                If vAdvantage Then
                                                                    ' The last 24-row must start on vNomer_3 or
                                                                    ' vNomer_4.
                                                                    For x = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                        vLice12 = myGlobalData.vPozicProtivnik24(x, 0)
                                                                        Select Case vLice12
                                                                            Case vNomer_3, vNomer_4
                                                                                vAdvantage = True
                                                                            Case Else
                                                                                vAdvantage = False
                                                                        End Select
                                                                        If vAdvantage Then
                                                                            vNomer24_12 = myGlobalData.vPozicProtivnik24(x, 1)
                                                                            vNomer24_15 = myGlobalData.vPozicProtivnik24(x, 4)
                                                                            vNomer24_16 = myGlobalData.vPozicProtivnik24(x, 5)
                                                                            vKarta24_11 = myGlobalData.vPozicProtivnik24(x, 2)
                                                                            vKarta24_12 = myGlobalData.vPozicProtivnik24(x, 3)
                                                                            vKarta24_13 = myGlobalData.vPozicProtivnik24(x, 0)

                                                                            ' Same card-distinctness and id tests as in the
                                                                            ' players' pass, with fAdvantage_prize_4Z in place
                                                                            ' of fAdvantage_loss.
                                                                            vAdvantage = Not (vKarta24_11 = vKarta12_Xx) And Not (vKarta24_11 = vKarta12_Yy) And Not (vKarta24_12 = vKarta12_Xx) And Not (vKarta24_12 = vKarta12_Yy) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer24_12) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer24_15) And Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer24_16)
                                                                            If vAdvantage Then
                                                                                ' A match with the 27-row's pair in either order
                                                                                ' again skips the row.
                                                                                vAdvantage = ((vKarta24_11 = vNomer27_14) And (vKarta24_12 = vKarta27)) Or ((vKarta24_12 = vNomer27_14) And (vKarta24_11 = vKarta27))
                                                                                If vAdvantage Then
                                                                                Else
                                                                                    ' vNomer24_17 is the one of vNomer_3 and vNomer_4
                                                                                    ' not named by the last 24-row.
                                                                                    vNomerStep4 = 0
                                                                                    If vNomerStep4 = 0 Then
                                                                                        If vLice12 = vNomer_3 Then
                                                                                            vNomer24_17 = vNomer_4
                                                                                            vNomerStep4 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vNomerStep4 = 0 Then
                                                                                        If vLice12 = vNomer_4 Then
                                                                                            vNomer24_17 = vNomer_3
                                                                                            vNomerStep4 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If vNomerStep4 = 1 Then
                                                                                        ' The leftover id must make fAdvantage_prize_4Z
                                                                                        ' return False.
                                                                                        vAdvantage = Not myGlobalData.f2.fAdvantage_prize_4Z(vNomer24_17)
                                                                                        If vAdvantage Then
                                                                                            ' When it does, the shared id vNomer_6 is sent with
                                                                                            ' 1 as the fourth argument.
                                                                                            fMass3_Mass26(vNomer_6, -1, 10, 1, -1, -1, -1, -1)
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
                Next

            End If
        Next

    End Sub
End Class

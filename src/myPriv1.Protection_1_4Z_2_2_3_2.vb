' Searches the position tables in myGlobalData for chains of linked rows that meet fixed
' conditions, and on the first chain found writes one position into myGlobalData.vPozicIgrok, sets
' vFlag3 to 1 and leaves at once. Each Sub runs nested loops, each inner loop filtering the next
' table by the key or cells chosen in the outer one, and rejects a row when fAdvantage_prize_4Z,
' fAdvantage_loss or a similar check rules out one of its cells. The shared fields vPos1, vPos2,
' vPos3, vPos1_1, vPos2_1 and vvi serve as scratch, so their values are overwritten by every call.
' No Sub here resets vFlag3 or vPozicIgrok when nothing matches, so a caller must clear them
' beforehand to tell a fresh result from an old one.
Partial Public Class myPriv1

    ''' <summary>
    ''' Picks a position from a three-cell row of table 27. It needs a table-30 row and a table-20
    ''' row keyed by one member of the triple (the candidate), and a table-24 row keyed by a
    ''' different member whose own cells pass further checks.
    ''' </summary>
    Private Sub fProtection_3Z_4_3()
        Dim vPoz1, vPoz2, vPoz3, vPoz4, vPoz6, vPoz8, vPoz9, vPoz20, vPoz21 As Integer
        Dim vi12 As Integer

        ' Every count must be no larger than the first dimension of its array, or the reads below
        ' go out of range; a count of zero skips the loop and leaves the result unchanged.
        For vi12 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
            vPoz1 = myGlobalData.vPozicProtivnik27(vi12, 0)
            vPoz4 = myGlobalData.vPozicProtivnik27(vi12, 1)
            vPoz6 = myGlobalData.vPozicProtivnik27(vi12, 2)

            ' The whole row is skipped unless fAdvantage_prize_4Z is false for all three cells, so
            ' later steps can rely on the triple being free of that condition.
            If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz1))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz4))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz6))) Then

                Dim vi13, vi14, vi15 As Integer
                Dim vFlag4 As Boolean

                ' vPos2_1 is set back to -1 for each table-30 row, so a candidate from a previous
                ' row never carries over; it is set again only when this row's key is in the
                ' triple.
                For vi13 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    myGlobalData.vPos2_1 = -1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(vi13, 0)

                    ' Case with a list matches when the key equals any of the three cells, in
                    ' whatever order they appear in the row.
                    Select Case myGlobalData.vPos1_1
                        Case vPoz1, vPoz4, vPoz6
                            vFlag4 = True
                        Case Else
                            vFlag4 = False
                    End Select

                    If vFlag4 Then
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                        ' Every table-20 row whose key equals the candidate is tried; several rows
                        ' may share a key, and each is checked separately.
                        For vi14 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(vi14, 0)

                            If myGlobalData.vPos1_1 = myGlobalData.vPos2_1 Then

                                vPoz2 = myGlobalData.vPozicProtivnik20(vi14, 1)

                                ' The linked cell in column 1 of the table-20 row must also fail
                                ' fAdvantage_prize_4Z before table 24 is searched.
                                If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2))) Then
                                    ' The table-24 search reuses vPos1_1 as its key holder;
                                    ' vPos2_1 still holds the candidate from table 30 throughout
                                    ' this loop.
                                    For vi15 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(vi15, 0)

                                        ' The table-24 row must be keyed by a different member of
                                        ' the triple. For the triple 10, 11, 12 with candidate 11,
                                        ' rows keyed 10 or 12 go on and a row keyed 11 is skipped.
                                        If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then

                                            Select Case myGlobalData.vPos1_1
                                                Case vPoz1, vPoz4, vPoz6
                                                    vFlag4 = True
                                                Case Else
                                                    vFlag4 = False
                                            End Select

                                            If vFlag4 Then
                                                ' Columns 1, 4 and 5 are the cells tested below and
                                                ' column 6 is the flag used when Protivnik is "+".
                                                vPoz3 = myGlobalData.vPozicProtivnik24(vi15, 1)
                                                vPoz8 = myGlobalData.vPozicProtivnik24(vi15, 4)
                                                vPoz9 = myGlobalData.vPozicProtivnik24(vi15, 5)
                                                vPoz20 = myGlobalData.vPozicProtivnik24(vi15, 2)
                                                vPoz21 = myGlobalData.vPozicProtivnik24(vi15, 6)

                                                ' The candidate must not equal column 4 or 5, and
                                                ' Protivnik decides the flag rule: with "0" column 6
                                                ' is ignored, with "+" only rows whose column 6 is 0
                                                ' pass, and with any other value no row passes. For
                                                ' example, Protivnik "+" with column 6 equal to 1
                                                ' rejects the row even when every cell passes.
                                                If (myGlobalData.vPos2_1 <> vPoz8) And _
                                                    (myGlobalData.vPos2_1 <> vPoz9) And _
                                                   ((myGlobalData.Protivnik = "0") Or ((myGlobalData.Protivnik = "+") And (vPoz21 = 0))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz3))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz8))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz9))) Then

                                                    ' The chosen position is the table-30 candidate, not
                                                    ' the key of the table-24 row that confirmed it.
                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                    vFlag3 = 1
                                                    Exit Sub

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
        Next
    End Sub

    ' Совпадающие пары
    Private Sub fProtection_2_3_3Z()

        ' Finds a candidate from table-15 rows the same way as fProtection_3Z_4_3, but here
        ' columns 6 and 7 join the triple in the first screen, and the table-24 row has no flag or
        ' inequality test.
        Dim vPoz1, vPoz2, vPoz4, vPoz14, vPoz24, vPoz5, vPoz6 As Integer
        Dim vPoz5_3, vPoz6_3 As Integer
        Dim vPoz7_3 As Integer
        Dim vi12 As Integer

        ' When Protivnik is anything but "0", the Sub does nothing and the result fields keep
        ' their previous values.
        If myGlobalData.Protivnik = "0" Then

            ' Columns 0, 1 and 2 form the triple whose members may key the later rows; columns 6
            ' and 7 are only screened.
            For vi12 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                vPoz1 = myGlobalData.vPozicProtivnik15(vi12, 0)
                vPoz4 = myGlobalData.vPozicProtivnik15(vi12, 1)
                vPoz6 = myGlobalData.vPozicProtivnik15(vi12, 2)
                vPoz24 = myGlobalData.vPozicProtivnik15(vi12, 6)
                vPoz5 = myGlobalData.vPozicProtivnik15(vi12, 7)

                ' All five cells must fail fAdvantage_prize_4Z; one hit skips the entire table-15
                ' row.
                If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz1))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz4))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz6))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz24))) And _
                (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz5))) Then

                    Dim vi13, vi14, vi15 As Integer
                    Dim vFlag4 As Boolean

                    ' vPos2_1 returns to -1 for each table-30 row and takes the key only when that
                    ' key is a triple member.
                    For vi13 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        myGlobalData.vPos2_1 = -1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(vi13, 0)

                        Select Case myGlobalData.vPos1_1
                            Case vPoz1, vPoz4, vPoz6
                                vFlag4 = True
                            Case Else
                                vFlag4 = False
                        End Select

                        If vFlag4 Then
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                            For vi14 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(vi14, 0)

                                If myGlobalData.vPos1_1 = myGlobalData.vPos2_1 Then

                                    vPoz14 = myGlobalData.vPozicProtivnik20(vi14, 1)

                                    ' Only table-20 rows keyed by the candidate reach this test,
                                    ' and their column-1 cell must pass before table 24 is
                                    ' scanned.
                                    If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz14))) Then
                                        For vi15 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(vi15, 0)

                                            ' A table-24 row keyed by the candidate itself is
                                            ' skipped, so the confirmation must come from another
                                            ' member of the triple.
                                            If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then

                                                Select Case myGlobalData.vPos1_1
                                                    Case vPoz1, vPoz4, vPoz6
                                                        vFlag4 = True
                                                    Case Else
                                                        vFlag4 = False
                                                End Select

                                                If vFlag4 Then
                                                    vPoz2 = myGlobalData.vPozicProtivnik24(vi15, 1)
                                                    vPoz6_3 = myGlobalData.vPozicProtivnik24(vi15, 4)
                                                    vPoz7_3 = myGlobalData.vPozicProtivnik24(vi15, 5)
                                                    vPoz5_3 = myGlobalData.vPozicProtivnik24(vi15, 2)

                                                    ' Unlike fProtection_3Z_4_3, only columns 1, 4 and 5
                                                    ' are tested here, with no comparison against the
                                                    ' candidate and no column-6 flag.
                                                    If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2))) And _
                                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz6_3))) And _
                                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz7_3))) Then


                                                        ' The first table-24 row that passes ends the
                                                        ' search, so table order decides which candidate
                                                        ' wins when several qualify.
                                                        myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                        vFlag3 = 1
                                                        Exit Sub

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

            Next
        End If
    End Sub

    'Защита 1, 4Z, 2, 2, 3, 2
    Private Sub fProtection_1_4Z_2_2_3_2()

        ' Works on table 13, whose columns 0, 3, 4 and 5 make a set of four positions. The search
        ' joins one table-30 hit, a table-20 row, three table-15 rows and one table-24 row, each
        ' keyed by set members and linked by shared cells.
        Dim vPoz1, vPoz2, vPoz3, vPoz4 As Integer
        Dim vPoz1_1, vPoz2_1, vPoz3_1, vPoz4_1, vPoz5_1, vPoz6_1 As Integer
        Dim vPoz7_1, vPoz8_1, vPoz9_1, vPoz10_1, vPoz11_1, vPoz12_1 As Integer
        Dim vPoz13_1, vPoz14_1, vPoz15_1, vPoz16_1, vPoz17_1, vPoz18_1 As Integer
        Dim vPoz1_2, vPoz2_2, vPoz3_2, vPoz4_2 As Integer
        Dim vPoz1_3, vPoz2_3, vPoz3_3, vPoz4_3, vPoz5_3 As Integer

        Dim vi12 As Integer

        ' Each table-13 row is tried in turn; the first row that completes the chain decides the
        ' result.
        For vi12 = 0 To myGlobalData.vNumPozicProtivnik13 - 1

            vPoz1_1 = myGlobalData.vPozicProtivnik13(vi12, 0)
            vPoz1 = myGlobalData.vPozicProtivnik13(vi12, 3)
            vPoz4 = myGlobalData.vPozicProtivnik13(vi12, 4)
            vPoz9_1 = myGlobalData.vPozicProtivnik13(vi12, 5)

            ' vPoz3_1 marks whether a set member was found in table 30; resetting it per row stops
            ' a hit for one row from carrying into the next.
            vPoz3_1 = 0

            Dim vi13, vi14, vi15, vi16, vi18 As Integer

            ' Only the first table-30 row keyed by a set member counts: its key goes into vPoz7_1
            ' and the scan stops there.
            For vi13 = 0 To myGlobalData.vNumPozicProtivnik30 - 1

                vPoz2_1 = myGlobalData.vPozicProtivnik30(vi13, 0)
                Select Case vPoz2_1
                    Case vPoz1_1, vPoz1, vPoz4, vPoz9_1
                        vPoz7_1 = myGlobalData.vPozicProtivnik30(vi13, 0)
                        vPoz3_1 = 1
                        ' Exit For here leaves the table-30 loop, not the Select, so later
                        ' table-30 rows holding other set members are never tried for this
                        ' table-13 row.
                        Exit For
                    Case Else
                End Select
            Next

            ' With no set member in table 30, the rest of the chain is skipped for this table-13
            ' row.
            If vPoz3_1 <> 0 Then

                ' vPoz6_1 is -1 until a table-20 row both matches vPoz7_1 and passes the column-1
                ' test, and it is reset for each row.
                For vi14 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    vPoz6_1 = -1
                    vPoz2_1 = myGlobalData.vPozicProtivnik20(vi14, 0)

                    ' vPoz2_1 is reused as a key holder by every loop below, so it is reloaded
                    ' from its own table each time before it is compared.
                    If vPoz2_1 = vPoz7_1 Then
                        vPoz5_1 = myGlobalData.vPozicProtivnik20(vi14, 1)

                        ' When it passes, vPoz6_1 takes the same value as vPoz7_1 and is used
                        ' below to exclude that key.
                        If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz5_1))) Then
                            vPoz6_1 = vPoz2_1

                            ' The first table-15 row (vi15) must be keyed by a set member other
                            ' than vPoz6_1; that key is kept in vPoz13_1.
                            For vi15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                vPoz2_1 = myGlobalData.vPozicProtivnik15(vi15, 0)

                                ' Without this exclusion the same position could serve both as the
                                ' table-30 key and as the first table-15 key.
                                If vPoz2_1 <> vPoz6_1 Then

                                    Select Case vPoz2_1
                                        Case vPoz1_1, vPoz1, vPoz4, vPoz9_1
                                            vPoz8_1 = 1
                                        Case Else
                                            vPoz8_1 = 0
                                    End Select

                                    ' vPoz8_1 serves as a 1/0 membership flag for the
                                    ' four-position set.
                                    If vPoz8_1 <> 0 Then
                                        vPoz13_1 = vPoz2_1
                                        vPoz4_1 = myGlobalData.vPozicProtivnik15(vi15, 1)
                                        vPoz11_1 = myGlobalData.vPozicProtivnik15(vi15, 2)
                                        vPoz14_1 = myGlobalData.vPozicProtivnik15(vi15, 6)
                                        vPoz16_1 = myGlobalData.vPozicProtivnik15(vi15, 7)

                                        ' Columns 1, 2, 6 and 7 of the vi15 row must all fail
                                        ' fAdvantage_prize_4Z; its columns 1 and 2 are later
                                        ' compared with the vi19 row.
                                        If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz4_1))) And _
                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz11_1))) And _
                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz14_1))) And _
                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz16_1))) Then
                                            ' vFlag4 is an Integer here, so assigning True stores
                                            ' -1 and False stores 0, and If treats any nonzero
                                            ' value as true.
                                            Dim vFlag4 As Integer

                                            ' The table-24 row needs a third set member as its
                                            ' key, different from both vPoz6_1 and vPoz13_1; that
                                            ' key is kept in vPoz15_1.
                                            For vi16 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                vPoz2_1 = myGlobalData.vPozicProtivnik24(vi16, 0)

                                                ' VB gives <> precedence over And, so this test
                                                ' reads as two separate inequalities joined by And.
                                                If vPoz2_1 <> vPoz6_1 And vPoz2_1 <> vPoz13_1 Then

                                                    Select Case vPoz2_1
                                                        Case vPoz1_1, vPoz1, vPoz4, vPoz9_1
                                                            vFlag4 = True
                                                        Case Else
                                                            vFlag4 = False
                                                    End Select

                                                    ' Column 2 is read into vPoz3 but plays no part in
                                                    ' the tests that follow.
                                                    If vFlag4 Then
                                                        vPoz15_1 = vPoz2_1
                                                        vPoz2 = myGlobalData.vPozicProtivnik24(vi16, 1)
                                                        vPoz17_1 = myGlobalData.vPozicProtivnik24(vi16, 4)
                                                        vPoz18_1 = myGlobalData.vPozicProtivnik24(vi16, 5)
                                                        vPoz3 = myGlobalData.vPozicProtivnik24(vi16, 2)

                                                        ' Only columns 1, 4 and 5 of the table-24 row are
                                                        ' screened before table 15 is searched again.
                                                        If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2))) And _
                                                            (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz17_1))) And _
                                                            (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz18_1))) Then

                                                            Dim vi19 As Integer


                                                            ' The second table-15 row (vi19) must be keyed by
                                                            ' vPoz15_1, the same position that keyed the
                                                            ' table-24 row.
                                                            For vi19 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                vPoz2_1 = myGlobalData.vPozicProtivnik15(vi19, 0)

                                                                If (vPoz2_1 = vPoz15_1) Then

                                                                    ' Column 3 must differ between the vi15 and vi19
                                                                    ' rows; the search allows nothing further when the
                                                                    ' two rows match there.
                                                                    If myGlobalData.vPozicProtivnik15(vi15, 3) <> myGlobalData.vPozicProtivnik15(vi19, 3) Then
                                                                        vPoz1_2 = myGlobalData.vPozicProtivnik15(vi19, 1)
                                                                        vPoz2_2 = myGlobalData.vPozicProtivnik15(vi19, 2)
                                                                        vPoz3_2 = myGlobalData.vPozicProtivnik15(vi19, 6)
                                                                        vPoz4_2 = myGlobalData.vPozicProtivnik15(vi19, 7)

                                                                        If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz1_2))) And _
                                                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2_2))) And _
                                                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz3_2))) And _
                                                                        (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz4_2))) Then

                                                                            ' vPoz5_3 = 0 followed by If vPoz5_3 = 0 always runs
                                                                            ' the first check; the second check runs only when
                                                                            ' the first found nothing.
                                                                            vPoz5_3 = 0

                                                                            If vPoz5_3 = 0 Then
                                                                                ' Finds a cell shared by the vi19 and vi15 rows. If
                                                                                ' vi15 has cells 40, 41 and vi19 has 41, 50, then
                                                                                ' vPoz1_2 = 41 matches and vPoz10_1 becomes 41.
                                                                                Select Case vPoz1_2
                                                                                    Case vPoz4_1, vPoz11_1
                                                                                        vFlag4 = True
                                                                                    Case Else
                                                                                        vFlag4 = False
                                                                                End Select

                                                                                If vFlag4 Then
                                                                                    vPoz10_1 = vPoz1_2
                                                                                    vPoz5_3 = 1
                                                                                End If
                                                                            End If

                                                                            ' Column 2 of vi19 is tried only when column 1 gave
                                                                            ' no match, so vPoz10_1 always holds the first
                                                                            ' shared cell in column order.
                                                                            If vPoz5_3 = 0 Then
                                                                                Select Case vPoz2_2
                                                                                    Case vPoz4_1, vPoz11_1
                                                                                        vFlag4 = True
                                                                                    Case Else
                                                                                        vFlag4 = False
                                                                                End Select

                                                                                If vFlag4 Then
                                                                                    vPoz10_1 = vPoz2_2
                                                                                    vPoz5_3 = 1
                                                                                End If
                                                                            End If

                                                                            ' Without a shared cell between vi15 and vi19, the
                                                                            ' third table-15 search is skipped.
                                                                            If vPoz5_3 = 1 Then

                                                                                ' The third table-15 row (vi18) must be keyed by
                                                                                ' vPoz13_1 again, so it is a second row for the same
                                                                                ' position as vi15.
                                                                                For vi18 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                    vPoz2_1 = myGlobalData.vPozicProtivnik15(vi18, 0)
                                                                                    If vPoz2_1 = vPoz13_1 Then
                                                                                        ' Column 3 of vi18 must differ from both vi15 and
                                                                                        ' vi19, so the three table-15 rows have three
                                                                                        ' different column-3 values.
                                                                                        If (myGlobalData.vPozicProtivnik15(vi15, 3) <> myGlobalData.vPozicProtivnik15(vi18, 3)) And
                                                                                           (myGlobalData.vPozicProtivnik15(vi19, 3) <> myGlobalData.vPozicProtivnik15(vi18, 3)) Then

                                                                                            vPoz1_3 = myGlobalData.vPozicProtivnik15(vi18, 1)
                                                                                            vPoz2_3 = myGlobalData.vPozicProtivnik15(vi18, 2)
                                                                                            vPoz3_3 = myGlobalData.vPozicProtivnik15(vi18, 6)
                                                                                            vPoz4_3 = myGlobalData.vPozicProtivnik15(vi18, 7)

                                                                                            If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz1_3))) And _
                                                                                            (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2_3))) And _
                                                                                            (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz3_3))) And _
                                                                                            (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz4_3))) Then

                                                                                                ' vi18 must share a cell with vi19 other than
                                                                                                ' vPoz10_1. Using vi19 cells 41, 50 with vPoz10_1 =
                                                                                                ' 41, a vi18 row with 41, 50 passes through 50,
                                                                                                ' while 41, 60 fails.
                                                                                                vPoz12_1 = 0

                                                                                                If vPoz12_1 = 0 Then
                                                                                                    If (vPoz1_3 <> vPoz10_1) Then
                                                                                                        Select Case vPoz1_3
                                                                                                            Case vPoz1_2, vPoz2_2
                                                                                                                vFlag4 = True
                                                                                                            Case Else
                                                                                                                vFlag4 = False
                                                                                                        End Select

                                                                                                        If vFlag4 Then
                                                                                                            vPoz12_1 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                End If


                                                                                                ' Column 2 of vi18 is checked only when column 1
                                                                                                ' gave no match, and it is subject to the same
                                                                                                ' vPoz10_1 exclusion.
                                                                                                If vPoz12_1 = 0 Then
                                                                                                    If (vPoz2_3 <> vPoz10_1) Then
                                                                                                        Select Case vPoz2_3
                                                                                                            Case vPoz1_2, vPoz2_2
                                                                                                                vFlag4 = True
                                                                                                            Case Else
                                                                                                                vFlag4 = False
                                                                                                        End Select

                                                                                                        If vFlag4 Then
                                                                                                            vPoz12_1 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                End If


                                                                                                ' The answer is vPoz7_1, the table-30 key found at
                                                                                                ' the start, not any of the cells compared in the
                                                                                                ' later steps.
                                                                                                If vPoz12_1 = 1 Then
                                                                                                    myGlobalData.vPozicIgrok = vPoz7_1
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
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

    End Sub

    ''' <summary>
    ''' Picks the first table-37 row whose column 1 equals vType and whose column-0 position passes
    ''' the prize function tied to that type.
    ''' </summary>
    Private Sub fProtection_Attack(ByVal vType As Integer)

        Dim vPoz1, vType1 As Integer

        ' The loop counter is the shared field myGlobalData.vvi, so its value changes for any
        ' other code that reads it.
        For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik37 - 1

            vType1 = myGlobalData.vPozicProtivnik37(myGlobalData.vvi, 1)

            ' Case vType lets only rows of the requested type through, so each call examines one
            ' type.
            Select Case vType1
                Case vType
                    vPoz1 = myGlobalData.vPozicProtivnik37(myGlobalData.vvi, 0)
                    ' And binds tighter than Or, so this means type 0 with fAdvantage_prize_4,
                    ' type 1 with fAdvantage_prize_3, or any other type with fAdvantage_prize_2.
                    ' The move rule applies only to type 0: it rejects only when vNumHod is below
                    ' 10 and vNumPozicIgrok24 is 12 or more, so vNumHod 5 with 12 entries fails
                    ' and vNumHod 10 passes. And and Or do not short-circuit, so each of the three
                    ' prize functions is called for every row of the requested type.
                    If (vType1 <> 1) And
                       (vType1 <> 0) And
                        fAdvantage_prize_2(vPoz1, -1) Or
                        (vType1 = 1) And
                        fAdvantage_prize_3(vPoz1, -1) Or
                       (vType1 = 0) And
                        fAdvantage_prize_4(vPoz1, -1) And
                      ((myGlobalData.vNumPozicIgrok24 < 12) And (vNumHod < 10) Or
                      (vNumHod >= 10)) Then

                        ' The row's position goes into vPozicIgrok, and the loop stops at the
                        ' first row that passes.
                        myGlobalData.vPozicIgrok = vPoz1
                        vFlag3 = 1
                        Exit Sub
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Runs one of two searches with the same shape: n = 2 uses the Igrok tables with
    ''' fAdvantage_loss and fNotToLoseAdvantage, n = 1 uses the Protivnik tables with
    ''' fAdvantage_prize_4Z, and any other n does nothing.
    ''' </summary>
    Private Sub fCombo7(ByVal n As Integer)
        Dim vi3, vi6, vi7, vi8 As Integer

        Dim vPoz1, vPoz2, vPoz3, vPoz10, vPoz12 As Integer
        Dim vPoz13, vPoz16, vPoz17, vPoz18, vPoz20 As Integer

        ' Because the n = 2 block exits the Sub on success, the n = 1 block that follows is never
        ' reached when n is 2.
        If n = 2 Then

            ' Each table-15 row puts its columns 0 to 2 into the shared fields vPos1, vPos2 and
            ' vPos3 as a triple that later keys must fall in.
            For vi6 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                myGlobalData.vPos1 = myGlobalData.vPozicIgrok15(vi6, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicIgrok15(vi6, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicIgrok15(vi6, 2)
                ' vPos2_1 is reset for each triple only, not for each table-20 row; it gets a new
                ' value each time a table-20 row passes.
                myGlobalData.vPos2_1 = -1

                ' Each table-20 row keyed by a triple member, whose column-1 cell fails
                ' fAdvantage_loss, supplies a key to exclude in the next step.
                For vi7 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(vi7, 0)

                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            vPoz10 = myGlobalData.vPozicIgrok20(vi7, 1)
                            If Not (myGlobalData.f2.fAdvantage_loss(vPoz10)) Then

                                ' Setting vPos2_1 to the key means the next loop ignores table-15
                                ' rows keyed by this same triple member.
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                For vi3 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(vi3, 0)

                                    ' The loop below writes vPos1_1 for table 24, but each pass
                                    ' reloads it here from table 15, so the inner writes do not
                                    ' affect this test.
                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                        Select Case myGlobalData.vPos1_1
                                            Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                ' The second table-15 row must differ from the
                                                ' triple's own row in column 3, so the triple's row
                                                ' cannot be used twice.
                                                If myGlobalData.vPozicIgrok15(vi3, 3) <> myGlobalData.vPozicIgrok15(vi6, 3) Then
                                                    vPoz2 = myGlobalData.vPozicIgrok15(vi3, 1)
                                                    vPoz3 = myGlobalData.vPozicIgrok15(vi3, 2)
                                                    vPoz16 = myGlobalData.vPozicIgrok15(vi3, 6)
                                                    vPoz18 = myGlobalData.vPozicIgrok15(vi3, 7)

                                                    ' Columns 1, 2, 6 and 7 of this second row must all
                                                    ' fail fAdvantage_loss; columns 1 and 2 become the
                                                    ' positions the table-24 search looks for.
                                                    If Not (myGlobalData.f2.fAdvantage_loss(vPoz2)) And _
                                                     Not (myGlobalData.f2.fAdvantage_loss(vPoz3)) And _
                                                     Not (myGlobalData.f2.fAdvantage_loss(vPoz16)) And _
                                                     Not (myGlobalData.f2.fAdvantage_loss(vPoz18)) Then

                                                        ' A table-24 row qualifies only when its key equals
                                                        ' column 1 or 2 of the second table-15 row.
                                                        For vi8 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(vi8, 0)

                                                            ' vPoz1 serves as a 1/0 match flag here, not as a
                                                            ' position.
                                                            Select Case myGlobalData.vPos1_1
                                                                Case vPoz2, vPoz3
                                                                    vPoz1 = 1
                                                                Case Else
                                                                    vPoz1 = 0
                                                            End Select

                                                            If vPoz1 = 1 Then

                                                                ' Columns 4, 5 and 1 are the cells tested, and
                                                                ' column 2 is passed to fNotToLoseAdvantage with
                                                                ' each of them.
                                                                vPoz12 = myGlobalData.vPozicIgrok24(vi8, 4)
                                                                vPoz13 = myGlobalData.vPozicIgrok24(vi8, 5)
                                                                vPoz17 = myGlobalData.vPozicIgrok24(vi8, 1)
                                                                vPoz20 = myGlobalData.vPozicIgrok24(vi8, 2)

                                                                ' Column 3 of the second table-15 row must differ
                                                                ' from both column 2 and column 3 of the table-24
                                                                ' row, and each of the three cells must fail
                                                                ' fAdvantage_loss and pass fNotToLoseAdvantage with
                                                                ' the fixed arguments -1 and 0.
                                                                If (myGlobalData.vPozicIgrok15(vi3, 3) <> myGlobalData.vPozicIgrok24(vi8, 2)) And _
                                                                    (myGlobalData.vPozicIgrok15(vi3, 3) <> myGlobalData.vPozicIgrok24(vi8, 3)) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_loss(vPoz12))) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_loss(vPoz13))) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_loss(vPoz17))) And _
                                                                     myGlobalData.f2.fNotToLoseAdvantage(vPoz12, vPoz20, -1, 0) And _
                                                                     myGlobalData.f2.fNotToLoseAdvantage(vPoz13, vPoz20, -1, 0) And _
                                                                     myGlobalData.f2.fNotToLoseAdvantage(vPoz17, vPoz20, -1, 0) Then

                                                                    ' The result is the table-24 key, which is one of
                                                                    ' the second table-15 row's column-1 or column-2
                                                                    ' cells, not a triple member.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    End If
                                Next
                            End If
                    End Select
                Next
            Next
        End If


        ' The search here follows the n = 2 steps on the Protivnik tables, with
        ' fAdvantage_prize_4Z replacing fAdvantage_loss.
        If n = 1 Then

            ' The same shared fields vPos1 to vPos3 and vPos2_1 are overwritten, so any values
            ' left from an earlier call are lost.
            For vi6 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                myGlobalData.vPos1 = myGlobalData.vPozicProtivnik15(vi6, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicProtivnik15(vi6, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicProtivnik15(vi6, 2)
                myGlobalData.vPos2_1 = -1

                For vi7 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(vi7, 0)

                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            vPoz10 = myGlobalData.vPozicProtivnik20(vi7, 1)
                            ' A table-20 row keyed by a triple member counts only when its
                            ' column-1 cell fails fAdvantage_prize_4Z.
                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz10)) Then

                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                For vi3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(vi3, 0)

                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                        Select Case myGlobalData.vPos1_1
                                            Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                ' As in the n = 2 search, the two table-15 rows must
                                                ' differ in column 3.
                                                If myGlobalData.vPozicProtivnik15(vi3, 3) <> myGlobalData.vPozicProtivnik15(vi6, 3) Then
                                                    vPoz2 = myGlobalData.vPozicProtivnik15(vi3, 1)
                                                    vPoz3 = myGlobalData.vPozicProtivnik15(vi3, 2)
                                                    vPoz16 = myGlobalData.vPozicProtivnik15(vi3, 6)
                                                    vPoz18 = myGlobalData.vPozicProtivnik15(vi3, 7)

                                                    If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz2))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz3))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz16))) And _
                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz18))) Then

                                                        ' Table-24 rows are matched against columns 1 and 2
                                                        ' of the second table-15 row, exactly as in the n =
                                                        ' 2 search.
                                                        For vi8 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(vi8, 0)

                                                            Select Case myGlobalData.vPos1_1
                                                                Case vPoz2, vPoz3
                                                                    vPoz1 = 1
                                                                Case Else
                                                                    vPoz1 = 0
                                                            End Select

                                                            If vPoz1 = 1 Then

                                                                vPoz12 = myGlobalData.vPozicProtivnik24(vi8, 4)
                                                                vPoz13 = myGlobalData.vPozicProtivnik24(vi8, 5)
                                                                vPoz17 = myGlobalData.vPozicProtivnik24(vi8, 1)

                                                                ' This search tests only the three cells against
                                                                ' fAdvantage_prize_4Z and has no fNotToLoseAdvantage
                                                                ' step; the column-3 comparisons match the n = 2
                                                                ' search.
                                                                If (myGlobalData.vPozicProtivnik15(vi3, 3) <> myGlobalData.vPozicProtivnik24(vi8, 2)) And _
                                                                    (myGlobalData.vPozicProtivnik15(vi3, 3) <> myGlobalData.vPozicProtivnik24(vi8, 3)) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz12))) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz13))) And _
                                                                    (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz17))) Then


                                                                    ' The first table-24 row that passes supplies the
                                                                    ' result, so the order of rows in the tables decides
                                                                    ' between equal candidates.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Exit Sub

                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    End If
                                Next
                            End If
                    End Select
                Next
            Next
        End If
    End Sub

End Class

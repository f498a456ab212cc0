' Searches four row tables for a chain of linked rows and, on the first chain that passes every
' cell test, writes the chain's starting key into vPozicIgrok and sets vFlag3 to 1. Its argument n
' picks the table set. With 2 it walks the vPozicIgrok24, 15, 27 and 12 tables and tests cells
' with f2.fAdvantage_loss; with 1 it walks the matching vPozicProtivnik tables and tests cells
' with f2.fAdvantage_prize_4Z. Each level is joined to the one above by a column-0 key equal to a
' value read higher up. The tables are only read, never written, so they and their row counts must
' be filled before the call. When no chain passes, the shared fields keep their previous values.
Partial Public Class myPriv1

    ''' <summary>
    ''' The result is a side effect on vPozicIgrok and vFlag3 followed by an early Exit Sub. Any n
    ''' other than 1 or 2 matches neither If, and the call has no effect. The two branches are
    ''' separate If blocks, so for a given n at most one runs. Rows of table 24 are tried from 0
    ''' upward and the first key that completes a chain is kept, so reordering rows or loops can
    ''' change which key is written.
    ''' </summary>
    Private Sub fCombo121(ByVal n As Integer)

        ' [oN] is shared scratch. Each loop writes its current row's column 0 into it and the next
        ' test reads it at once. The i0 and i1 blocks rely on it still holding the value from the
        ' loop just above them.
        Dim [oN] As Integer
        ' Column 0 of the current table-24 row. It must appear as column 0 of the first table-15
        ' row, it is passed to the final checks, and it is the value stored on success.
        Dim vKey24 As Integer
        ' Columns 4 and 5 of the current table-24 row; both must fail the cell test before any
        ' deeper table is searched.
        Dim vCagePoint_1, vCagePoint_2 As Integer
        ' The delta cages are columns 6 and 7 of the first matching table-15 row; the zeta cages
        ' are the same columns of the second table-15 row, found through its partners.
        Dim vDelta_Cage_1, vDelta_Cage_2, vZeta_Cage_1, vZeta_Cage_2 As Integer
        ' Integer locals start at 0 on each call, and each of these is filled from a table cell or
        ' copied from another on the current path before any test reads it.
        Dim vPoz150, vPoz151 As Integer, vPoz152, vPoz153, vPoz154, vPoz155, vPoz156, vPoz158, vPoz159 As Integer
        ' vPoz241 is column 1 of the table-24 row, the cell that a table-12 triple must contain;
        ' vPoz271 and vPoz272 are the two table-27 keys that table-12 rows are matched against.
        Dim vPoz241, vPoz270, vPoz271 As Integer
        ' vPoz121 and vPoz122 come from columns 2 and 3 of the table-24 row and act as exclusion
        ' cells for later levels; vPoz273 and vPoz274 are the table-27 pair compared with them.
        Dim vPoz272, vPoz273, vPoz274, vPoz121 As Integer, vPoz122 As Integer
        ' vPoz125, vPoz126 and vPoz1261 are the triple in columns 1 to 3 of a table-12 row;
        ' vPoz1262 and vPoz1263 are its cage cells in columns 4 and 5.
        Dim vPoz123, vPoz124, vPoz125, vPoz126, vPoz1261, vPoz1262, vPoz1263 As Integer
        ' vPoz127 and vPoz128 are the two triple members left after taking out vPoz241. vPoz180
        ' and vPoz181 are the final pair: the unmatched partner of the second table-15 row and the
        ' unmatched leftover.
        Dim vPoz127, vPoz128, vPoz180, vPoz181 As Integer
        ' i0 to i3 are one-shot flags. Each is reset to 0, the first branch that matches sets it
        ' to 1, and later branches are skipped once it is 1, so only the first matching case
        ' assigns.
        Dim i0, i1, i2, i3 As Integer
        ' Row index into table 24 for both branches; every other loop has its own index, so an
        ' inner loop never disturbs an outer one.
        Dim vPoz As Integer
        ' Row indexes for the own-side tables 15 (two separate scans), 27 and 12, used when n = 2.
        Dim vPozicIgrok151, vPozicIgrok153, vPozicIgrok271, vPozicIgrok122 As Integer
        ' Same roles as the own-side indexes, for the opponent-side tables used when n = 1.
        Dim vPozicProtivnik151, vPozicProtivnik153, vPozicProtivnik271, vPozicProtivnik122 As Integer

        'Combo 121
        'Орел

        If n = 2 Then

            'Ввод clique alfa
            For vPoz = 0 To vNumPozicIgrok24 - 1
                'input club prey
                vPoz241 = vPozicIgrok24(vPoz, 1)
                'Cage 1 to lock mate prey
                vCagePoint_1 = vPozicIgrok24(vPoz, 4)
                'Cage 2 to lock mate prey
                vCagePoint_2 = vPozicIgrok24(vPoz, 5)
                'who should not have a prey club
                vPoz121 = vPozicIgrok24(vPoz, 2)
                ' Columns 2 and 3 are read as a pair; later levels require cells from tables 15
                ' and 27 not to coincide with them.
                vPoz122 = vPozicIgrok24(vPoz, 3)
                'Challenger clique gamma
                vKey24 = vPozicIgrok24(vPoz, 0)
                'сli "Advantage" - loss
                If f2.fAdvantage_loss(vCagePoint_1) = False And f2.fAdvantage_loss(vCagePoint_2) = False Then

                    'challenger clique gamma
                    For vPozicIgrok151 = 0 To vNumPozicIgrok15 - 1
                        'challenger clique delta
                        [oN] = vPozicIgrok15(vPozicIgrok151, 0)

                        ' Only table-15 rows whose key equals vKey24 are expanded; with duplicate
                        ' keys, each matching row is tried in turn until one completes the chain.
                        If [oN] = vKey24 Then

                            'challenger clique epsilon
                            vPoz151 = vPozicIgrok15(vPozicIgrok151, 0)
                            'deltamate to input choose club prey
                            vPoz152 = vPozicIgrok15(vPozicIgrok151, 1)
                            ' Columns 1 and 2 of this row are the two partner keys used to find
                            ' the second table-15 row.
                            vPoz153 = vPozicIgrok15(vPozicIgrok151, 2)
                            ' Columns 6 and 7 are the delta cages; both must fail the cell test
                            ' together with the vPoz150 exclusions.
                            vDelta_Cage_1 = vPozicIgrok15(vPozicIgrok151, 6)
                            vDelta_Cage_2 = vPozicIgrok15(vPozicIgrok151, 7)
                            ' Column 3 must differ from vPoz121 and vPoz122. Further down it must
                            ' also differ from vPoz156 and from both table-27 cells.
                            vPoz150 = vPozicIgrok15(vPozicIgrok151, 3)

                            'Input - gamma and epsilon
                            'gamma and epsilon not on prey club
                            If vPoz150 <> vPoz121 And vPoz150 <> vPoz122 And f2.fAdvantage_loss(vDelta_Cage_1) = False And f2.fAdvantage_loss(vDelta_Cage_2) = False Then

                                'challenger clique gamma
                                For vPozicIgrok153 = 0 To vNumPozicIgrok15 - 1
                                    'challenger random gamma
                                    [oN] = vPozicIgrok15(vPozicIgrok153, 0)

                                    ' The same table 15 is scanned again, now for rows keyed by
                                    ' either partner of the first row; the first row itself can
                                    ' match if its own key equals one of its partners.
                                    If [oN] = vPoz152 Or [oN] = vPoz153 Then
                                        'challenger of mate in prey
                                        vPoz158 = vPozicIgrok15(vPozicIgrok153, 0)
                                        'challenger makes choice
                                        vPoz154 = vPozicIgrok15(vPozicIgrok153, 1)
                                        ' vPoz154 and vPoz155 are this row's partners; one of them
                                        ' must later equal a leftover triple member from table 12.
                                        vPoz155 = vPozicIgrok15(vPozicIgrok153, 2)
                                        'Cage 1 in mate in prey clique
                                        vZeta_Cage_1 = vPozicIgrok15(vPozicIgrok153, 6)
                                        'Cage 2 in mate in prey clique
                                        vZeta_Cage_2 = vPozicIgrok15(vPozicIgrok153, 7)
                                        'deltamate not on prey gamma point club version
                                        vPoz156 = vPozicIgrok15(vPozicIgrok153, 3)
                                        'Input - deltamate not on prey gamma point club version
                                        'deltamate not on club prey
                                        'zeta cage 1 not advantage_loss
                                        'zeta cage 2 not advantage_loss
                                        If vPoz156 <> vPoz121 _
                                            And _
                                            vPoz156 <> vPoz122 _
                                            And _
                                            vPoz156 <> vPoz150 _
                                            And _
                                            f2.fAdvantage_loss(vZeta_Cage_1) = False _
                                            And _
                                            f2.fAdvantage_loss(vZeta_Cage_2) = False Then

                                            ' The enclosing If already required [oN] to equal
                                            ' vPoz152 or vPoz153, so one of the next two blocks
                                            ' sets i0 to 1. When both partners are equal, the
                                            ' first block wins.
                                            i0 = 0

                                            If i0 = 0 Then
                                                If [oN] = vPoz152 Then
                                                    ' [oN] matched the first partner, so vPoz159 takes
                                                    ' the second.
                                                    vPoz159 = vPoz153
                                                    i0 = 1
                                                End If
                                            End If

                                            ' Skipped once the first block has matched, so vPoz159
                                            ' is written only once.
                                            If i0 = 0 Then
                                                If [oN] = vPoz153 Then
                                                    ' Example: partners 5 and 8 with [oN] = 8 miss the
                                                    ' first block and give vPoz159 = 5 here.
                                                    vPoz159 = vPoz152
                                                    i0 = 1
                                                End If
                                            End If

                                            ' Guards the table-27 search; everything below is
                                            ' keyed by vPoz158, the key of the second table-15
                                            ' row.
                                            If i0 = 1 Then

                                                If True Then
                                                    'challenger clique epsilon
                                                    For vPozicIgrok271 = 0 To vNumPozicIgrok27 - 1
                                                        'challenger clique delta
                                                        [oN] = vPozicIgrok27(vPozicIgrok271, 0)
                                                        'challenger member choose prey
                                                        If [oN] = vPoz158 Then
                                                            ' For a matching table-27 row, column 0 repeats the
                                                            ' key just matched and columns 1 and 2 are the two
                                                            ' keys looked up in table 12. Each matching row is
                                                            ' checked in turn.
                                                            vPoz270 = vPozicIgrok27(vPozicIgrok271, 0)
                                                            vPoz271 = vPozicIgrok27(vPozicIgrok271, 1)
                                                            vPoz272 = vPozicIgrok27(vPozicIgrok271, 2)
                                                            'delta 1 mate club
                                                            vPoz273 = vPozicIgrok27(vPozicIgrok271, 3)
                                                            'delta 2 mate club
                                                            vPoz274 = vPozicIgrok27(vPozicIgrok271, 4)

                                                            'input where menmber mate had the prey
                                                            'input vPoz273 or vPoz274 in clique alfa
                                                            If (vPoz273 = vPoz121 And vPoz274 = vPoz122 Or vPoz273 = vPoz122 And vPoz274 = vPoz121) Then
                                                            Else

                                                                'Input - challenger mate not place
                                                                If (vPoz273 <> vPoz150 And vPoz274 <> vPoz150 And vPoz273 <> vPoz156 And vPoz274 <> vPoz156) Then
                                                                    ' Reached only when the table-27 pair differs from
                                                                    ' the vPoz121/vPoz122 pair in either order and
                                                                    ' neither cell equals vPoz150 or vPoz156. And binds
                                                                    ' tighter than Or, so the skip test reads (273=121
                                                                    ' And 274=122) Or (273=122 And 274=121). Example:
                                                                    ' with 121=3 and 122=6, the pair 6,3 is skipped but
                                                                    ' 3,9 passes that test.
                                                                    For vPozicIgrok122 = 0 To vNumPozicIgrok12 - 1
                                                                        ' [oN] now takes table-12 keys, and the i1 block
                                                                        ' below reads this value.
                                                                        [oN] = vPozicIgrok12(vPozicIgrok122, 0)

                                                                        ' Table-12 rows keyed by either table-27 key are
                                                                        ' tried, so one table-27 row can lead to several
                                                                        ' table-12 rows.
                                                                        If [oN] = vPoz271 Or [oN] = vPoz272 Then

                                                                            ' Columns 1 to 3 form the triple searched for
                                                                            ' vPoz241; columns 4 and 5 are the cage cells tested
                                                                            ' next.
                                                                            vPoz124 = vPozicIgrok12(vPozicIgrok122, 0)
                                                                            vPoz125 = vPozicIgrok12(vPozicIgrok122, 1)
                                                                            vPoz126 = vPozicIgrok12(vPozicIgrok122, 2)
                                                                            vPoz1261 = vPozicIgrok12(vPozicIgrok122, 3)
                                                                            vPoz1262 = vPozicIgrok12(vPozicIgrok122, 4)
                                                                            vPoz1263 = vPozicIgrok12(vPozicIgrok122, 5)
                                                                            'Cage 1 not advantage_loss
                                                                            'Cage 2 not advantage_loss
                                                                            If f2.fAdvantage_loss(vPoz1262) = False And f2.fAdvantage_loss(vPoz1263) = False Then
                                                                                'Pure game 121 point
                                                                                i1 = 0

                                                                                ' As with i0, the enclosing test guarantees a match
                                                                                ' here, and vPoz123 is set to the table-27 key this
                                                                                ' row was not keyed by.
                                                                                If i1 = 0 Then
                                                                                    If [oN] = vPoz271 Then
                                                                                        vPoz123 = vPoz272
                                                                                        i1 = 1
                                                                                    End If
                                                                                End If

                                                                                If i1 = 0 Then
                                                                                    If [oN] = vPoz272 Then
                                                                                        vPoz123 = vPoz271
                                                                                        i1 = 1
                                                                                    End If
                                                                                End If

                                                                                If i1 = 1 Then

                                                                                    If True Then
                                                                                        'challenger take the prey
                                                                                        i2 = 0

                                                                                        ' Finds vPoz241 in the triple and keeps the other
                                                                                        ' two members in order. Columns are checked in the
                                                                                        ' order 1, 2, 3 and the search stops at the first
                                                                                        ' hit, so a triple holding vPoz241 twice uses its
                                                                                        ' first position. Example: triple (4, 7, 9) with
                                                                                        ' vPoz241 = 7 misses column 1, hits column 2 and
                                                                                        ' gives vPoz127 = 4 and vPoz128 = 9.
                                                                                        If i2 = 0 Then
                                                                                            'Input - member who choose was prey
                                                                                            If vPoz125 = vPoz241 Then
                                                                                                ' vPoz241 is in column 1, so the leftovers are
                                                                                                ' columns 2 and 3.
                                                                                                vPoz127 = vPoz126
                                                                                                vPoz128 = vPoz1261
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If i2 = 0 Then
                                                                                            'Input - member who choose was prey
                                                                                            If vPoz126 = vPoz241 Then
                                                                                                ' vPoz241 is in column 2, so the leftovers are
                                                                                                ' columns 1 and 3.
                                                                                                vPoz127 = vPoz125
                                                                                                vPoz128 = vPoz1261
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If i2 = 0 Then
                                                                                            'Input - member who choose was prey
                                                                                            If vPoz1261 = vPoz241 Then
                                                                                                ' vPoz241 is in column 3, so the leftovers are
                                                                                                ' columns 1 and 2.
                                                                                                vPoz127 = vPoz125
                                                                                                vPoz128 = vPoz126
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' If the triple does not contain vPoz241, i2 stays 0
                                                                                        ' and this table-12 row is dropped; the loop moves
                                                                                        ' on to the next row.
                                                                                        If i2 = 1 Then

                                                                                            ' Both leftover cells must fail the cell test; And
                                                                                            ' evaluates both calls even when the first one
                                                                                            ' already fails.
                                                                                            If f2.fAdvantage_loss(vPoz127) = False And f2.fAdvantage_loss(vPoz128) = False Then

                                                                                                'input were the delta clique didn't have a prey club
                                                                                                i3 = 0

                                                                                                ' Matches the leftover pair against the partners
                                                                                                ' vPoz154/vPoz155. The four cases run in a fixed
                                                                                                ' order, vPoz127 first, and the first hit decides.
                                                                                                ' vPoz180 becomes the partner that did not match and
                                                                                                ' vPoz181 the leftover that did not match.
                                                                                                ' Continuing the example, leftovers 4 and 9 with
                                                                                                ' partners 9 and 11 miss the first two cases, hit
                                                                                                ' the third (vPoz128 = vPoz154) and give vPoz180 =
                                                                                                ' 11, vPoz181 = 4.
                                                                                                If i3 = 0 Then
                                                                                                    If vPoz127 = vPoz154 Then
                                                                                                        ' vPoz127 equals the first partner, so the second
                                                                                                        ' partner and the other leftover are kept.
                                                                                                        vPoz180 = vPoz155
                                                                                                        vPoz181 = vPoz128
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz127 = vPoz155 Then
                                                                                                        ' vPoz127 equals the second partner, so the first
                                                                                                        ' partner and vPoz128 are kept.
                                                                                                        vPoz180 = vPoz154
                                                                                                        vPoz181 = vPoz128
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz128 = vPoz154 Then
                                                                                                        ' vPoz128 equals the first partner, so the second
                                                                                                        ' partner and vPoz127 are kept.
                                                                                                        vPoz180 = vPoz155
                                                                                                        vPoz181 = vPoz127
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz128 = vPoz155 Then
                                                                                                        ' vPoz128 equals the second partner, so the first
                                                                                                        ' partner and vPoz127 are kept.
                                                                                                        vPoz180 = vPoz154
                                                                                                        vPoz181 = vPoz127
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' When the leftovers and the partners share no cell,
                                                                                                ' i3 stays 0 and the next table-12 row is tried.
                                                                                                If i3 = 1 Then
                                                                                                    ' The two remaining cells must also fail the cell
                                                                                                    ' test before the final checks run.
                                                                                                    If f2.fAdvantage_loss(vPoz180) = False And f2.fAdvantage_loss(vPoz181) = False Then

                                                                                                        ' Final gate. And binds tighter than Or, so it needs
                                                                                                        ' fCourseIsResolved_2(vKey24, n) and then either
                                                                                                        ' Igrok = "+" with
                                                                                                        ' fCheck_DangerousCagesAtDagger(vKey24) False, or
                                                                                                        ' Igrok = "0"; any other Igrok value fails. And and
                                                                                                        ' Or do not short-circuit, so both helper calls run
                                                                                                        ' even when Igrok is "0".
                                                                                                        If f2.fCourseIsResolved_2(vKey24, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vKey24) = False Or Igrok = "0") Then
                                                                                                            ' The stored result is the table-24 key that started
                                                                                                            ' the chain, not any of the cells found deeper down.
                                                                                                            vPozicIgrok = vKey24
                                                                                                            ' vFlag3 = 1 marks that a candidate was stored;
                                                                                                            ' nothing in this method sets it back to 0 when no
                                                                                                            ' chain is found.
                                                                                                            vFlag3 = 1
                                                                                                            ' Leaving at once makes the first passing chain
                                                                                                            ' final and ends every enclosing loop.
                                                                                                            Exit Sub
                                                                                                        End If

                                                                                                    End If
                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    Next vPozicIgrok122

                                                                End If

                                                            End If

                                                        End If
                                                    Next vPozicIgrok271

                                                End If

                                            End If

                                        End If
                                    End If
                                Next vPozicIgrok153

                            End If
                        End If
                    Next vPozicIgrok151

                End If
            Next vPoz

        End If

        '1:1 version
        If n = 1 Then

            'Входим в клику alfa
            For vPoz = 0 To vNumPozicProtivnik24 - 1

                'input club prey
                vPoz241 = vPozicProtivnik24(vPoz, 1)
                'Cage 1 to lock mate prey
                vCagePoint_1 = vPozicProtivnik24(vPoz, 4)
                'Cage 2 to lock mate prey
                vCagePoint_2 = vPozicProtivnik24(vPoz, 5)
                'who should not have a prey club
                vPoz121 = vPozicProtivnik24(vPoz, 2)
                ' This uses the same column layout as the own-side table 24. The candidate is
                ' still kept in vKey24, and it is what gets written to vPozicIgrok.
                vPoz122 = vPozicProtivnik24(vPoz, 3)
                'challenger clique delta
                vKey24 = vPozicProtivnik24(vPoz, 0)

                'check for "Advantage" - win
                If f2.fAdvantage_prize_4Z(vCagePoint_1) = False And f2.fAdvantage_prize_4Z(vCagePoint_2) = False Then

                    'challenger clique gamma
                    For vPozicProtivnik151 = 0 To vNumPozicProtivnik15 - 1
                        'challenger clique delta
                        [oN] = vPozicProtivnik15(vPozicProtivnik151, 0)

                        ' Builds the same chain as the n = 2 branch, over the opponent-side tables
                        ' and with f2.fAdvantage_prize_4Z as the cell test; the key matched here
                        ' is column 0 of an opponent table-24 row.
                        If [oN] = vKey24 Then

                            'challenger clique epsilon
                            vPoz151 = vPozicProtivnik15(vPozicProtivnik151, 0)
                            'deltamate to input choose club prey
                            vPoz152 = vPozicProtivnik15(vPozicProtivnik151, 1)
                            ' Columns 1 and 2 give the partner keys, 6 and 7 the delta cages, and
                            ' 3 the cell kept apart from vPoz121, vPoz122 and later cells, as in
                            ' the own-side layout.
                            vPoz153 = vPozicProtivnik15(vPozicProtivnik151, 2)
                            vDelta_Cage_1 = vPozicProtivnik15(vPozicProtivnik151, 6)
                            vDelta_Cage_2 = vPozicProtivnik15(vPozicProtivnik151, 7)
                            vPoz150 = vPozicProtivnik15(vPozicProtivnik151, 3)

                            'вход - входим в gamma and epsilon
                            'if advantage_prize not prey club
                            If vPoz150 <> vPoz121 _
                                And _
                                vPoz150 <> vPoz122 _
                                And _
                                f2.fAdvantage_prize_4Z(vDelta_Cage_1) = False _
                                And _
                                f2.fAdvantage_prize_4Z(vDelta_Cage_2) = False Then

                                'входим в eзета
                                For vPozicProtivnik153 = 0 To vNumPozicProtivnik15 - 1
                                    'challenger клетка gamma
                                    [oN] = vPozicProtivnik15(vPozicProtivnik153, 0)

                                    ' Second scan of the opponent table 15, for rows keyed by
                                    ' either partner of the first row.
                                    If [oN] = vPoz152 Or [oN] = vPoz153 Then
                                        'challenger regular clique epsilon
                                        vPoz158 = vPozicProtivnik15(vPozicProtivnik153, 0)
                                        'challenger makes choice
                                        vPoz154 = vPozicProtivnik15(vPozicProtivnik153, 1)
                                        ' vPoz154 and vPoz155 are matched later against the
                                        ' table-12 leftovers.
                                        vPoz155 = vPozicProtivnik15(vPozicProtivnik153, 2)
                                        'Cage 1 in mate prey in clique alfa
                                        vZeta_Cage_1 = vPozicProtivnik15(vPozicProtivnik153, 6)
                                        'Cage 2 in mate prey in clique alfa
                                        vZeta_Cage_2 = vPozicProtivnik15(vPozicProtivnik153, 7)
                                        'deltamate not on prey delta  version
                                        vPoz156 = vPozicProtivnik15(vPozicProtivnik153, 3)

                                        'вход в deltamate not on prey delta point club version
                                        'if deltamate not on club prey
                                        If vPoz156 <> vPoz121 _
                                            And _
                                            vPoz156 <> vPoz122 _
                                            And _
                                            vPoz156 <> vPoz150 _
                                            And _
                                            f2.fAdvantage_prize_4Z(vZeta_Cage_1) = False _
                                            And _
                                            f2.fAdvantage_prize_4Z(vZeta_Cage_2) = False Then

                                            ' As on the own side, the enclosing If guarantees that
                                            ' one of the next two blocks sets i0.
                                            i0 = 0

                                            If i0 = 0 Then
                                                If [oN] = vPoz152 Then
                                                    vPoz159 = vPoz153
                                                    i0 = 1
                                                End If
                                            End If

                                            If i0 = 0 Then
                                                If [oN] = vPoz153 Then
                                                    vPoz159 = vPoz152
                                                    i0 = 1
                                                End If
                                            End If

                                            ' vPoz158, the key of the second table-15 row, is the
                                            ' key looked up in opponent table 27.
                                            If i0 = 1 Then

                                                If True Then

                                                    'входим в eзета
                                                    For vPozicProtivnik271 = 0 To vNumPozicProtivnik27 - 1

                                                        'challenger clique delta
                                                        [oN] = vPozicProtivnik27(vPozicProtivnik271, 0)
                                                        'challenger prey-point
                                                        If [oN] = vPoz158 Then

                                                            'challenger дельта клика
                                                            vPoz270 = vPozicProtivnik27(vPozicProtivnik271, 0)
                                                            'challenger club of prey
                                                            vPoz271 = vPozicProtivnik27(vPozicProtivnik271, 1)
                                                            'challenger club of prey
                                                            vPoz272 = vPozicProtivnik27(vPozicProtivnik271, 2)
                                                            'брат delta 1
                                                            vPoz273 = vPozicProtivnik27(vPozicProtivnik271, 3)
                                                            'брат delta 2
                                                            vPoz274 = vPozicProtivnik27(vPozicProtivnik271, 4)

                                                            'if входим в клетки vPoz273 or vPoz274 не точка club
                                                            If (vPoz273 = vPoz121 And vPoz274 = vPoz122 Or _
                                                                vPoz273 = vPoz122 And vPoz274 = vPoz121) Then
                                                            Else

                                                                'вход если challenger mate не точка
                                                                If vPoz273 <> vPoz150 _
                                                                    And _
                                                                    vPoz274 <> vPoz150 _
                                                                    And _
                                                                    vPoz273 <> vPoz156 _
                                                                    And _
                                                                    vPoz274 <> vPoz156 Then
                                                                    ' Entered only when the table-27 pair is not the
                                                                    ' vPoz121/vPoz122 pair in either order and avoids
                                                                    ' vPoz150 and vPoz156, with the same And-before-Or
                                                                    ' grouping as on the own side.
                                                                    For vPozicProtivnik122 = 0 To vNumPozicProtivnik12 - 1
                                                                        ' [oN] now holds opponent table-12 keys, which the
                                                                        ' i1 block below reads.
                                                                        [oN] = vPozicProtivnik12(vPozicProtivnik122, 0)

                                                                        ' Each opponent table-12 row keyed by either
                                                                        ' table-27 key is tried.
                                                                        If [oN] = vPoz271 Or [oN] = vPoz272 Then

                                                                            ' Same column layout as own-side table 12: the
                                                                            ' triple in columns 1 to 3 and the cage cells in 4
                                                                            ' and 5.
                                                                            vPoz124 = vPozicProtivnik12(vPozicProtivnik122, 0)
                                                                            vPoz125 = vPozicProtivnik12(vPozicProtivnik122, 1)
                                                                            vPoz126 = vPozicProtivnik12(vPozicProtivnik122, 2)
                                                                            vPoz1261 = vPozicProtivnik12(vPozicProtivnik122, 3)
                                                                            vPoz1262 = vPozicProtivnik12(vPozicProtivnik122, 4)
                                                                            vPoz1263 = vPozicProtivnik12(vPozicProtivnik122, 5)

                                                                            ' The cage cells use the prize test here, where the
                                                                            ' own side uses fAdvantage_loss.
                                                                            If f2.fAdvantage_prize_4Z(vPoz1262) = False And f2.fAdvantage_prize_4Z(vPoz1263) = False Then

                                                                                'чистая игра delta point
                                                                                i1 = 0

                                                                                ' vPoz123 takes the table-27 key this row was not
                                                                                ' keyed by; the enclosing test guarantees one of the
                                                                                ' two blocks matches.
                                                                                If i1 = 0 Then
                                                                                    If [oN] = vPoz271 Then
                                                                                        vPoz123 = vPoz272
                                                                                        i1 = 1
                                                                                    End If
                                                                                End If

                                                                                If i1 = 0 Then
                                                                                    If [oN] = vPoz272 Then
                                                                                        vPoz123 = vPoz271
                                                                                        i1 = 1
                                                                                    End If
                                                                                End If

                                                                                If i1 = 1 Then

                                                                                    If True Then

                                                                                        ' Locates vPoz241 in the triple in column order 1,
                                                                                        ' 2, 3; the first hit fixes vPoz127 and vPoz128.
                                                                                        i2 = 0

                                                                                        If i2 = 0 Then
                                                                                            'вход - участник выбравший точку club
                                                                                            If vPoz125 = vPoz241 Then
                                                                                                ' vPoz241 is in column 1, so columns 2 and 3 remain.
                                                                                                vPoz127 = vPoz126
                                                                                                vPoz128 = vPoz1261
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If i2 = 0 Then
                                                                                            'вход - участник выбравший точку club
                                                                                            If vPoz126 = vPoz241 Then
                                                                                                ' vPoz241 is in column 2, so columns 1 and 3 remain.
                                                                                                vPoz127 = vPoz125
                                                                                                vPoz128 = vPoz1261
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If i2 = 0 Then
                                                                                            'вход - участник выбравший точку club
                                                                                            If vPoz1261 = vPoz241 Then
                                                                                                ' vPoz241 is in column 3, so columns 1 and 2 remain.
                                                                                                vPoz127 = vPoz125
                                                                                                vPoz128 = vPoz126
                                                                                                i2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' A triple without vPoz241 leaves i2 at 0 and drops
                                                                                        ' this row.
                                                                                        If i2 = 1 Then

                                                                                            ' Both leftovers must fail the prize test before
                                                                                            ' they are compared with the partners.
                                                                                            If f2.fAdvantage_prize_4Z(vPoz127) = False And f2.fAdvantage_prize_4Z(vPoz128) = False Then

                                                                                                ' Same four ordered cases as on the own side.
                                                                                                ' Example: leftovers 4 and 9 with partners 11 and 4
                                                                                                ' miss the first case, hit the second (vPoz127 =
                                                                                                ' vPoz155) and give vPoz180 = 11, vPoz181 = 9.
                                                                                                i3 = 0

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz127 = vPoz154 Then
                                                                                                        ' The leftover vPoz127 matched vPoz154, so vPoz155
                                                                                                        ' and vPoz128 are kept.
                                                                                                        vPoz180 = vPoz155
                                                                                                        vPoz181 = vPoz128
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz127 = vPoz155 Then
                                                                                                        ' The leftover vPoz127 matched vPoz155, so vPoz154
                                                                                                        ' and vPoz128 are kept.
                                                                                                        vPoz180 = vPoz154
                                                                                                        vPoz181 = vPoz128
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz128 = vPoz154 Then
                                                                                                        ' The leftover vPoz128 matched vPoz154, so vPoz155
                                                                                                        ' and vPoz127 are kept.
                                                                                                        vPoz180 = vPoz155
                                                                                                        vPoz181 = vPoz127
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i3 = 0 Then
                                                                                                    If vPoz128 = vPoz155 Then
                                                                                                        ' The leftover vPoz128 matched vPoz155, so vPoz154
                                                                                                        ' and vPoz127 are kept.
                                                                                                        vPoz180 = vPoz154
                                                                                                        vPoz181 = vPoz127
                                                                                                        i3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' When no cell is shared, i3 stays 0 and the next
                                                                                                ' table-12 row is tried.
                                                                                                If i3 = 1 Then

                                                                                                    ' Final cell test on the unmatched partner and the
                                                                                                    ' unmatched leftover.
                                                                                                    If f2.fAdvantage_prize_4Z(vPoz180) = False And f2.fAdvantage_prize_4Z(vPoz181) = False Then

                                                                                                        ' Unlike the n = 2 gate, fCourseIsResolved_2 must
                                                                                                        ' pass for vKey24 both with n (here 1) and with 2,
                                                                                                        ' and then the same Igrok test applies. Every helper
                                                                                                        ' call in this expression runs, because And and Or
                                                                                                        ' do not short-circuit.
                                                                                                        If f2.fCourseIsResolved_2(vKey24, n) = True _
                                                                                                        And f2.fCourseIsResolved_2(vKey24, 2) = True _
                                                                                                        And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vKey24) = False Or Igrok = "0") Then

                                                                                                            vPozicIgrok = vKey24
                                                                                                            ' vFlag3 is set just as in the n = 2 branch, so
                                                                                                            ' these two fields alone do not show which branch
                                                                                                            ' found the key.
                                                                                                            vFlag3 = 1

                                                                                                            ' Exiting here ends the search on the first opponent
                                                                                                            ' chain that passes.
                                                                                                            Exit Sub

                                                                                                        End If

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                    End If
                                                                                End If

                                                                            End If

                                                                        End If

                                                                    Next vPozicProtivnik122

                                                                End If

                                                            End If

                                                        End If

                                                    Next vPozicProtivnik271

                                                End If

                                            End If

                                        End If

                                    End If

                                Next vPozicProtivnik153

                            End If

                        End If

                    Next vPozicProtivnik151

                End If

            Next vPoz

        End If

    End Sub

End Class

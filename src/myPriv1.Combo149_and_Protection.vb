Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the opponent tables for a chain of linked rows that starts at a cell vRP14Z from
    ''' table 20. Table 30 must list vRP14Z. A table 13 row must hold it in column 0, 3, 4 or 5.
    ''' Table 15 must have a row keyed by one of that row's other cells, and table 24 a row keyed by
    ''' one of the two cells still unused. A second table 15 row, keyed by the table 24 row, must
    ''' then share a column 1/2 value with the first. Only then is vRP14Z itself chosen as the move.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22()
        ' Every local here is an Integer that starts at 0 on entry. Each flag is set back to 0
        ' just before it is used, so a value left over from an earlier row cannot pick the branch
        ' for a later row. On any path that reaches the move, each cell variable is written before
        ' it is read.
        Dim vRP14Z, vPP11B As Integer
        Dim vOP12, vOP13, vSign14Z3 As Integer
        ' vSign14Z1R3C is the scratch key for every loop level: each loop writes column 0 of its
        ' current row into it before its Select Case. A level finishes its own comparisons before
        ' any deeper loop overwrites it, so those comparisons are never disturbed. vSign14Z2R3C
        ' holds column 5 of the table 13 row.
        Dim vSign14Z1R3C, vSign14Z2R3C As Integer
        Dim vRP12, vOP23 As Integer
        ' These hold one table 13 row. vSign7C and vKopieKod7C are its columns 8 and 9, which must
        ' both fail fAdvantage_prize_4Z before the row is used further.
        Dim vK13, vRP13, vOP33, vOP34, vSign7C, vKopieKod7C As Integer
        ' vCheck14Z1, vCheck14Z2 and vDouble_27 are the three table 13 cells left once the one
        ' equal to vRP14Z is set aside. Together they are the keys for the first table 15 search.
        Dim vCheck14Z1, vCheck14Z2, vDouble_27 As Integer
        ' These hold the first table 15 row: its key, columns 1 and 2 for the shared-value test at
        ' the end, column 3 (vP23) for the distinctness tests, and columns 6 and 7 for the
        ' fAdvantage_prize_4Z checks.
        Dim vK15, vO23, vO24, vP23, vKop7C1, vKopieKod7C_prot1 As Integer
        ' The two long-named variables carry the two cells left after the first table 15 key is
        ' removed. Either one may key the table 24 row.
        Dim vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22, vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1 As Integer
        ' These hold one table 24 row. Column 0 is in vK24. Columns 1, 4 and 5 are checked with
        ' fAdvantage_prize_4Z. Columns 2 and 3 go into vP24 and vR24 and are compared with column
        ' 3 of both table 15 rows. vOther24 is the carried cell that did not key this row.
        Dim vPP24, vO25, vO26, vP24, vR24, vK24, vOther24 As Integer
        ' The second table 15 row, read with the same column layout as the first one.
        Dim vK15a, vO27, vO28, vP25, vKop7C2, vKopieKod7C_prot2 As Integer
        ' vRest1 and vRest2 are the column 1/2 values of the two table 15 rows that are not shared
        ' between them.
        Dim vRest1, vRest2 As Integer
        ' Each flag records which of several mutually exclusive assignments has fired at its
        ' level. vFlag3 is not declared here; it is a class field written only when a move is
        ' chosen.
        Dim vFlag1, vFlag2, vFlag4, vFlag5 As Integer

        ' Rows are tried in table order and the routine leaves at the first complete chain, so an
        ' earlier row of vPozicProtivnik20 beats a later one.
        For i As Integer = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 is the candidate move. It is also the value sought in table 30 and in the
            ' four table 13 columns.
            vRP14Z = vPozicProtivnik20(i, 0)
            ' Column 1 goes to fPosRoundPos together with the candidate, and must itself fail
            ' fAdvantage_prize_4Z.
            vOP12 = vPozicProtivnik20(i, 1)
            vPP11B = vPozicProtivnik20(i, 3)
            vOP13 = vPozicProtivnik20(i, 4)
            vSign14Z3 = vPozicProtivnik20(i, 5)

            ' And does not stop early, so fAdvantage_prize_4Z(vOP12) is called even when
            ' fPosRoundPos is false. A row that fails this test costs no scan of the other tables.
            If f2.fPosRoundPos(vRP14Z, vOP12) And Not f2.fAdvantage_prize_4Z(vOP12) Then
                ' If no table 30 row equals vRP14Z, row i yields nothing. A table count of 0 makes
                ' this loop, like every loop here, run zero times.
                For w As Integer = 0 To vNumPozicProtivnik30 - 1
                    ' Table 30 serves only as a membership test for vRP14Z. No other column is
                    ' read, and each matching row runs the same search below again.
                    vSign14Z1R3C = vPozicProtivnik30(w, 0)
                    ' A Select Case with a single Case acts as an If test. A table 30 row with any
                    ' other value falls through and does nothing.
                    Select Case vSign14Z1R3C
                        Case vRP14Z
                            ' For each table 30 hit, every table 13 row is tried, not only rows
                            ' keyed by vRP14Z, because the match may sit in any of four columns.
                            For t As Integer = 0 To vNumPozicProtivnik13 - 1
                                ' Reusing vSign14Z1R3C here does not disturb the outer Select
                                ' Case, whose expression was evaluated once on entry. The outer
                                ' loop reloads it for the next w.
                                vSign14Z1R3C = vPozicProtivnik13(t, 0)
                                ' Columns 3, 4 and 5 are read here as match candidates. They also
                                ' supply the three cells that go on to the table 15 search.
                                vRP12 = vPozicProtivnik13(t, 3)
                                vOP23 = vPozicProtivnik13(t, 4)
                                vSign14Z2R3C = vPozicProtivnik13(t, 5)
                                ' The row qualifies when vRP14Z appears in any of columns 0, 3, 4
                                ' or 5.
                                Select Case vRP14Z
                                    ' A Case with several values succeeds when the test value
                                    ' equals any of them. One hit in any column is enough, and a
                                    ' row where vRP14Z appears twice still enters only once.
                                    Case vSign14Z1R3C, vRP12, vOP23, vSign14Z2R3C
                                        vK13 = vPozicProtivnik13(t, 0)
                                        vRP13 = vPozicProtivnik13(t, 3)
                                        vOP33 = vPozicProtivnik13(t, 4)
                                        vOP34 = vPozicProtivnik13(t, 5)
                                        ' Columns 8 and 9 decide, through the fAdvantage_prize_4Z
                                        ' test below, whether this table 13 row may take part in a
                                        ' chain.
                                        vSign7C = vPozicProtivnik13(t, 8)
                                        vKopieKod7C = vPozicProtivnik13(t, 9)

                                        ' Both calls run every time. A true result from either one
                                        ' rejects this table 13 row, and the next t is tried.
                                        If Not f2.fAdvantage_prize_4Z(vSign7C) And
                                            Not f2.fAdvantage_prize_4Z(vKopieKod7C) Then
                                            ' The first column holding vRP14Z wins, and the other
                                            ' three columns become the three cells tested next.
                                            ' Example: columns 0, 3, 4, 5 = 5, 7, 9, 11 with
                                            ' vRP14Z = 9 give vCheck14Z1 = 5, vCheck14Z2 = 7,
                                            ' vDouble_27 = 11. If vRP14Z also appears in a later
                                            ' column, that duplicate stays among the three.
                                            vFlag1 = 0
                                            ' Each of the four blocks runs only while vFlag1 is
                                            ' still 0. This acts like ElseIf: once one block has
                                            ' written the three cells, no later block can
                                            ' overwrite them.
                                            If vFlag1 = 0 Then
                                                ' Column 0 matched, so the three cells become
                                                ' columns 3, 4 and 5, in that order.
                                                If vRP14Z = vSign14Z1R3C Then
                                                    vCheck14Z1 = vRP12
                                                    vCheck14Z2 = vOP23
                                                    vDouble_27 = vSign14Z2R3C
                                                    vFlag1 = 1
                                                End If
                                            End If
                                            ' Reached only when column 0 did not match. Column 3
                                            ' is tested next, and columns 0, 4 and 5 become the
                                            ' cells.
                                            If vFlag1 = 0 Then
                                                If vRP14Z = vRP12 Then
                                                    vCheck14Z1 = vSign14Z1R3C
                                                    vCheck14Z2 = vOP23
                                                    vDouble_27 = vSign14Z2R3C
                                                    vFlag1 = 1
                                                End If
                                            End If
                                            ' Column 4 is tried third. On a match, columns 0 and 3
                                            ' become the first two cells and column 5 the third.
                                            If vFlag1 = 0 Then
                                                If vRP14Z = vOP23 Then
                                                    vCheck14Z1 = vSign14Z1R3C
                                                    vCheck14Z2 = vRP12
                                                    vDouble_27 = vSign14Z2R3C
                                                    vFlag1 = 1
                                                End If
                                            End If
                                            ' Column 5 is tried last. On a match, columns 0, 3 and
                                            ' 4 become the three cells in table order.
                                            If vFlag1 = 0 Then
                                                If vRP14Z = vSign14Z2R3C Then
                                                    vCheck14Z1 = vSign14Z1R3C
                                                    vCheck14Z2 = vRP12
                                                    vDouble_27 = vOP23
                                                    vFlag1 = 1
                                                End If
                                            End If
                                            ' The enclosing Case already found vRP14Z in one of
                                            ' the four columns, so one block above always set
                                            ' vFlag1 to 1. Every row that reaches this test passes
                                            ' it.
                                            If vFlag1 = 1 Then
                                                If True Then
                                                    ' Looks for a table 15 row keyed by any of the three
                                                    ' cells. Its columns 1, 2 and 3 (vO23, vO24, vP23)
                                                    ' are held for the tests made in loop y.
                                                    For v As Integer = 0 To vNumPozicProtivnik15 - 1
                                                        ' Table 15 is scanned from the start for every
                                                        ' qualifying table 13 row. The same table 15 row can
                                                        ' therefore be reached again through a different
                                                        ' table 13 row.
                                                        vSign14Z1R3C = vPozicProtivnik15(v, 0)
                                                        Select Case vSign14Z1R3C
                                                            ' A key equal to any of the three cells enters. If
                                                            ' two cells hold the same value, the row still
                                                            ' enters only once.
                                                            Case vCheck14Z1, vCheck14Z2, vDouble_27

                                                                vK15 = vPozicProtivnik15(v, 0)
                                                                vO23 = vPozicProtivnik15(v, 1)
                                                                ' Columns 1 and 2 of this row form the pair that the
                                                                ' second table 15 row must share a value with.
                                                                vO24 = vPozicProtivnik15(v, 2)
                                                                vKop7C1 = vPozicProtivnik15(v, 6)
                                                                vKopieKod7C_prot1 = vPozicProtivnik15(v, 7)
                                                                ' Column 3 of this row is the reference value that
                                                                ' the table 24 row and the second table 15 row must
                                                                ' both avoid.
                                                                vP23 = vPozicProtivnik15(v, 3)

                                                                ' Both calls are evaluated. A true result on column
                                                                ' 6 or column 7 skips this table 15 row.
                                                                If Not f2.fAdvantage_prize_4Z(vKop7C1) And
                                                                    Not f2.fAdvantage_prize_4Z(vKopieKod7C_prot1) Then
                                                                    ' Same pattern one level down: the cell that matched
                                                                    ' the key is dropped and the other two go on.
                                                                    ' Example: cells 5, 7, 11 with row key 7 give 5 and
                                                                    ' 11.
                                                                    vFlag2 = 0
                                                                    ' The cells are compared in the order vCheck14Z1,
                                                                    ' vCheck14Z2, vDouble_27. When two cells share the
                                                                    ' key value, the earliest in that order is the one
                                                                    ' removed.
                                                                    If vFlag2 = 0 Then
                                                                        ' Example: with cells 5, 7 and 5 and key 5, this
                                                                        ' first test matches and leaves 7 and 5. The
                                                                        ' duplicate 5 can therefore still key the table 24
                                                                        ' row.
                                                                        If vSign14Z1R3C = vCheck14Z1 Then
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22 = vCheck14Z2
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1 = vDouble_27
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag2 = 0 Then
                                                                        If vSign14Z1R3C = vCheck14Z2 Then
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22 = vCheck14Z1
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1 = vDouble_27
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag2 = 0 Then
                                                                        If vSign14Z1R3C = vDouble_27 Then
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22 = vCheck14Z1
                                                                            vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1 = vCheck14Z2
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    ' The Case on the three cells guarantees that one
                                                                    ' block above matched, so every row that reaches
                                                                    ' this test passes it.
                                                                    If vFlag2 = 1 Then
                                                                        If True Then
                                                                            ' The table 24 row must be keyed by one of the two
                                                                            ' remaining cells. Its columns 2 and 3 must both
                                                                            ' differ from vP23 of the table 15 row.
                                                                            For x As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                ' Table 24 rows are tried in table order for each
                                                                                ' accepted table 15 row. The first row that passes
                                                                                ' every later test ends the routine.
                                                                                vSign14Z1R3C = vPozicProtivnik24(x, 0)
                                                                                Select Case vSign14Z1R3C
                                                                                    Case vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22, vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1
                                                                                        ' Column 1 here, and columns 4 and 5 below, are the
                                                                                        ' three values passed to fAdvantage_prize_4Z in the
                                                                                        ' row test.
                                                                                        vPP24 = vPozicProtivnik24(x, 1)
                                                                                        vO25 = vPozicProtivnik24(x, 4)
                                                                                        vO26 = vPozicProtivnik24(x, 5)
                                                                                        ' Columns 2 and 3 are this row's pair of values.
                                                                                        ' Each must differ from column 3 of the first table
                                                                                        ' 15 row, and the second table 15 row's column 3
                                                                                        ' must differ from both.
                                                                                        vP24 = vPozicProtivnik24(x, 2)
                                                                                        vR24 = vPozicProtivnik24(x, 3)
                                                                                        ' vK24 equals the key just matched, so it is one of
                                                                                        ' the two carried cells. It then becomes the key for
                                                                                        ' the second table 15 search.
                                                                                        vK24 = vPozicProtivnik24(x, 0)

                                                                                        ' Example: vP23 = 6 with vP24 = 2 and vR24 = 6 fails
                                                                                        ' the second test, and the row is skipped. All five
                                                                                        ' tests are evaluated whatever their results.
                                                                                        If Not (vP24 = vP23) And Not (vR24 = vP23) And
                                                                                            Not f2.fAdvantage_prize_4Z(vPP24) And
                                                                                            Not f2.fAdvantage_prize_4Z(vO25) And
                                                                                            Not f2.fAdvantage_prize_4Z(vO26) Then
                                                                                            ' vOther24 is whichever of the two cells did not
                                                                                            ' match the key. If both cells are equal, the first
                                                                                            ' test wins and vOther24 equals the key itself.
                                                                                            vFlag4 = 0
                                                                                            If vFlag4 = 0 Then
                                                                                                ' Example: carried cells 7 and 11 with table 24 key
                                                                                                ' 11. The first test fails and the second sets
                                                                                                ' vOther24 = 7.
                                                                                                If vSign14Z1R3C = vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22 Then
                                                                                                    vOther24 = vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1
                                                                                                    vFlag4 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag4 = 0 Then
                                                                                                If vSign14Z1R3C = vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22_1 Then
                                                                                                    vOther24 = vParam14Z_14_11B_Plus_11B_12_Plus_11B_13_22_Plus_12_22
                                                                                                    vFlag4 = 1
                                                                                                End If
                                                                                            End If
                                                                                            ' The Case above guarantees that the key equals one
                                                                                            ' of the two carried cells, so vFlag4 is always 1
                                                                                            ' here.
                                                                                            If vFlag4 = 1 Then
                                                                                                ' The carried cell that did not key the table 24 row
                                                                                                ' must also fail fAdvantage_prize_4Z before the
                                                                                                ' second table 15 search starts.
                                                                                                If Not f2.fAdvantage_prize_4Z(vOther24) Then
                                                                                                    ' Second pass over table 15, this time keyed by
                                                                                                    ' column 0 of the table 24 row. Because vP25 must
                                                                                                    ' differ from vP23, the row already taken in loop v
                                                                                                    ' can never be accepted again here.
                                                                                                    For y As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                                                        ' The scan restarts at index 0 for each accepted
                                                                                                        ' table 24 row, so the second table 15 row is sought
                                                                                                        ' afresh each time.
                                                                                                        vSign14Z1R3C = vPozicProtivnik15(y, 0)
                                                                                                        Select Case vSign14Z1R3C
                                                                                                            ' vK24 is the table 24 key, which is one of the two
                                                                                                            ' cells carried down from the first table 15 row.
                                                                                                            Case vK24
                                                                                                                vK15a = vPozicProtivnik15(y, 0)
                                                                                                                ' Columns 1 and 2 of this row are matched against
                                                                                                                ' vO23 and vO24 of the first table 15 row in the
                                                                                                                ' shared-value test.
                                                                                                                vO27 = vPozicProtivnik15(y, 1)
                                                                                                                vO28 = vPozicProtivnik15(y, 2)
                                                                                                                vKop7C2 = vPozicProtivnik15(y, 6)
                                                                                                                vKopieKod7C_prot2 = vPozicProtivnik15(y, 7)
                                                                                                                ' vP25, column 3, is compared with vP23, vP24 and
                                                                                                                ' vR24 before the shared-value test is made.
                                                                                                                vP25 = vPozicProtivnik15(y, 3)

                                                                                                                ' vP25 must differ from vP23, vP24 and vR24.
                                                                                                                ' Together with the test on the table 24 row, no two
                                                                                                                ' of the table 15 rows and the table 24 row may
                                                                                                                ' share these column values.
                                                                                                                If Not (vP25 = vP23) And Not (vP25 = vP24) And Not (vP25 = vR24) And
                                                                                                                    Not f2.fAdvantage_prize_4Z(vKop7C2) And
                                                                                                                    Not f2.fAdvantage_prize_4Z(vKopieKod7C_prot2) Then
                                                                                                                    ' Finds a value common to the pairs (vO23, vO24) and
                                                                                                                    ' (vO27, vO28). vRest1 is the other member of the
                                                                                                                    ' first pair and vRest2 the other member of the
                                                                                                                    ' second. Example: vO23 = 4, vO24 = 8, vO27 = 8,
                                                                                                                    ' vO28 = 3 match on the second test, giving vRest1 =
                                                                                                                    ' 4 and vRest2 = 3. Pairs with no common value leave
                                                                                                                    ' vFlag5 at 0 and the row is passed over.
                                                                                                                    vFlag5 = 0
                                                                                                                    ' The checks run in the order (vO27, vO23), (vO27,
                                                                                                                    ' vO24), (vO28, vO23), (vO28, vO24). Example: vO23 =
                                                                                                                    ' 4, vO24 = 8, vO27 = 4, vO28 = 8 share both values;
                                                                                                                    ' the first check decides, giving vRest1 = 8 and
                                                                                                                    ' vRest2 = 8.
                                                                                                                    If vFlag5 = 0 Then
                                                                                                                        If vO27 = vO23 Then
                                                                                                                            vRest1 = vO24
                                                                                                                            vRest2 = vO28
                                                                                                                            vFlag5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Reached only when vO27 differs from vO23. If vO27
                                                                                                                    ' equals vO24, the unshared values are vO23 and
                                                                                                                    ' vO28.
                                                                                                                    If vFlag5 = 0 Then
                                                                                                                        If vO27 = vO24 Then
                                                                                                                            vRest1 = vO23
                                                                                                                            vRest2 = vO28
                                                                                                                            vFlag5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' vO27 matched neither value of the first pair, so
                                                                                                                    ' vO28 is tried next, against vO23 first.
                                                                                                                    If vFlag5 = 0 Then
                                                                                                                        If vO28 = vO23 Then
                                                                                                                            vRest1 = vO24
                                                                                                                            vRest2 = vO27
                                                                                                                            vFlag5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' This is the last possible match. If it also fails,
                                                                                                                    ' vFlag5 stays 0 and vRest1 and vRest2 keep whatever
                                                                                                                    ' they held before.
                                                                                                                    If vFlag5 = 0 Then
                                                                                                                        If vO28 = vO24 Then
                                                                                                                            vRest1 = vO23
                                                                                                                            vRest2 = vO27
                                                                                                                            vFlag5 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Only a pair of table 15 rows that share a column
                                                                                                                    ' 1/2 value continues. Otherwise the next y is
                                                                                                                    ' tried.
                                                                                                                    If vFlag5 = 1 Then
                                                                                                                        ' Both unshared values must fail
                                                                                                                        ' fAdvantage_prize_4Z. Both calls are made even if
                                                                                                                        ' the first is already true.
                                                                                                                        If Not f2.fAdvantage_prize_4Z(vRest1) And
                                                                                                                            Not f2.fAdvantage_prize_4Z(vRest2) Then
                                                                                                                            ' The move stored is vRP14Z from the outermost row,
                                                                                                                            ' not any cell found deeper in the chain. If
                                                                                                                            ' fCourseIsResolved_2 rejects it with 2, the search
                                                                                                                            ' simply goes on.
                                                                                                                            If f2.fCourseIsResolved_2(vRP14Z, 2) Then
                                                                                                                                ' vPozicIgrok and vFlag3 are not declared in this
                                                                                                                                ' routine, so they are class fields. They are the
                                                                                                                                ' only fields the routine writes.
                                                                                                                                vPozicIgrok = vRP14Z
                                                                                                                                ' vFlag3 is set to 1 only together with vPozicIgrok.
                                                                                                                                ' When no chain is found, neither field is touched.
                                                                                                                                vFlag3 = 1
                                                                                                                                ' Exit Sub leaves all six nested loops at once, so
                                                                                                                                ' no later row of any table is examined.
                                                                                                                                Exit Sub
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next y
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next x
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next v
                                                End If
                                            End If
                                        End If
                                End Select
                            Next t
                    End Select
                Next w
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Looks for a chain of rows in table 24 and table 27 and chooses column 0 of the table 27 row
    ''' as the move. With n = 2 it reads the player tables and checks values with fAdvantage_loss.
    ''' With n = 1 it reads the opponent tables and uses fAdvantage_prize_4Z. Any other n does
    ''' nothing and leaves vFlag3 and vPozicIgrok as they were.
    ''' </summary>
    Private Sub fCombo149(ByVal n As Integer)
        'use n=2 when used as simple protection, use n=1 when used as protection from in-row fault
        Dim vFlag1, vFlag2 As Integer
        ' These hold row m1 of table 24: column 1 in vPP23, columns 4 and 5 in vO24 and vO25, the
        ' column 2/3 pair in vP23 and vR23, and the key in vK24.
        Dim vPP23, vO24, vO25, vP23, vR23, vK24 As Integer
        ' Scratch key for every loop level. Each loop writes its current row's column 0 here
        ' before its Select Case.
        Dim vSign14Z1R3C As Integer
        ' These hold row m2 of table 24, in the same layout as m1. Its column 1 (vO23) keys the
        ' table 27 search.
        Dim vO23, vO26, vO27, vP25, vR25, vK24a As Integer
        ' These hold the table 27 row. Column 0 is the candidate move, columns 1 and 2 key row m3,
        ' and columns 3 and 4 form its pair.
        Dim vK27, vO30, vO31, vP30, vR30 As Integer
        ' These hold row m3 of table 24. vP24 is its column 1, which must fail the test function.
        ' vO28 and vO29 are columns 4 and 5, one of which must equal vK27.
        Dim vP24, vO28, vO29, vP26, vR26, vK25 As Integer
        ' vO31a is the table 27 cell that did not key m3. vK26 is whichever of m3's columns 4 and
        ' 5 is not vK27.
        Dim vO31a, vK26 As Integer

        ' n is compared with 2 and then with 1 and is not changed in between, so at most one of
        ' the two blocks runs per call.
        If n = 2 Then
            ' Row m1 is the start of the chain. It needs a second row m2 with the same column 0
            ' key but a different column 2/3 pair. Next comes a table 27 row keyed by column 1 of
            ' m2, and last a table 24 row keyed by column 1 or 2 of that table 27 row.
            For m1 As Integer = 0 To vNumPozicIgrok24 - 1
                ' Each m1 row is a possible start of a chain. Rows are tried in table order, and
                ' the first complete chain ends the call.
                vPP23 = vPozicIgrok24(m1, 1)
                vO24 = vPozicIgrok24(m1, 4)
                vO25 = vPozicIgrok24(m1, 5)
                vP23 = vPozicIgrok24(m1, 2)
                vR23 = vPozicIgrok24(m1, 3)
                vK24 = vPozicIgrok24(m1, 0)

                ' And and Or evaluate every operand, so each fAdvantage_loss call here runs even
                ' when an earlier one is already true.
                If Not f2.fAdvantage_loss(vPP23) And _
                    Not f2.fAdvantage_loss(vO24) And _
                    Not f2.fAdvantage_loss(vO25) Then
                    ' m2 scans the whole table, including m1 itself and the rows before it. The
                    ' pair test below is what keeps m2 apart from m1.
                    For m2 As Integer = 0 To vNumPozicIgrok24 - 1
                        vSign14Z1R3C = vPozicIgrok24(m2, 0)
                        Select Case vSign14Z1R3C
                            ' Only rows with m1's key go on. Example: with vK24 = 14, a row keyed
                            ' 14 enters and a row keyed 15 is skipped.
                            Case vK24
                                vO23 = vPozicIgrok24(m2, 1)
                                vO26 = vPozicIgrok24(m2, 4)
                                vO27 = vPozicIgrok24(m2, 5)
                                vP25 = vPozicIgrok24(m2, 2)
                                vR25 = vPozicIgrok24(m2, 3)
                                ' vK24a always equals vK24 here, because the Case has just matched
                                ' it.
                                vK24a = vPozicIgrok24(m2, 0)

                                ' The empty Then branch skips any row whose columns 2 and 3 form
                                ' the same pair as row m1, in either order. This also skips m1
                                ' itself, since the loop passes over it.
                                If (vP25 = vP23) And (vR25 = vR23) Or _
                                    (vP25 = vR23) And (vR25 = vP23) Then
                                Else
                                    ' Columns 4 and 5 of m2 must both fail fAdvantage_loss. Both
                                    ' calls are made.
                                    If Not f2.fAdvantage_loss(vO26) And _
                                    Not f2.fAdvantage_loss(vO27) Then

                                        ' For each accepted m2, all of table 27 is scanned from
                                        ' its first row.
                                        For t As Integer = 0 To vNumPozicIgrok27 - 1
                                            vSign14Z1R3C = vPozicIgrok27(t, 0)
                                            Select Case vSign14Z1R3C
                                                ' The table 27 row is keyed by column 1 of row m2,
                                                ' not by the shared key vK24.
                                                Case vO23
                                                    vK27 = vPozicIgrok27(t, 0)
                                                    vO30 = vPozicIgrok27(t, 1)
                                                    vO31 = vPozicIgrok27(t, 2)
                                                    vP30 = vPozicIgrok27(t, 3)
                                                    ' vP30 and vR30 are compared below as an unordered
                                                    ' pair with the pairs of m1 and m2.
                                                    vR30 = vPozicIgrok27(t, 4)

                                                    ' The table 27 pair in columns 3/4 must differ, in
                                                    ' either order, from the pairs of both m1 and m2.
                                                    If (vP30 = vP23) And (vR30 = vR23) Or _
                                                        (vP30 = vR23) And (vR30 = vP23) Or _
                                                        (vP30 = vP25) And (vR30 = vR25) Or _
                                                        (vP30 = vR25) And (vR30 = vP25) Or _
                                                        (vP30 = vP25) And (vR30 = vR25) Or _
                                                        (vP30 = vR25) And (vR30 = vP25) Then
                                                    Else
                                                        If True Then
                                                            ' The m3 row must carry the table 27 pair while
                                                            ' differing from the pairs of m1 and m2. It
                                                            ' therefore can never be m1 or m2, although it scans
                                                            ' the same table.
                                                            For m3 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                vSign14Z1R3C = vPozicIgrok24(m3, 0)
                                                                Select Case vSign14Z1R3C
                                                                    ' The row may be keyed by either of the table 27
                                                                    ' row's two cells. Which one matched decides vO31a
                                                                    ' below.
                                                                    Case vO30, vO31
                                                                        ' Column 1 of m3 is checked with fAdvantage_loss
                                                                        ' together with the pair-equality test that follows.
                                                                        vP24 = vPozicIgrok24(m3, 1)
                                                                        vO28 = vPozicIgrok24(m3, 4)
                                                                        vO29 = vPozicIgrok24(m3, 5)
                                                                        vP26 = vPozicIgrok24(m3, 2)
                                                                        vR26 = vPozicIgrok24(m3, 3)
                                                                        ' Example: with an m1 pair of (3, 8), an m3 pair of
                                                                        ' (8, 3) counts as equal and is rejected, while (3,
                                                                        ' 9) passes this test.
                                                                        vK25 = vPozicIgrok24(m3, 0)

                                                                        ' The m3 row's pair must likewise differ from the
                                                                        ' pairs of m1 and m2.
                                                                        If (vP26 = vP23) And (vR26 = vR23) Or _
                                                                        (vP26 = vR23) And (vR26 = vP23) Or _
                                                                        (vP26 = vP25) And (vR26 = vR25) Or _
                                                                        (vP26 = vR25) And (vR26 = vP25) Or _
                                                                        (vP26 = vP25) And (vR26 = vR25) Or _
                                                                        (vP26 = vR25) And (vR26 = vP25) Then
                                                                        Else
                                                                            ' The m3 row must carry the same pair as the table
                                                                            ' 27 row, in either order.
                                                                            If ((vP26 = vP30) And (vR26 = vR30) Or _
                                                                            (vP26 = vR30) And (vR26 = vP30)) And Not f2.fAdvantage_loss(vP24) Then
                                                                                ' vO31a is whichever of vO30 and vO31 did not key
                                                                                ' the m3 row.
                                                                                vFlag1 = 0

                                                                                ' The Case on vO30 and vO31 guarantees that one of
                                                                                ' the two tests matches, so vFlag1 always ends at 1.
                                                                                ' When vO30 equals vO31, the first test wins and
                                                                                ' vO31a equals the key.
                                                                                If vFlag1 = 0 Then
                                                                                    If vSign14Z1R3C = vO30 Then
                                                                                        vO31a = vO31
                                                                                        vFlag1 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag1 = 0 Then
                                                                                    If vSign14Z1R3C = vO31 Then
                                                                                        vO31a = vO30
                                                                                        vFlag1 = 1
                                                                                    End If
                                                                                End If

                                                                                If vFlag1 = 1 Then
                                                                                    ' vO31a must fail fAdvantage_loss before vK26 is
                                                                                    ' worked out.
                                                                                    If Not f2.fAdvantage_loss(vO31a) Then
                                                                                        ' vK26 is the member of vO28 and vO29 that is not
                                                                                        ' vK27. If neither equals vK27, this row gives no
                                                                                        ' move.
                                                                                        vFlag2 = 0

                                                                                        ' Example: vK27 = 9 with vO28 = 9 and vO29 = 4 gives
                                                                                        ' vK26 = 4. With vO28 = 5 and vO29 = 4, neither test
                                                                                        ' matches and vFlag2 stays 0.
                                                                                        If vFlag2 = 0 Then
                                                                                            If vO28 = vK27 Then
                                                                                                vK26 = vO29
                                                                                                vFlag2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vFlag2 = 0 Then
                                                                                            If vO29 = vK27 Then
                                                                                                vK26 = vO28
                                                                                                vFlag2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' Only an m3 row whose column 4 or 5 equals the
                                                                                        ' table 27 key reaches the final checks.
                                                                                        If vFlag2 = 1 Then
                                                                                            ' vK26 must fail fAdvantage_loss before the
                                                                                            ' candidate vK27 is put to fCourseIsResolved_2.
                                                                                            If Not f2.fAdvantage_loss(vK26) Then
                                                                                                ' Because And binds tighter than Or, this reads as
                                                                                                ' (Igrok "+" and not fCheck_DangerousCagesAtDagger)
                                                                                                ' or Igrok "0". Any other Igrok value rejects the
                                                                                                ' move. fCheck_DangerousCagesAtDagger is still
                                                                                                ' called when Igrok is "0", since Or does not stop
                                                                                                ' early.
                                                                                                If f2.fCourseIsResolved_2(vK27, n) And _
                                                                                                    (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vK27) Or _
                                                                                                    Igrok = "0") Then
                                                                                                    ' The move is column 0 of the table 27 row. The
                                                                                                    ' first complete chain in table order wins.
                                                                                                    vPozicIgrok = vK27
                                                                                                    ' vFlag3 is set only together with vPozicIgrok. A
                                                                                                    ' call that finds no chain leaves both fields
                                                                                                    ' unchanged.
                                                                                                    vFlag3 = 1
                                                                                                    ' Exit Sub leaves the four nested loops at once. The
                                                                                                    ' n = 1 block below is skipped, and it would not run
                                                                                                    ' for n = 2 in any case.
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next m3

                                                        End If
                                                    End If
                                            End Select
                                        Next t
                                    End If
                                End If
                        End Select
                    Next m2
                End If
            Next m1
        End If

        ' Reached only when n is 1. The n = 2 block above has then done nothing, so this is the
        ' only search made in such a call.
        If n = 1 Then
            ' Same chain as the n = 2 block, run on the opponent tables with fAdvantage_prize_4Z
            ' in place of fAdvantage_loss.
            For m1 As Integer = 0 To vNumPozicProtivnik24 - 1
                ' The opponent table 24 is read with the same column layout as the player table 24
                ' above: key in 0, pair in 2 and 3, tested values in 1, 4 and 5.
                vPP23 = vPozicProtivnik24(m1, 1)
                vO24 = vPozicProtivnik24(m1, 4)
                vO25 = vPozicProtivnik24(m1, 5)
                vP23 = vPozicProtivnik24(m1, 2)
                vR23 = vPozicProtivnik24(m1, 3)
                vK24 = vPozicProtivnik24(m1, 0)

                ' All three fAdvantage_prize_4Z calls run. A true result on any of them rejects
                ' row m1.
                If Not f2.fAdvantage_prize_4Z(vPP23) And _
                    Not f2.fAdvantage_prize_4Z(vO24) And _
                    Not f2.fAdvantage_prize_4Z(vO25) Then
                    ' m2 may be any row with m1's key, read from the start of the table, so rows
                    ' before m1 are candidates too.
                    For m2 As Integer = 0 To vNumPozicProtivnik24 - 1
                        vSign14Z1R3C = vPozicProtivnik24(m2, 0)
                        Select Case vSign14Z1R3C
                            Case vK24
                                vO23 = vPozicProtivnik24(m2, 1)
                                vO26 = vPozicProtivnik24(m2, 4)
                                vO27 = vPozicProtivnik24(m2, 5)
                                vP25 = vPozicProtivnik24(m2, 2)
                                vR25 = vPozicProtivnik24(m2, 3)
                                ' vK24a equals vK24 once the Case has matched.
                                vK24a = vPozicProtivnik24(m2, 0)

                                ' As in the n = 2 block, this skips m1 itself and any row whose
                                ' column 2/3 pair equals m1's, in either order.
                                If (vP25 = vP23) And (vR25 = vR23) Or _
                                    (vP25 = vR23) And (vR25 = vP23) Then
                                Else
                                    ' Columns 4 and 5 of m2 must both fail fAdvantage_prize_4Z
                                    ' before table 27 is searched.
                                    If Not f2.fAdvantage_prize_4Z(vO26) And _
                                    Not f2.fAdvantage_prize_4Z(vO27) Then

                                        ' Table 27 rows keyed by m2's column 1 are sought. For
                                        ' each accepted m2, the scan starts over at the first row.
                                        For t As Integer = 0 To vNumPozicProtivnik27 - 1
                                            vSign14Z1R3C = vPozicProtivnik27(t, 0)
                                            Select Case vSign14Z1R3C
                                                Case vO23
                                                    vK27 = vPozicProtivnik27(t, 0)
                                                    vO30 = vPozicProtivnik27(t, 1)
                                                    vO31 = vPozicProtivnik27(t, 2)
                                                    vP30 = vPozicProtivnik27(t, 3)
                                                    ' Columns 3 and 4 of the table 27 row are its pair,
                                                    ' and columns 1 and 2 key row m3. Example: a row (6,
                                                    ' 2, 4, 1, 5) offers keys 2 and 4 and pair (1, 5).
                                                    vR30 = vPozicProtivnik27(t, 4)

                                                    ' The table 27 pair must differ from the pairs of m1
                                                    ' and m2, in either order.
                                                    If (vP30 = vP23) And (vR30 = vR23) Or _
                                                        (vP30 = vR23) And (vR30 = vP23) Or _
                                                        (vP30 = vP25) And (vR30 = vR25) Or _
                                                        (vP30 = vR25) And (vR30 = vP25) Or _
                                                        (vP30 = vP25) And (vR30 = vR25) Or _
                                                        (vP30 = vR25) And (vR30 = vP25) Then
                                                    Else
                                                        If True Then
                                                            ' As in the n = 2 block, m3 must hold the table 27
                                                            ' pair while differing from the pairs of m1 and m2,
                                                            ' so it is never m1 or m2.
                                                            For m3 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                vSign14Z1R3C = vPozicProtivnik24(m3, 0)
                                                                Select Case vSign14Z1R3C
                                                                    Case vO30, vO31
                                                                        vP24 = vPozicProtivnik24(m3, 1)
                                                                        vO28 = vPozicProtivnik24(m3, 4)
                                                                        vO29 = vPozicProtivnik24(m3, 5)
                                                                        vP26 = vPozicProtivnik24(m3, 2)
                                                                        vR26 = vPozicProtivnik24(m3, 3)
                                                                        ' vK25 holds whichever of vO30 and vO31 keyed this
                                                                        ' row.
                                                                        vK25 = vPozicProtivnik24(m3, 0)

                                                                        ' The m3 row's pair must differ from the pairs of m1
                                                                        ' and m2.
                                                                        If (vP26 = vP23) And (vR26 = vR23) Or _
                                                                        (vP26 = vR23) And (vR26 = vP23) Or _
                                                                        (vP26 = vP25) And (vR26 = vR25) Or _
                                                                        (vP26 = vR25) And (vR26 = vP25) Or _
                                                                        (vP26 = vP25) And (vR26 = vR25) Or _
                                                                        (vP26 = vR25) And (vR26 = vP25) Then
                                                                        Else
                                                                            ' The m3 row must carry the same pair as the table
                                                                            ' 27 row, in either order.
                                                                            If ((vP26 = vP30) And (vR26 = vR30) Or _
                                                                            (vP26 = vR30) And (vR26 = vP30)) And _
                                                                            Not f2.fAdvantage_prize_4Z(vP24) Then
                                                                                ' vO31a is whichever of vO30 and vO31 did not key
                                                                                ' the m3 row.
                                                                                vFlag1 = 0

                                                                                ' One of the two tests always matches because of the
                                                                                ' Case on vO30 and vO31, so vFlag1 always ends at 1.
                                                                                If vFlag1 = 0 Then
                                                                                    If vSign14Z1R3C = vO30 Then
                                                                                        vO31a = vO31
                                                                                        vFlag1 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag1 = 0 Then
                                                                                    If vSign14Z1R3C = vO31 Then
                                                                                        vO31a = vO30
                                                                                        vFlag1 = 1
                                                                                    End If
                                                                                End If

                                                                                If vFlag1 = 1 Then
                                                                                    ' vO31a must fail fAdvantage_prize_4Z before vK26 is
                                                                                    ' worked out.
                                                                                    If Not f2.fAdvantage_prize_4Z(vO31a) Then
                                                                                        ' vK26 is the member of vO28 and vO29 that is not
                                                                                        ' vK27. If neither equals vK27, nothing is chosen
                                                                                        ' from this row.
                                                                                        vFlag2 = 0

                                                                                        ' Example: vK27 = 6 with vO28 = 2 and vO29 = 6 fails
                                                                                        ' this test, and the second test then gives vK26 =
                                                                                        ' 2.
                                                                                        If vFlag2 = 0 Then
                                                                                            If vO28 = vK27 Then
                                                                                                vK26 = vO29
                                                                                                vFlag2 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If vFlag2 = 0 Then
                                                                                            If vO29 = vK27 Then
                                                                                                vK26 = vO28
                                                                                                vFlag2 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If vFlag2 = 1 Then
                                                                                            ' vK26 must fail fAdvantage_prize_4Z before the
                                                                                            ' candidate is put to fCourseIsResolved_2.
                                                                                            If Not f2.fAdvantage_prize_4Z(vK26) Then
                                                                                                ' Here n is 1, so the move must pass
                                                                                                ' fCourseIsResolved_2 with both 1 and 2, while the n
                                                                                                ' = 2 block asks only for 2. The Igrok test reads as
                                                                                                ' in the n = 2 block.
                                                                                                If f2.fCourseIsResolved_2(vK27, n) And _
                                                                                                    f2.fCourseIsResolved_2(vK27, 2) And _
                                                                                                    (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vK27) Or _
                                                                                                    Igrok = "0") Then
                                                                                                    ' The stored move is the table 27 key, as in the n =
                                                                                                    ' 2 block, and not any table 24 value.
                                                                                                    vPozicIgrok = vK27
                                                                                                    ' Both fields change only here.
                                                                                                    vFlag3 = 1
                                                                                                    ' Exit Sub ends the whole call at the first complete
                                                                                                    ' chain, so later rows of m1, m2, t and m3 are never
                                                                                                    ' examined.
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next m3

                                                        End If
                                                    End If
                                            End Select
                                        Next t
                                    End If
                                End If
                        End Select
                    Next m2
                End If
            Next m1
        End If

    End Sub

End Class

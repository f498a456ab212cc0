' Searches the position tables kept in myGlobalData for one multi-row pattern and, when it finds
' it, stores a chosen position in vPozicIgrok and sets vFlag3 to 1. Each table is a
' two-dimensional Integer array whose row count sits in a matching vNum field, and column 0 of a
' row is the key that joins rows across tables. fCombo154 runs one nested join twice: over the
' vPozicIgrok tables, filtered with fAdvantage_loss, when n is 2, and over the vPozicProtivnik
' tables, filtered with fAdvantage_prize_4Z, when n is 1.
' fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_34Z runs a different join over the vPozicProtivnik
' tables only. Both methods leave at the first match, so row order in the tables decides the
' winner, and neither method writes vPozicIgrok or vFlag3 when nothing matches, so their old
' values survive such a call.
Partial Public Class myPriv1


    ''' <summary>
    ''' n selects the side. 2 walks the vPozicIgrok tables and 1 walks the vPozicProtivnik tables;
    ''' any other value returns without touching anything. n is also passed on to
    ''' fCourseIsResolved_2. The search is a chain of nested loops. It takes a table-20 row, then a
    ''' table-24 row on the same key, then two distinct table-15 rows on that key, then a table-27
    ''' row reached through the second table-15 row. Every position derived along the way is
    ''' filtered before the final test.
    ''' </summary>
    Private Sub fCombo154(ByVal n As Integer)
        'Защита.
        If n = 2 Then
            ' Outer loop over table-20 rows. Every later table is joined back to this row's column
            ' 0, and its columns 1, 3, 4 and 5 feed the checks below.
            For vvPoz20 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                Dim vvPoz20Pos00a As Integer = myGlobalData.vPozicIgrok20(vvPoz20, 0),
                        vvPoz20Pos01a As Integer = myGlobalData.vPozicIgrok20(vvPoz20, 1),
                        vvPoz20Pos03a As Integer = myGlobalData.vPozicIgrok20(vvPoz20, 3),
                        vvPoz20Pos04a As Integer = myGlobalData.vPozicIgrok20(vvPoz20, 4),
                        vvPoz20Pos05a As Integer = myGlobalData.vPozicIgrok20(vvPoz20, 5)

                ' A table-20 row is dropped at once, before any inner table is scanned, when
                ' fAdvantage_loss returns True for its column 1. The same function later filters
                ' every derived position in this block.
                If Not myGlobalData.f2.fAdvantage_loss(vvPoz20Pos01a) Then

                    ' The whole of table 24 is scanned for each table-20 row. Several table-24
                    ' rows can share the key, and each one that does is tried in turn.
                    For vvPoz24 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        Dim vvPoz24Pos00 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 0)
                        ' The key comparison comes first, so the other columns of table-24 rows on
                        ' other keys are never read.
                        If vvPoz24Pos00 = vvPoz20Pos00a Then

                            ' Columns 4 and 5 are kept for the last step, where one of them must
                            ' equal column 1 of the table-20 row and the other becomes dec109_11.
                            Dim vvPoz24Pos01 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 1),
                                vvPoz24Pos04 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 4),
                                vvPoz24Pos05 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 5),
                                vvPoz24Pos02 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 2),
                                vvPoz24Pos03 As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 3),
                                vvPoz24Pos00a As Integer = myGlobalData.vPozicIgrok24(vvPoz24, 0)

                            ' Columns 2 and 3 of the table-24 row must equal two members of the
                            ' table-20 row's columns 3, 4 and 5, in either order; the six clauses
                            ' list every ordered pair. Example: table-20 columns 3, 4, 5 of 12,
                            ' 17, 23 and table-24 columns 2, 3 of 23, 12 satisfy the fourth
                            ' clause. VB And and Or do not short-circuit, so fAdvantage_loss on
                            ' column 1 is called even when no pair matches.
                            If ((vvPoz24Pos02 = vvPoz20Pos03a And vvPoz24Pos03 = vvPoz20Pos04a) Or
                                (vvPoz24Pos02 = vvPoz20Pos04a And vvPoz24Pos03 = vvPoz20Pos03a) Or
                                (vvPoz24Pos02 = vvPoz20Pos03a And vvPoz24Pos03 = vvPoz20Pos05a) Or
                                (vvPoz24Pos02 = vvPoz20Pos05a And vvPoz24Pos03 = vvPoz20Pos03a) Or
                                (vvPoz24Pos02 = vvPoz20Pos04a And vvPoz24Pos03 = vvPoz20Pos05a) Or
                                (vvPoz24Pos02 = vvPoz20Pos05a And vvPoz24Pos03 = vvPoz20Pos04a)) And
                                Not myGlobalData.f2.fAdvantage_loss(vvPoz24Pos01) Then

                                'Если вызвали защиту от тузового угла на 2-й дорожке.
                                For vvPoz15 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    ' First of two table-15 rows that must sit on the same key as
                                    ' the table-20 row.
                                    Dim vvPoz15Pos00 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 0)
                                    If vvPoz15Pos00 = vvPoz20Pos00a Then
                                        ' Columns 1 and 2 of this row are later paired with the
                                        ' table-27 row. Column 3 has to stay clear of the table-24
                                        ' pair and of the second table-15 row. Columns 6 and 7 are
                                        ' only filtered.
                                        Dim vvPoz15Pos00_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 0), '1 угол штаны
                                        vvPoz15Pos01_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 1),
                                        vvPoz15Pos02_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 2),
                                        vvPoz15Pos06_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 6),
                                        vvPoz15Pos07_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 7),
                                        vvPoz15Pos03_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz15, 3)
                                        ' The row is rejected when its column 3 equals table-24
                                        ' column 2 or 3, or when fAdvantage_loss returns True for
                                        ' column 6 or column 7. All four terms are evaluated,
                                        ' because And does not short-circuit.
                                        If vvPoz15Pos03_1 <> vvPoz24Pos02 And vvPoz15Pos03_1 <> vvPoz24Pos03 And
                                           Not myGlobalData.f2.fAdvantage_loss(vvPoz15Pos06_1) And
                                           Not myGlobalData.f2.fAdvantage_loss(vvPoz15Pos07_1) Then

                                            ' Second scan of table 15 on the same key. Requiring a
                                            ' different column 3 from the first row keeps a row
                                            ' from being paired with itself, so the two table-15
                                            ' rows are always distinct rows.
                                            For vvPoz152 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                Dim vvPoz152Pos00 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 0) '2 угол штаны
                                                If vvPoz152Pos00 = vvPoz20Pos00a Then
                                                    Dim vvPoz152Pos00_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 0) '2 угол штаны
                                                    Dim vvPoz152Pos01_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 1),
                                                    vvPoz152Pos02_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 2),
                                                    vvPoz152Pos06_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 6),
                                                    vvPoz152Pos07_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 7),
                                                    vvPoz152Pos03_1 As Integer = myGlobalData.vPozicIgrok15(vvPoz152, 3)
                                                    ' Same filters as for the first table-15 row, plus
                                                    ' the inequality with the first row's column 3. The
                                                    ' two table-15 column-3 values therefore differ from
                                                    ' each other and from both table-24 columns 2 and 3.
                                                    If vvPoz152Pos03_1 <> vvPoz24Pos02 And vvPoz152Pos03_1 <> vvPoz24Pos03 And
                                                       vvPoz152Pos03_1 <> vvPoz15Pos03_1 And
                                                       Not myGlobalData.f2.fAdvantage_loss(vvPoz152Pos06_1) And
                                                       Not myGlobalData.f2.fAdvantage_loss(vvPoz152Pos07_1) Then
                                                        ' Table-27 rows are not joined on the shared key but
                                                        ' on column 1 or column 2 of the second table-15
                                                        ' row.
                                                        For vvPoz27 As Integer = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                            Dim vvPoz27Pos00 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 0)
                                                            ' OrElse short-circuits, so column 2 is compared
                                                            ' only when column 1 does not already match.
                                                            If vvPoz27Pos00 = vvPoz152Pos01_1 OrElse vvPoz27Pos00 = vvPoz152Pos02_1 Then
                                                                ' Column 0 shows which of the second table-15 row's
                                                                ' two columns was hit. Columns 1 and 2 are compared
                                                                ' with the first table-15 row. Columns 3 and 4 are
                                                                ' checked against the table-24 pair and against both
                                                                ' table-15 column-3 values.
                                                                Dim vvPoz27Pos00_1 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 0), 'Туз
                                                                vvPoz27Pos01_1 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 1),
                                                                vvPoz27Pos02_1 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 2),
                                                                vvPoz27Pos03_1 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 3),
                                                                vvPoz27Pos04_1 As Integer = myGlobalData.vPozicIgrok27(vvPoz27, 4)

                                                                ' When columns 3 and 4 repeat the table-24 pair in
                                                                ' either order, this branch is empty, so the
                                                                ' table-27 row is passed over and the loop goes on.
                                                                ' Otherwise the ElseIf uses the row only if neither
                                                                ' column equals either table-15 column-3 value.
                                                                If (vvPoz27Pos03_1 = vvPoz24Pos02 And vvPoz27Pos04_1 = vvPoz24Pos03) Or
                                                                   (vvPoz27Pos03_1 = vvPoz24Pos03 And vvPoz27Pos04_1 = vvPoz24Pos02) Then 'Мы ставим на массу.

                                                                ElseIf ((vvPoz27Pos03_1 <> vvPoz15Pos03_1 And
                                                                        vvPoz27Pos04_1 <> vvPoz15Pos03_1) And
                                                                       (vvPoz27Pos03_1 <> vvPoz152Pos03_1 And
                                                                        vvPoz27Pos04_1 <> vvPoz152Pos03_1)) Then
                                                                    'Далее. Здесь - решение, куда ставить (Заточка).
                                                                    Dim flagBet As Integer = 0, 'Вариант на первом 15-м куб - не важно.
                                                                        dec109_1a_1b As Integer = 0

                                                                    ' The two tests keep whichever of the second
                                                                    ' table-15 row's columns 1 and 2 the table-27 key
                                                                    ' did not hit. Example: columns 1, 2 of 8, 14 and a
                                                                    ' table-27 key of 14 fail the first test, and the
                                                                    ' second sets dec109_1a_1b to 8. If both columns
                                                                    ' hold the key value, the first test wins and the
                                                                    ' result equals the key itself.
                                                                    If flagBet = 0 AndAlso vvPoz27Pos00_1 = vvPoz152Pos01_1 Then 'Ставим на 2-й куб.
                                                                        dec109_1a_1b = vvPoz152Pos02_1
                                                                        flagBet = 1
                                                                    End If

                                                                    ' Reached only when the first test did not fire; the
                                                                    ' flagBet = 0 guard stops it from overwriting an
                                                                    ' earlier choice.
                                                                    If flagBet = 0 AndAlso vvPoz27Pos00_1 = vvPoz152Pos02_1 Then 'Ставим на 1-й куб.
                                                                        dec109_1a_1b = vvPoz152Pos01_1
                                                                        flagBet = 1
                                                                    End If


                                                                    ' flagBet is always 1 at this point. The join on the
                                                                    ' table-27 loop guarantees that column 0 equals
                                                                    ' column 1 or column 2 of the second table-15 row,
                                                                    ' so one of the two tests above has fired.
                                                                    If flagBet = 1 Then
                                                                        'Мы определились, куда ставить!
                                                                        If Not myGlobalData.f2.fAdvantage_loss(dec109_1a_1b) Then 'Только если туз не в плюс.
                                                                            ' Finds which column of the table-27 row shares a
                                                                            ' value with the first table-15 row's columns 1 and
                                                                            ' 2. It keeps the two leftovers: the other table-15
                                                                            ' column in dec109_00_1 and the other table-27
                                                                            ' column in dec109_00_2.
                                                                            Dim dec109_00 As Integer = 0, '2-й вариант или скопа.
                                                                                dec109_00_1 As Integer = 0,
                                                                                dec109_00_2 As Integer = 0

                                                                            ' Four tests in fixed order, each gated on dec109_00
                                                                            ' still being 0, so only the first match counts.
                                                                            ' Example: table-15 columns 1, 2 of 3, 9 and
                                                                            ' table-27 columns 1, 2 of 6, 9 fail the first three
                                                                            ' tests, and the fourth gives dec109_00_1 = 3 and
                                                                            ' dec109_00_2 = 6.
                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos01_1 = vvPoz15Pos01_1 Then
                                                                                dec109_00_1 = vvPoz15Pos02_1
                                                                                dec109_00_2 = vvPoz27Pos02_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos01_1 = vvPoz15Pos02_1 Then
                                                                                dec109_00_1 = vvPoz15Pos01_1
                                                                                dec109_00_2 = vvPoz27Pos02_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            ' The last two tests use the table-27 column 2 as
                                                                            ' the shared value, so the leftover taken from the
                                                                            ' table-27 row is its column 1.
                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos02_1 = vvPoz15Pos01_1 Then
                                                                                dec109_00_1 = vvPoz15Pos02_1
                                                                                dec109_00_2 = vvPoz27Pos01_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos02_1 = vvPoz15Pos02_1 Then
                                                                                dec109_00_1 = vvPoz15Pos01_1
                                                                                dec109_00_2 = vvPoz27Pos01_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            ' If no value is shared, dec109_00 stays 0 and this
                                                                            ' table-27 row contributes nothing.
                                                                            If dec109_00 = 1 Then
                                                                                ' Both leftovers must give False from
                                                                                ' fAdvantage_loss. Both calls run regardless of the
                                                                                ' first result.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(dec109_00_1) And
                                                                                    Not myGlobalData.f2.fAdvantage_loss(dec109_00_2) Then 'проверка 109

                                                                                    'Защита.
                                                                                    Dim dec109b As Integer = 0,
                                                                                            dec109_11 As Integer = 0
                                                                                    ' The table-24 row's columns 4 and 5 are searched
                                                                                    ' for the table-20 row's column 1, and the other of
                                                                                    ' the two becomes dec109_11.
                                                                                    If dec109b = 0 Then

                                                                                        ' Column 4 is tried first. Example: columns 4, 5 of
                                                                                        ' 10, 21 with table-20 column 1 of 21 miss here, and
                                                                                        ' the next test sets dec109_11 to 10.
                                                                                        If vvPoz24Pos04 = vvPoz20Pos01a Then
                                                                                            dec109_11 = vvPoz24Pos05
                                                                                            dec109b = 1
                                                                                        End If
                                                                                    End If

                                                                                    ' Runs only if column 4 did not match. If column 5
                                                                                    ' also misses, dec109b stays 0 and the whole
                                                                                    ' combination is dropped.
                                                                                    If dec109b = 0 Then

                                                                                        If vvPoz24Pos05 = vvPoz20Pos01a Then
                                                                                            dec109_11 = vvPoz24Pos04
                                                                                            dec109b = 1
                                                                                        End If
                                                                                    End If

                                                                                    If dec109b = 1 Then

                                                                                        ' Last filter, on dec109_11, followed by the final
                                                                                        ' test. In that test And binds tighter than Or, so
                                                                                        ' it reads: fCourseIsResolved_2(key, n), and either
                                                                                        ' Igrok is "+" with fCheck_DangerousCagesAtDagger
                                                                                        ' returning False, or Igrok is "0". Every operand is
                                                                                        ' evaluated, so fCheck_DangerousCagesAtDagger runs
                                                                                        ' whatever Igrok holds. These calls go through f2,
                                                                                        ' not myGlobalData.f2.
                                                                                        If Not myGlobalData.f2.fAdvantage_loss(dec109_11) Then

                                                                                            '11 60% есть встречка - ЗАЩИТА СРАБАТЫВАЕТ.
                                                                                            '====================================
                                                                                            'ЗАЩИТА 60%.
                                                                                            If f2.fCourseIsResolved_2(vvPoz20Pos00a, n) And
                                                                                                (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vvPoz20Pos00a) Or
                                                                                                 Igrok = "0") Then
                                                                                                ' The recorded position is the table-20 row's key,
                                                                                                ' not any of the derived values checked above.
                                                                                                vPozicIgrok = vvPoz20Pos00a
                                                                                                vFlag3 = 1
                                                                                                ' Leaves the whole method, so the first combination
                                                                                                ' found in loop order wins and later rows are never
                                                                                                ' examined.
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

                                                        Next

                                                    End If

                                                End If

                                            Next

                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If

        'Защита компа.
        If n = 1 Then
            ' Mirror of the n = 2 search over the vPozicProtivnik tables. The joins, column
            ' choices and pick-the-other-column steps are the same. Every filter calls
            ' fAdvantage_prize_4Z instead of fAdvantage_loss, and the final test adds one more
            ' condition.
            For vvPoz20 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                Dim vvPoz20Pos00a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 0),
                        vvPoz20Pos01a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 1),
                        vvPoz20Pos03a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 3),
                        vvPoz20Pos04a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 4),
                        vvPoz20Pos05a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 5)

                ' A table-20 row is skipped before the inner scans when fAdvantage_prize_4Z
                ' returns True for its column 1.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz20Pos01a) Then

                    ' Full scan of table 24 per table-20 row; only rows on the same key continue.
                    For vvPoz24 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        Dim vvPoz24Pos00 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 0)
                        If vvPoz24Pos00 = vvPoz20Pos00a Then

                            Dim vvPoz24Pos01 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 1),
                                vvPoz24Pos04 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 4),
                                vvPoz24Pos05 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 5),
                                vvPoz24Pos02 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 2),
                                vvPoz24Pos03 As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 3),
                                vvPoz24Pos00a As Integer = myGlobalData.vPozicProtivnik24(vvPoz24, 0)

                            ' Same unordered-pair match as in the n = 2 block: table-24 columns 2
                            ' and 3 against two of the table-20 row's columns 3, 4 and 5. The
                            ' filter on the table-24 column 1 is evaluated in every case.
                            If ((vvPoz24Pos02 = vvPoz20Pos03a And vvPoz24Pos03 = vvPoz20Pos04a) Or
                                (vvPoz24Pos02 = vvPoz20Pos04a And vvPoz24Pos03 = vvPoz20Pos03a) Or
                                (vvPoz24Pos02 = vvPoz20Pos03a And vvPoz24Pos03 = vvPoz20Pos05a) Or
                                (vvPoz24Pos02 = vvPoz20Pos05a And vvPoz24Pos03 = vvPoz20Pos03a) Or
                                (vvPoz24Pos02 = vvPoz20Pos04a And vvPoz24Pos03 = vvPoz20Pos05a) Or
                                (vvPoz24Pos02 = vvPoz20Pos05a And vvPoz24Pos03 = vvPoz20Pos04a)) And
                                Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz24Pos01) Then

                                'Если вызвали защиту от тузового угла на 2-й дорожке.
                                For vvPoz15 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    ' First table-15 row on the shared key.
                                    Dim vvPoz15Pos00 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 0)
                                    If vvPoz15Pos00 = vvPoz20Pos00a Then
                                        Dim vvPoz15Pos00_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 0),
                                        vvPoz15Pos01_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 1),
                                        vvPoz15Pos02_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 2),
                                        vvPoz15Pos06_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 6),
                                        vvPoz15Pos07_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 7),
                                        vvPoz15Pos03_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz15, 3)
                                        ' Column 3 must avoid the table-24 pair, and columns 6 and
                                        ' 7 must give False from fAdvantage_prize_4Z.
                                        If vvPoz15Pos03_1 <> vvPoz24Pos02 And vvPoz15Pos03_1 <> vvPoz24Pos03 And
                                           Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz15Pos06_1) And
                                           Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz15Pos07_1) Then

                                            ' Second table-15 row on the same key. The column-3
                                            ' inequality below keeps it from being the first row
                                            ' again.
                                            For vvPoz152 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                Dim vvPoz152Pos00 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 0)
                                                If vvPoz152Pos00 = vvPoz20Pos00a Then
                                                    Dim vvPoz152Pos00_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 0),
                                                    vvPoz152Pos01_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 1),
                                                    vvPoz152Pos02_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 2),
                                                    vvPoz152Pos06_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 6),
                                                    vvPoz152Pos07_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 7),
                                                    vvPoz152Pos03_1 As Integer = myGlobalData.vPozicProtivnik15(vvPoz152, 3)
                                                    ' Same tests as for the first row, plus a column 3
                                                    ' different from the first row's column 3.
                                                    If vvPoz152Pos03_1 <> vvPoz24Pos02 And vvPoz152Pos03_1 <> vvPoz24Pos03 And
                                                        vvPoz152Pos03_1 <> vvPoz15Pos03_1 And Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz152Pos06_1) And
                                                       Not myGlobalData.f2.fAdvantage_prize_4Z(vvPoz152Pos07_1) Then
                                                        ' Table-27 rows hang off column 1 or column 2 of the
                                                        ' second table-15 row, not off the shared key.
                                                        For vvPoz27 As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                            Dim vvPoz27Pos00 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 0)
                                                            If vvPoz27Pos00 = vvPoz152Pos01_1 OrElse vvPoz27Pos00 = vvPoz152Pos02_1 Then
                                                                Dim vvPoz27Pos00_1 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 0), 'Туз
                                                                vvPoz27Pos01_1 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 1),
                                                                vvPoz27Pos02_1 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 2),
                                                                vvPoz27Pos03_1 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 3),
                                                                vvPoz27Pos04_1 As Integer = myGlobalData.vPozicProtivnik27(vvPoz27, 4)

                                                                ' A table-27 row that repeats the table-24 pair is
                                                                ' skipped through the empty branch. The ElseIf
                                                                ' requires columns 3 and 4 to avoid both table-15
                                                                ' column-3 values.
                                                                If (vvPoz27Pos03_1 = vvPoz24Pos02 And vvPoz27Pos04_1 = vvPoz24Pos03) Or
                                                                   (vvPoz27Pos03_1 = vvPoz24Pos03 And vvPoz27Pos04_1 = vvPoz24Pos02) Then 'Мы ставим на массу.

                                                                ElseIf ((vvPoz27Pos03_1 <> vvPoz15Pos03_1 And
                                                                        vvPoz27Pos04_1 <> vvPoz15Pos03_1) And
                                                                       (vvPoz27Pos03_1 <> vvPoz152Pos03_1 And
                                                                        vvPoz27Pos04_1 <> vvPoz152Pos03_1)) Then
                                                                    'Далее. Здесь - решение, куда ставить (Заточка).
                                                                    Dim flagBet As Integer = 0, 'Вариант на первом 15-м куб - не важно.
                                                                        dec109_1a_1b As Integer = 0

                                                                    ' dec109_1a_1b becomes the second table-15 column
                                                                    ' that the table-27 key did not hit. Given the join
                                                                    ' above, one of these two tests always succeeds, so
                                                                    ' flagBet reaches 1.
                                                                    If flagBet = 0 AndAlso vvPoz27Pos00_1 = vvPoz152Pos01_1 Then 'Ставим на 2-й куб.
                                                                        dec109_1a_1b = vvPoz152Pos02_1
                                                                        flagBet = 1
                                                                    End If

                                                                    If flagBet = 0 AndAlso vvPoz27Pos00_1 = vvPoz152Pos02_1 Then 'Ставим на 1-й куб.
                                                                        dec109_1a_1b = vvPoz152Pos01_1
                                                                        flagBet = 1
                                                                    End If


                                                                    ' Always true here, as in the n = 2 block. The real
                                                                    ' filter is the fAdvantage_prize_4Z test on the
                                                                    ' chosen value.
                                                                    If flagBet = 1 Then
                                                                        'Мы определились, куда ставить!
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(dec109_1a_1b) Then 'Только если туз не в плюс.
                                                                            ' Same first-match search for a value shared between
                                                                            ' the table-27 columns 1, 2 and the first table-15
                                                                            ' columns 1, 2, keeping the two leftovers.
                                                                            Dim dec109_00 As Integer = 0, '2-й вариант или скопа.
                                                                                dec109_00_1 As Integer = 0,
                                                                                dec109_00_2 As Integer = 0

                                                                            ' Example: table-15 columns 1, 2 of 4, 15 and
                                                                            ' table-27 columns 1, 2 of 4, 30 match on the first
                                                                            ' test, giving dec109_00_1 = 15 and dec109_00_2 =
                                                                            ' 30.
                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos01_1 = vvPoz15Pos01_1 Then
                                                                                dec109_00_1 = vvPoz15Pos02_1
                                                                                dec109_00_2 = vvPoz27Pos02_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos01_1 = vvPoz15Pos02_1 Then
                                                                                dec109_00_1 = vvPoz15Pos01_1
                                                                                dec109_00_2 = vvPoz27Pos02_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos02_1 = vvPoz15Pos01_1 Then
                                                                                dec109_00_1 = vvPoz15Pos02_1
                                                                                dec109_00_2 = vvPoz27Pos01_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            If dec109_00 = 0 AndAlso vvPoz27Pos02_1 = vvPoz15Pos02_1 Then
                                                                                dec109_00_1 = vvPoz15Pos01_1
                                                                                dec109_00_2 = vvPoz27Pos01_1
                                                                                dec109_00 = 1
                                                                            End If

                                                                            ' With no shared value found, the table-27 row is
                                                                            ' dropped here.
                                                                            If dec109_00 = 1 Then
                                                                                ' Both leftovers must give False from
                                                                                ' fAdvantage_prize_4Z.
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(dec109_00_1) And
                                                                                    Not myGlobalData.f2.fAdvantage_prize_4Z(dec109_00_2) Then 'проверка 109

                                                                                    'Защита.
                                                                                    Dim dec109b As Integer = 0,
                                                                                            dec109_11 As Integer = 0
                                                                                    ' dec109_11 is whichever of the table-24 columns 4
                                                                                    ' and 5 is not the table-20 row's column 1, with
                                                                                    ' column 4 tested first.
                                                                                    If dec109b = 0 Then

                                                                                        If vvPoz24Pos04 = vvPoz20Pos01a Then
                                                                                            dec109_11 = vvPoz24Pos05
                                                                                            dec109b = 1
                                                                                        End If
                                                                                    End If

                                                                                    ' Runs only when column 4 did not match. If column 5
                                                                                    ' also misses, the combination ends without a
                                                                                    ' result.
                                                                                    If dec109b = 0 Then

                                                                                        If vvPoz24Pos05 = vvPoz20Pos01a Then
                                                                                            dec109_11 = vvPoz24Pos04
                                                                                            dec109b = 1
                                                                                        End If
                                                                                    End If

                                                                                    If dec109b = 1 Then

                                                                                        ' Besides the side's own fCourseIsResolved_2(key, n)
                                                                                        ' call, this block also requires
                                                                                        ' fCourseIsResolved_2(key, 2), so the key must pass
                                                                                        ' for both n values. The Igrok clause groups as in
                                                                                        ' the n = 2 block: "+" with no dangerous cage, or
                                                                                        ' "0".
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(dec109_11) Then

                                                                                            '11 60% есть встречка - ЗАЩИТА СРАБАТЫВАЕТ.
                                                                                            '====================================
                                                                                            'ЗАЩИТА 60%.
                                                                                            If f2.fCourseIsResolved_2(vvPoz20Pos00a, n) And
                                                                                                f2.fCourseIsResolved_2(vvPoz20Pos00a, 2) And
                                                                                                (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vvPoz20Pos00a) Or
                                                                                                 Igrok = "0") Then
                                                                                                ' Same result variables as in the n = 2 block, even
                                                                                                ' though this search ran over the vPozicProtivnik
                                                                                                ' tables.
                                                                                                vPozicIgrok = vvPoz20Pos00a
                                                                                                vFlag3 = 1
                                                                                                ' The first combination in loop order ends the
                                                                                                ' method.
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

                                                        Next

                                                    End If

                                                End If

                                            Next

                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If

    End Sub 'Протерция 13-51-31-11A-1B-1C.

    ''' <summary>
    ''' Works on the vPozicProtivnik tables only and takes no side parameter. It starts from a
    ''' table-20 row and needs a table-30 row and a table-13 row on the same key. It then finds two
    ''' more table-20 rows whose keys are among the table-13 row's remaining positions; the one
    ''' position left over is checked only with fAdvantage_prize_4Z. On success it stores the first
    ''' table-20 key in vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_34Z()

        ' Each table-20 row is a candidate. Only its columns 0 and 1 take part in the tests below.
        For vvPoz20 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim vvPoz20Pos00a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 0),
                vvPoz20Pos01a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 1),
                vvPoz20Pos03a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 3),
                vvPoz20Pos04a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 4),
                vvPoz20Pos05a As Integer = myGlobalData.vPozicProtivnik20(vvPoz20, 5)

            ' The row needs fPosRoundPos(key, column 1) to return True and
            ' fAdvantage_prize_4Z(column 1) to return False. The same pair of tests is applied to
            ' the two later table-20 rows.
            If f2.fPosRoundPos(vvPoz20Pos00a, vvPoz20Pos01a) And
                                Not f2.fAdvantage_prize_4Z(vvPoz20Pos01a) Then
                'Здесь куб в плюсе на четырёх.


                For vvPoz30 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Table 30 serves only as a presence test on the key; no other column is read.
                    ' Each matching table-30 row repeats the entire inner search.
                    Dim vvPoz30Pos00 As Integer = myGlobalData.vPozicProtivnik30(vvPoz30, 0)
                    If vvPoz30Pos00 = vvPoz20Pos00a Then
                        '20-е игрока.

                        For vvPoz13 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            ' Columns 0, 3, 4 and 5 of a table-13 row form a group of four
                            ' positions. The row qualifies when the table-20 key equals any of
                            ' them, which is what the Case list tests.
                            Dim vvPoz13Pos00 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 0),
                                vvPoz13Pos03 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 3),
                                vvPoz13Pos04 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 4),
                                vvPoz13Pos05 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 5)
                            Select Case vvPoz20Pos00a
                                Case vvPoz13Pos00, vvPoz13Pos03, vvPoz13Pos04, vvPoz13Pos05

                                    ' Если вызвали выигрыш на тузах на 13-51
                                    Dim vvPoz13Pos00_1 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 0),
                                            vvPoz13Pos01_2 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 3),
                                            vvPoz13Pos02_2 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 4),
                                            vvPoz13Pos03_2 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 5),
                                            vvPoz13Pos06_2 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 8),
                                            vvPoz13Pos07_1 As Integer = myGlobalData.vPozicProtivnik13(vvPoz13, 9)

                                    ' Columns 8 and 9 of the table-13 row are read into the
                                    ' variables with 06 and 07 in their names. Both must give
                                    ' False from fAdvantage_prize_4Z_2, which is called only here.
                                    If Not f2.fAdvantage_prize_4Z_2(vvPoz13Pos06_2) And
                                            Not f2.fAdvantage_prize_4Z_2(vvPoz13Pos07_1) Then

                                        ' Splits the four-position group into the member equal to
                                        ' the key and the other three. The other three go into
                                        ' dec031_2_7b, dec031_2_7c and dec031_2_7d in column
                                        ' order.
                                        Dim dec031_1_6_7a As Integer = 0, 'Вариант вариантов 7 куба.
                                                dec031_2_7b As Integer = 0,
                                                dec031_2_7c As Integer = 0,
                                                dec031_2_7d As Integer = 0

                                        ' Tests run in column order and only the first match
                                        ' counts. Example: group 4, 7, 11, 19 with key 11 fails
                                        ' the first two tests, and the third sets the three values
                                        ' to 4, 7, 19. Because the Case already proved the key is
                                        ' in the group, dec031_1_6_7a is always 1 afterwards.
                                        If dec031_1_6_7a = 0 AndAlso vvPoz13Pos00_1 = vvPoz20Pos00a Then
                                            dec031_2_7b = vvPoz13Pos01_2
                                            dec031_2_7c = vvPoz13Pos02_2
                                            dec031_2_7d = vvPoz13Pos03_2
                                            dec031_1_6_7a = 1
                                        End If

                                        If dec031_1_6_7a = 0 AndAlso vvPoz13Pos01_2 = vvPoz20Pos00a Then
                                            dec031_2_7b = vvPoz13Pos00_1
                                            dec031_2_7c = vvPoz13Pos02_2
                                            dec031_2_7d = vvPoz13Pos03_2
                                            dec031_1_6_7a = 1
                                        End If

                                        If dec031_1_6_7a = 0 AndAlso vvPoz13Pos02_2 = vvPoz20Pos00a Then
                                            dec031_2_7b = vvPoz13Pos00_1
                                            dec031_2_7c = vvPoz13Pos01_2
                                            dec031_2_7d = vvPoz13Pos03_2
                                            dec031_1_6_7a = 1
                                        End If

                                        If dec031_1_6_7a = 0 AndAlso vvPoz13Pos03_2 = vvPoz20Pos00a Then
                                            dec031_2_7b = vvPoz13Pos00_1
                                            dec031_2_7c = vvPoz13Pos01_2
                                            dec031_2_7d = vvPoz13Pos02_2
                                            dec031_1_6_7a = 1
                                        End If

                                        ' Both this test and the next always pass, so the work
                                        ' below runs for every table-13 row that survived the
                                        ' column 8 and 9 filter.
                                        If dec031_1_6_7a = 1 Then

                                            If True Then
                                                'Здесь определена куда ставить. Нам нужно
                                                'определить оба куба куда ставить и присутствует ли туз в этом варианте.


                                                '1. Ищем 7-й пустой.
                                                For vvPoz20b As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                    ' Second full scan of table 20, accepting any row
                                                    ' keyed on one of the three remaining positions. If
                                                    ' the group holds the key twice, for example 5, 5,
                                                    ' 7, 9 with key 5, the remaining three are 5, 7, 9,
                                                    ' and the outer table-20 row itself can match again.
                                                    Dim vvPoz20Pos00_1 As Integer = myGlobalData.vPozicProtivnik20(vvPoz20b, 0) ' тузовый куб.
                                                    Select Case vvPoz20Pos00_1
                                                        Case dec031_2_7b, dec031_2_7c, dec031_2_7d

                                                            ' Only column 1 of this row is used. It must pass
                                                            ' the same fPosRoundPos and fAdvantage_prize_4Z
                                                            ' tests as the outer row.
                                                            Dim vvPoz20Pos01k As Integer = myGlobalData.vPozicProtivnik20(vvPoz20b, 1),
                                                            vvPoz20Pos03k As Integer = myGlobalData.vPozicProtivnik20(vvPoz20b, 3),
                                                            vvPoz20Pos04k As Integer = myGlobalData.vPozicProtivnik20(vvPoz20b, 4),
                                                            vvPoz20Pos05k As Integer = myGlobalData.vPozicProtivnik20(vvPoz20b, 5)

                                                            'Если куб не в плюсе.
                                                            If f2.fPosRoundPos(vvPoz20Pos00_1, vvPoz20Pos01k) And
                                                                                Not f2.fAdvantage_prize_4Z(vvPoz20Pos01k) Then

                                                                'Ищем здесь второй тузовый куб.

                                                                Dim dec133_1_3a As Integer = 0, 'Вариант вариантов второго туза куба.
                                                                        dec133_1_3b As Integer = 0,
                                                                        dec133_1_3c As Integer = 0

                                                                ' Removes the matched position from the three,
                                                                ' leaving the other two in dec133_1_3b and
                                                                ' dec133_1_3c. Example: 4, 7, 19 and a row keyed 7
                                                                ' fail the first test, and the second leaves 4 and
                                                                ' 19.
                                                                If dec133_1_3a = 0 AndAlso vvPoz20Pos00_1 = dec031_2_7b Then
                                                                    dec133_1_3b = dec031_2_7c
                                                                    dec133_1_3c = dec031_2_7d
                                                                    dec133_1_3a = 1
                                                                End If

                                                                If dec133_1_3a = 0 AndAlso vvPoz20Pos00_1 = dec031_2_7c Then
                                                                    dec133_1_3b = dec031_2_7b
                                                                    dec133_1_3c = dec031_2_7d
                                                                    dec133_1_3a = 1
                                                                End If

                                                                If dec133_1_3a = 0 AndAlso vvPoz20Pos00_1 = dec031_2_7d Then
                                                                    dec133_1_3b = dec031_2_7b
                                                                    dec133_1_3c = dec031_2_7c
                                                                    dec133_1_3a = 1
                                                                End If

                                                                ' Always 1 here, since the Case above matched one of
                                                                ' the three values.
                                                                If dec133_1_3a = 1 Then
                                                                    '2. Ищем второй тузовый угол по кубам 13-51.

                                                                    For vvPoz20c As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                        ' Third full scan of table 20, for rows keyed on
                                                                        ' either of the two leftovers. Several rows can
                                                                        ' qualify, and each is tried in turn.
                                                                        Dim vvPoz20Pos00_2 As Integer = myGlobalData.vPozicProtivnik20(vvPoz20c, 0) ' тузовый куб.
                                                                        Select Case vvPoz20Pos00_2
                                                                            Case dec133_1_3b, dec133_1_3c

                                                                                ' Checked in the same way as the earlier table-20
                                                                                ' rows, through column 1.
                                                                                Dim vvPoz20Pos01l As Integer = myGlobalData.vPozicProtivnik20(vvPoz20c, 1),
                                                                    vvPoz20Pos03l As Integer = myGlobalData.vPozicProtivnik20(vvPoz20c, 3),
                                                                    vvPoz20Pos04l As Integer = myGlobalData.vPozicProtivnik20(vvPoz20c, 4),
                                                                    vvPoz20Pos05l As Integer = myGlobalData.vPozicProtivnik20(vvPoz20c, 5)

                                                                                'Если куб не в плюсе.
                                                                                If f2.fPosRoundPos(vvPoz20Pos00_2, vvPoz20Pos01l) And
                                                                                            Not f2.fAdvantage_prize_4Z(vvPoz20Pos01l) Then

                                                                                    ' Whichever leftover this row's key is, the other
                                                                                    ' one lands in dec133_1_3c_2. With 4 and 19 and a
                                                                                    ' row keyed 19, the first test misses and the second
                                                                                    ' gives 4.
                                                                                    Dim dec133_1_3c_1 As Integer = 0,
                                                                                            dec133_1_3c_2 As Integer = 0,
                                                                                            dec133_1_3c_3 As Integer = 0

                                                                                    If dec133_1_3c_1 = 0 AndAlso vvPoz20Pos00_2 = dec133_1_3b Then
                                                                                        dec133_1_3c_2 = dec133_1_3c
                                                                                        dec133_1_3c_1 = 1
                                                                                        '3. Какой куб ставить - ищем.
                                                                                    End If

                                                                                    If dec133_1_3c_1 = 0 AndAlso vvPoz20Pos00_2 = dec133_1_3c Then
                                                                                        dec133_1_3c_2 = dec133_1_3b
                                                                                        dec133_1_3c_1 = 1
                                                                                        '3. Какой куб ставить - ищем.
                                                                                    End If

                                                                                    ' Always 1 here, by the same Case argument as above.
                                                                                    If dec133_1_3c_1 = 1 Then
                                                                                        ' The last position of the group needs no table-20
                                                                                        ' row. It only has to give False from
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        If Not f2.fAdvantage_prize_4Z(dec133_1_3c_2) Then
                                                                                            'Ф можно ставить на любой.
                                                                                            'Защита работает.
                                                                                            '11 60% есть встречка - ЗАЩИТА СРАБАТЫВАЕТ.
                                                                                            '====================================
                                                                                            'ЗАЩИТА 60%.
                                                                                            If f2.fCourseIsResolved_2(vvPoz20Pos00a, 2) Then 'И можно ставить на 60%.
                                                                                                ' The outer key passes only if fCourseIsResolved_2
                                                                                                ' with the fixed argument 2 returns True. Unlike
                                                                                                ' fCombo154, there is no Igrok test.
                                                                                                vPozicIgrok = vvPoz20Pos00a
                                                                                                vFlag3 = 1
                                                                                                ' The first complete chain found in table order ends
                                                                                                ' the method; later candidates are not examined.
                                                                                                Exit Sub
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next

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

                Next

            End If

        Next

    End Sub 'Протерция 14-30-30-11A-20-В-20-С.


End Class

' Searches several row tables in myGlobalData for a linked chain of rows and, on the first chain
' that passes every check, stores one cell of it in myGlobalData.vPozicIgrok and sets vFlag3 to 1.
' With n = 2 it reads the vPozicIgrok20/13/27/15 tables and tests cells with f2.fAdvantage_loss.
' With n = 1 it reads the matching vPozicProtivnik tables, tests cells with
' f2.fAdvantage_prize_4Z, and adds a second fCourseIsResolved_2 check. A chain runs: a table-20
' anchor, a table-13 row holding that anchor, a first table-27 row starting on one of the row's
' other cells, a table-15 row on the same start, a second table-27 row, and a second table-15 row
' that must land back on the table-13 row. All input is read from myGlobalData, and the method
' returns at the first hit, so loop order decides which chain wins.
Partial Public Class myPriv1


    ''' <summary>
    ''' n picks the branch: 2 runs the first search block and 1 runs the second, and any other value
    ''' runs neither. The only outputs are myGlobalData.vPozicIgrok and vFlag3. Nothing here resets
    ''' vFlag3 to 0, so when no chain qualifies both keep whatever values they held before the call.
    ''' </summary>
    Private Sub fCombo140(ByVal n As Integer)
        ' other1..other3 are the table-13 cells other than the anchor. rest1 and rest2 are the two
        ' of those left after the first table-27 row takes one. otherA and otherB are the unused
        ' column-1/2 cells of the two table-27 rows. matched is where the second table-15 row
        ' starts, lastCell is the final leftover table-13 cell, and free1/free2 are the unshared
        ' cells of the two table-15 rows.
        Dim other1, rest1, otherA, otherB, lastCell, free1, matched, other2, rest2, free2, other3 As Integer
        ' A suffix _k means column k of the row being examined. first* and second* name the first
        ' and second table-27 and table-15 rows of the chain. found1..found6 are first-match
        ' flags. cell is scratch reused at every loop level, and each level reloads it at the top
        ' of its own iteration, so a value left by a deeper loop is never read by an outer test.
        Dim found1, found2, found3, found4, found5, found6, cell20_0, cell, row13_0, first27_0, first15_0, second27_0, second15_0, cell20_1, cell13_3, row13_3, first27_1, first15_1, second27_1, second15_1, cell20_3, cell13_4, row13_4, first27_2, first15_2, second27_2, second15_2, cell20_4, cell13_5, row13_5, first27_3, first15_6, _
            second27_3, second15_6, cell20_5, row13_8, first27_4, first15_7, second27_4, second15_7, row13_9, first15_3, second15_3, idx27b, idx15b, idx20, idx13, idx15a, idx27a As Integer
        '-------------------------------------------2Z
        If n = 2 Then
            ' Each row of table 20 is a candidate anchor, and its column 0 is the cell that must
            ' reappear in a table-13 row. The loop runs from 0 to count - 1, so a count of 0 skips
            ' the whole search.
            For idx20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                cell20_0 = myGlobalData.vPozicIgrok20(idx20, 0) : cell20_1 = myGlobalData.vPozicIgrok20(idx20, 1) : cell20_3 = myGlobalData.vPozicIgrok20(idx20, 3) : cell20_4 = myGlobalData.vPozicIgrok20(idx20, 4) : cell20_5 = myGlobalData.vPozicIgrok20(idx20, 5) 'igrok
                ' Rejecting the anchor on its column 1 here prunes every nested loop below for
                ' that row, since none of them run unless this test passes.
                If Not myGlobalData.f2.fAdvantage_loss(cell20_1) Then
                    ' Every table-13 row is tried against the current anchor, so one anchor can
                    ' lead to several table-13 rows, and each is searched in full.
                    For idx13 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        cell = myGlobalData.vPozicIgrok13(idx13, 0) : cell13_3 = myGlobalData.vPozicIgrok13(idx13, 3) : cell13_4 = myGlobalData.vPozicIgrok13(idx13, 4) : cell13_5 = myGlobalData.vPozicIgrok13(idx13, 5) 'igrok
                        ' The Case list matches when cell20_0 equals any of the four listed
                        ' values. Any other row jumps to LL18, just before Next idx13, so the GoTo
                        ' acts as a skip to the next table-13 row.
                        Select Case cell20_0
                            Case Is = cell, cell13_3, cell13_4, cell13_5
                            Case Else
                                GoTo LL18
                        End Select
                        If True Then 'premyvam sec.kletka
                            row13_0 = myGlobalData.vPozicIgrok13(idx13, 0) : row13_3 = myGlobalData.vPozicIgrok13(idx13, 3) : row13_4 = myGlobalData.vPozicIgrok13(idx13, 4) : row13_5 = myGlobalData.vPozicIgrok13(idx13, 5) : row13_8 = myGlobalData.vPozicIgrok13(idx13, 8) : row13_9 = myGlobalData.vPozicIgrok13(idx13, 9) 'protivnik
                            ' Columns 8 and 9 of the table-13 row must both pass the advantage
                            ' test before its cells are used. A failure on either drops this row
                            ' only, and the idx13 loop moves on.
                            If Not myGlobalData.f2.fAdvantage_loss(row13_8) And Not myGlobalData.f2.fAdvantage_loss(row13_9) Then
                                ' The four tests run in column order 0, 3, 4, 5, and once found1
                                ' is 1 the later tests are skipped, so the first column equal to
                                ' the anchor is the one removed. Example: anchor 7 and row cells
                                ' (4, 7, 9, 12) match at column 3, giving other1 = 4, other2 = 9,
                                ' other3 = 12. If the anchor appears twice, the later copy stays
                                ' among other1..other3.
                                found1 = 0
                                If found1 = 0 Then
                                    If cell20_0 = cell Then : other1 = cell13_3 : other2 = cell13_4 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_3 Then : other1 = cell : other2 = cell13_4 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_4 Then : other1 = cell : other2 = cell13_3 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_5 Then : other1 = cell : other2 = cell13_3 : other3 = cell13_4 : found1 = 1 : End If
                                End If
                                ' found1 is always 1 at this point, because the Select Case above
                                ' already required the anchor to equal one of the four cells and
                                ' none of them changed in between.
                                If found1 = 1 Then 'nathod vtorata
                                    If True Then
                                        ' Each table-27 row whose column 0 is one of the three
                                        ' remaining table-13 cells becomes a possible first link.
                                        ' Non-matching rows jump to A20, which continues with the
                                        ' next idx27a.
                                        For idx27a = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                            cell = myGlobalData.vPozicIgrok27(idx27a, 0)
                                            Select Case cell
                                                Case Is = other1, other2, other3
                                                Case Else
                                                    GoTo A20
                                            End Select
                                            If True Then 'Bezkl.vtora
                                                ' first27_1 and first27_2 are the two cells the
                                                ' chain may continue to. first27_3 and first27_4
                                                ' form the pair that later rows are compared
                                                ' against.
                                                first27_0 = myGlobalData.vPozicIgrok27(idx27a, 0) : first27_1 = myGlobalData.vPozicIgrok27(idx27a, 1) : first27_2 = myGlobalData.vPozicIgrok27(idx27a, 2) : first27_3 = myGlobalData.vPozicIgrok27(idx27a, 3) : first27_4 = myGlobalData.vPozicIgrok27(idx27a, 4) 'protivnik
                                                If True Then
                                                    ' Same first-match rule as found1. The table-13 cell
                                                    ' used by this link is removed, and rest1/rest2 keep
                                                    ' the other two, one of which the second table-15
                                                    ' row must land on later. Example: with other1..3 =
                                                    ' (4, 9, 12) and a link starting at 9, rest1 = 4 and
                                                    ' rest2 = 12.
                                                    found2 = 0
                                                    If found2 = 0 Then
                                                        If cell = other1 Then : rest1 = other2 : rest2 = other3 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 0 Then
                                                        If cell = other2 Then : rest1 = other1 : rest2 = other3 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 0 Then
                                                        If cell = other3 Then : rest1 = other1 : rest2 = other2 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 1 Then
                                                        If True Then 'trsi normalni 'sec.kl i sled.vt3
                                                            ' Table-15 rows are matched on the exact start cell
                                                            ' of the first link. More than one can match, and
                                                            ' each is tried with the full inner search.
                                                            For idx15a = 0 To myGlobalData.vNumPozicIgrok15 - 1 'sec.cv i sled.t3
                                                                cell = myGlobalData.vPozicIgrok15(idx15a, 0)
                                                                Select Case cell
                                                                    Case Is = first27_0
                                                                    Case Else
                                                                        GoTo LL47
                                                                End Select
                                                                first15_0 = myGlobalData.vPozicIgrok15(idx15a, 0) : first15_1 = myGlobalData.vPozicIgrok15(idx15a, 1) : first15_2 = myGlobalData.vPozicIgrok15(idx15a, 2) : first15_6 = myGlobalData.vPozicIgrok15(idx15a, 6) : first15_7 = myGlobalData.vPozicIgrok15(idx15a, 7) : first15_3 = myGlobalData.vPozicIgrok15(idx15a, 3) 'igrok
                                                                ' Column 3 of this table-15 row must differ from
                                                                ' both first27_3 and first27_4, and columns 6 and 7
                                                                ' must pass the advantage test. first15_3 and
                                                                ' first15_1/2 are kept because the second table-15
                                                                ' row is checked against them further down.
                                                                If Not (first15_3 = first27_3) And Not (first15_3 = first27_4) And Not myGlobalData.f2.fAdvantage_loss(first15_6) And Not myGlobalData.f2.fAdvantage_loss(first15_7) Then
                                                                    ' The second link must start where the first link
                                                                    ' leads, at first27_1 or first27_2. Rows that start
                                                                    ' elsewhere jump to LL48 and the next idx27b.
                                                                    For idx27b = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                        cell = myGlobalData.vPozicIgrok27(idx27b, 0)
                                                                        Select Case cell
                                                                            Case Is = first27_1, first27_2
                                                                            Case Else
                                                                                GoTo LL48
                                                                        End Select
                                                                        second27_0 = myGlobalData.vPozicIgrok27(idx27b, 0) : second27_1 = myGlobalData.vPozicIgrok27(idx27b, 1) : second27_2 = myGlobalData.vPozicIgrok27(idx27b, 2) : second27_3 = myGlobalData.vPozicIgrok27(idx27b, 3) : second27_4 = myGlobalData.vPozicIgrok27(idx27b, 4) 'protivnik
                                                                        ' The Then branch is empty, so a second link whose
                                                                        ' column-3/4 pair equals the first link's pair in
                                                                        ' either order is skipped. Example: a first pair
                                                                        ' (10, 11) rejects a second pair of (11, 10) or (10,
                                                                        ' 11), while (10, 12) goes on to the Else branch.
                                                                        If (second27_3 = first27_3 And second27_4 = first27_4) Or (second27_3 = first27_4 And second27_4 = first27_3) Then 'been read a match
                                                                        Else
                                                                            If True Then
                                                                                ' otherA becomes the end of the first link that the
                                                                                ' second link did not start from. If first27_1
                                                                                ' equals first27_2, the first test wins and otherA
                                                                                ' is that same cell.
                                                                                found3 = 0
                                                                                If found3 = 0 Then
                                                                                    If cell = first27_1 Then : otherA = first27_2 : found3 = 1 : End If
                                                                                End If
                                                                                If found3 = 0 Then
                                                                                    If cell = first27_2 Then : otherA = first27_1 : found3 = 1 : End If
                                                                                End If
                                                                                If found3 = 1 Then 'natoch vtori 'sled.vt. i kl
                                                                                    ' The unused end of the first link must pass the
                                                                                    ' advantage test. Otherwise this second link is
                                                                                    ' dropped without scanning table 15 again.
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(otherA) Then
                                                                                        ' Unlike the first table-15 row, which must start at
                                                                                        ' first27_0, this row may start at either far end of
                                                                                        ' the second link (column 1 or 2), not at
                                                                                        ' second27_0.
                                                                                        For idx15b = 0 To myGlobalData.vNumPozicIgrok15 - 1 'sled.cv i kl
                                                                                            cell = myGlobalData.vPozicIgrok15(idx15b, 0)
                                                                                            Select Case cell
                                                                                                Case Is = second27_1, second27_2
                                                                                                Case Else
                                                                                                    GoTo LL49
                                                                                            End Select
                                                                                            second15_0 = myGlobalData.vPozicIgrok15(idx15b, 0) : second15_1 = myGlobalData.vPozicIgrok15(idx15b, 1) : second15_2 = myGlobalData.vPozicIgrok15(idx15b, 2) : second15_6 = myGlobalData.vPozicIgrok15(idx15b, 6) : second15_7 = myGlobalData.vPozicIgrok15(idx15b, 7) : second15_3 = myGlobalData.vPozicIgrok15(idx15b, 3) 'igrok
                                                                                            ' Column 3 of the second table-15 row must differ
                                                                                            ' from five values: both cells of the first link's
                                                                                            ' pair, the first table-15 row's column 3, and both
                                                                                            ' cells of the second link's pair. Its columns 6 and
                                                                                            ' 7 must also pass the advantage test.
                                                                                            If Not (second15_3 = first27_3) And Not (second15_3 = first27_4) And Not (second15_3 = first15_3) And Not (second15_3 = second27_3) And Not (second15_3 = second27_4) And Not myGlobalData.f2.fAdvantage_loss(second15_6) And Not myGlobalData.f2.fAdvantage_loss(second15_7) Then
                                                                                                ' matched records which end of the second link this
                                                                                                ' row started from, and otherB is the other end. The
                                                                                                ' Select Case above guarantees that one of the two
                                                                                                ' tests matches.
                                                                                                found4 = 0
                                                                                                If found4 = 0 Then
                                                                                                    If cell = second27_1 Then : otherB = second27_2 : matched = cell : found4 = 1 : End If
                                                                                                End If
                                                                                                If found4 = 0 Then
                                                                                                    If cell = second27_2 Then : otherB = second27_1 : matched = cell : found4 = 1 : End If
                                                                                                End If
                                                                                                If found4 = 1 Then 'natoch trati
                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(otherB) Then
                                                                                                        ' The chain closes only if matched is rest1 or
                                                                                                        ' rest2, one of the two table-13 cells still unused.
                                                                                                        ' lastCell is then the single remaining one.
                                                                                                        ' Example: rest1 = 4, rest2 = 12 and matched = 12
                                                                                                        ' give lastCell = 4. If matched is neither, found5
                                                                                                        ' stays 0 and this candidate is dropped.
                                                                                                        found5 = 0
                                                                                                        If found5 = 0 Then
                                                                                                            If matched = rest1 Then : lastCell = rest2 : found5 = 1 : End If
                                                                                                        End If
                                                                                                        If found5 = 0 Then
                                                                                                            If matched = rest2 Then : lastCell = rest1 : found5 = 1 : End If
                                                                                                        End If
                                                                                                        If found5 = 1 Then 'natoch 4etvarti
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(lastCell) Then
                                                                                                                ' The two table-15 rows must share a cell between
                                                                                                                ' their columns 1 and 2. The four pairings are tried
                                                                                                                ' in order and the first shared one wins. free1 is
                                                                                                                ' the first row's other cell and free2 the second
                                                                                                                ' row's. Example: first (5, 8) and second (8, 3)
                                                                                                                ' match on second15_1 = first15_2, giving free1 = 5
                                                                                                                ' and free2 = 3. With no shared cell the candidate
                                                                                                                ' is dropped.
                                                                                                                found6 = 0
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_1 = first15_1 Then : free1 = first15_2 : free2 = second15_2 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_1 = first15_2 Then : free1 = first15_1 : free2 = second15_2 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_2 = first15_1 Then : free1 = first15_2 : free2 = second15_1 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_2 = first15_2 Then : free1 = first15_1 : free2 = second15_1 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 1 Then
                                                                                                                    ' Both unshared cells must pass the advantage test.
                                                                                                                    ' This is the last cell check before the final gate.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_loss(free1) And Not myGlobalData.f2.fAdvantage_loss(free2) Then
                                                                                                                        ' And binds tighter than Or, so the test reads
                                                                                                                        ' (Igrok = "+" And not dangerous) Or Igrok = "0".
                                                                                                                        ' With "0" the danger check is skipped, with "+" it
                                                                                                                        ' must pass, and any other Igrok value fails. In
                                                                                                                        ' this branch n is 2, so the course test is made for
                                                                                                                        ' 2.
                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(second27_0, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(second27_0) Or myGlobalData.Igrok = "0") Then
                                                                                                                            ' The start cell of the second table-27 link is the
                                                                                                                            ' result. Exit Sub leaves every loop at once, so the
                                                                                                                            ' chain with the lowest indices in loop order wins
                                                                                                                            ' and no later chain is examined.
                                                                                                                            myGlobalData.vPozicIgrok = second27_0 : vFlag3 = 1 : Exit Sub 'zovavane fx 1mati golqma
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
' LL49 sits directly before Next idx15b, so the GoTo from the Select Case above skips to the next
' table-15 row, like a continue statement.
LL49:
                                                                                        Next idx15b
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
' Target of the skip in the idx27b loop. Rows that passed the start test but failed a later check
' also end up here.
LL48:
                                                                    Next idx27b
                                                                End If
' Target of the skip in the idx15a loop. Reaching it means the next table-15 row starting at
' first27_0 is tried.
LL47:
                                                            Next idx15a
                                                        End If
                                                    End If
                                                End If
                                            End If
A20:
                                        Next idx27a
                                    End If
                                End If
                            End If
                        End If
' Target of the skip in the idx13 loop. When idx13 runs out, the search moves to the next table-20
' anchor.
LL18:
                    Next idx13
                End If
            Next idx20
        End If

        '-------------------------------------------4Z------------------------------------
        If n = 1 Then
            ' Mirrors the n = 2 block on the vPozicProtivnik tables, with the same chain rules and
            ' first-match order. Every advantage check here uses fAdvantage_prize_4Z instead of
            ' fAdvantage_loss. The result is still written into vPozicIgrok.
            For idx20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                cell20_0 = myGlobalData.vPozicProtivnik20(idx20, 0) : cell20_1 = myGlobalData.vPozicProtivnik20(idx20, 1) : cell20_3 = myGlobalData.vPozicProtivnik20(idx20, 3) : cell20_4 = myGlobalData.vPozicProtivnik20(idx20, 4) : cell20_5 = myGlobalData.vPozicProtivnik20(idx20, 5) 'igrok
                ' The anchor's column 1 is tested with fAdvantage_prize_4Z. A rejected anchor
                ' skips all the nested loops, as in the first block.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(cell20_1) Then
                    For idx13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        cell = myGlobalData.vPozicProtivnik13(idx13, 0) : cell13_3 = myGlobalData.vPozicProtivnik13(idx13, 3) : cell13_4 = myGlobalData.vPozicProtivnik13(idx13, 4) : cell13_5 = myGlobalData.vPozicProtivnik13(idx13, 5) 'igrok
                        ' Same Case-list match as the first block. A table-13 row that does not
                        ' contain the anchor jumps to LL68.
                        Select Case cell20_0
                            Case Is = cell, cell13_3, cell13_4, cell13_5
                            Case Else
                                GoTo LL68
                        End Select
                        If True Then 'premyvam sec.kletka
                            row13_0 = myGlobalData.vPozicProtivnik13(idx13, 0) : row13_3 = myGlobalData.vPozicProtivnik13(idx13, 3) : row13_4 = myGlobalData.vPozicProtivnik13(idx13, 4) : row13_5 = myGlobalData.vPozicProtivnik13(idx13, 5) : row13_8 = myGlobalData.vPozicProtivnik13(idx13, 8) : row13_9 = myGlobalData.vPozicProtivnik13(idx13, 9) 'protivnik
                            ' Columns 8 and 9 of the table-13 row must both pass
                            ' fAdvantage_prize_4Z.
                            If Not myGlobalData.f2.fAdvantage_prize_4Z(row13_8) And Not myGlobalData.f2.fAdvantage_prize_4Z(row13_9) Then
                                ' Same column-order removal of the anchor as the first block. As
                                ' there, found1 is always 1 because of the Case test above.
                                found1 = 0
                                If found1 = 0 Then
                                    If cell20_0 = cell Then : other1 = cell13_3 : other2 = cell13_4 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_3 Then : other1 = cell : other2 = cell13_4 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_4 Then : other1 = cell : other2 = cell13_3 : other3 = cell13_5 : found1 = 1 : End If
                                End If
                                If found1 = 0 Then
                                    If cell20_0 = cell13_5 Then : other1 = cell : other2 = cell13_3 : other3 = cell13_4 : found1 = 1 : End If
                                End If
                                If found1 = 1 Then 'nathod vtorata
                                    If True Then
                                        ' First links come from vPozicProtivnik27 and must start
                                        ' on other1, other2 or other3. Misses jump to A70.
                                        For idx27a = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            cell = myGlobalData.vPozicProtivnik27(idx27a, 0)
                                            Select Case cell
                                                Case Is = other1, other2, other3
                                                Case Else
                                                    GoTo A70
                                            End Select
                                            If True Then 'Bezkl.vtora
                                                first27_0 = myGlobalData.vPozicProtivnik27(idx27a, 0) : first27_1 = myGlobalData.vPozicProtivnik27(idx27a, 1) : first27_2 = myGlobalData.vPozicProtivnik27(idx27a, 2) : first27_3 = myGlobalData.vPozicProtivnik27(idx27a, 3) : first27_4 = myGlobalData.vPozicProtivnik27(idx27a, 4) 'protivnik
                                                If True Then
                                                    ' rest1 and rest2 keep the two table-13 cells not
                                                    ' used by this first link, under the same
                                                    ' first-match rule.
                                                    found2 = 0
                                                    If found2 = 0 Then
                                                        If cell = other1 Then : rest1 = other2 : rest2 = other3 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 0 Then
                                                        If cell = other2 Then : rest1 = other1 : rest2 = other3 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 0 Then
                                                        If cell = other3 Then : rest1 = other1 : rest2 = other2 : found2 = 1 : End If
                                                    End If
                                                    If found2 = 1 Then
                                                        If True Then 'trsi normalni 'sec.kl i sled.vt3
                                                            ' Table-15 rows from vPozicProtivnik15 must start
                                                            ' exactly at first27_0. Misses jump to LL77.
                                                            For idx15a = 0 To myGlobalData.vNumPozicProtivnik15 - 1 'sec.cv i sled.t3
                                                                cell = myGlobalData.vPozicProtivnik15(idx15a, 0)
                                                                Select Case cell
                                                                    Case Is = first27_0
                                                                    Case Else
                                                                        GoTo LL77
                                                                End Select
                                                                first15_0 = myGlobalData.vPozicProtivnik15(idx15a, 0) : first15_1 = myGlobalData.vPozicProtivnik15(idx15a, 1) : first15_2 = myGlobalData.vPozicProtivnik15(idx15a, 2) : first15_6 = myGlobalData.vPozicProtivnik15(idx15a, 6) : first15_7 = myGlobalData.vPozicProtivnik15(idx15a, 7) : first15_3 = myGlobalData.vPozicProtivnik15(idx15a, 3) 'igrok
                                                                ' Same column-3 exclusion against the first link's
                                                                ' pair, with columns 6 and 7 tested by
                                                                ' fAdvantage_prize_4Z.
                                                                If Not (first15_3 = first27_3) And Not (first15_3 = first27_4) And Not myGlobalData.f2.fAdvantage_prize_4Z(first15_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(first15_7) Then
                                                                    For idx27b = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                        cell = myGlobalData.vPozicProtivnik27(idx27b, 0)
                                                                        Select Case cell
                                                                            Case Is = first27_1, first27_2
                                                                            Case Else
                                                                                GoTo LL78
                                                                        End Select
                                                                        second27_0 = myGlobalData.vPozicProtivnik27(idx27b, 0) : second27_1 = myGlobalData.vPozicProtivnik27(idx27b, 1) : second27_2 = myGlobalData.vPozicProtivnik27(idx27b, 2) : second27_3 = myGlobalData.vPozicProtivnik27(idx27b, 3) : second27_4 = myGlobalData.vPozicProtivnik27(idx27b, 4) 'protivnik
                                                                        ' The second link must start at first27_1 or
                                                                        ' first27_2 and must not repeat the first link's
                                                                        ' column-3/4 pair in either order.
                                                                        If (second27_3 = first27_3 And second27_4 = first27_4) Or (second27_3 = first27_4 And second27_4 = first27_3) Then 'been read a match
                                                                        Else
                                                                            If True Then
                                                                                found3 = 0
                                                                                If found3 = 0 Then
                                                                                    If cell = first27_1 Then : otherA = first27_2 : found3 = 1 : End If
                                                                                End If
                                                                                If found3 = 0 Then
                                                                                    If cell = first27_2 Then : otherA = first27_1 : found3 = 1 : End If
                                                                                End If
                                                                                If found3 = 1 Then 'natoch vtori 'sled.vt. i kl
                                                                                    ' otherA, the unused end of the first link, must
                                                                                    ' pass fAdvantage_prize_4Z before table 15 is
                                                                                    ' scanned again.
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(otherA) Then
                                                                                        For idx15b = 0 To myGlobalData.vNumPozicProtivnik15 - 1 'sled.cv i kl
                                                                                            cell = myGlobalData.vPozicProtivnik15(idx15b, 0)
                                                                                            Select Case cell
                                                                                                Case Is = second27_1, second27_2
                                                                                                Case Else
                                                                                                    GoTo LL79
                                                                                            End Select
                                                                                            second15_0 = myGlobalData.vPozicProtivnik15(idx15b, 0) : second15_1 = myGlobalData.vPozicProtivnik15(idx15b, 1) : second15_2 = myGlobalData.vPozicProtivnik15(idx15b, 2) : second15_6 = myGlobalData.vPozicProtivnik15(idx15b, 6) : second15_7 = myGlobalData.vPozicProtivnik15(idx15b, 7) : second15_3 = myGlobalData.vPozicProtivnik15(idx15b, 3) 'igrok
                                                                                            ' The second table-15 row's column 3 must differ
                                                                                            ' from the same five values as in the first block,
                                                                                            ' and its columns 6 and 7 must pass
                                                                                            ' fAdvantage_prize_4Z.
                                                                                            If Not (second15_3 = first27_3) And Not (second15_3 = first27_4) And Not (second15_3 = first15_3) And Not (second15_3 = second27_3) And Not (second15_3 = second27_4) And Not myGlobalData.f2.fAdvantage_prize_4Z(second15_6) And Not myGlobalData.f2.fAdvantage_prize_4Z(second15_7) Then
                                                                                                found4 = 0
                                                                                                If found4 = 0 Then
                                                                                                    If cell = second27_1 Then : otherB = second27_2 : matched = cell : found4 = 1 : End If
                                                                                                End If
                                                                                                If found4 = 0 Then
                                                                                                    If cell = second27_2 Then : otherB = second27_1 : matched = cell : found4 = 1 : End If
                                                                                                End If
                                                                                                If found4 = 1 Then 'natoch trati
                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(otherB) Then
                                                                                                        ' The chain must close on rest1 or rest2, and
                                                                                                        ' lastCell is the other one. It must then pass
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        found5 = 0
                                                                                                        If found5 = 0 Then
                                                                                                            If matched = rest1 Then : lastCell = rest2 : found5 = 1 : End If
                                                                                                        End If
                                                                                                        If found5 = 0 Then
                                                                                                            If matched = rest2 Then : lastCell = rest1 : found5 = 1 : End If
                                                                                                        End If
                                                                                                        If found5 = 1 Then 'natoch 4etvarti
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(lastCell) Then
                                                                                                                ' Same four-way search for a cell shared by the two
                                                                                                                ' table-15 rows, with free1 and free2 as the
                                                                                                                ' unshared cells.
                                                                                                                found6 = 0
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_1 = first15_1 Then : free1 = first15_2 : free2 = second15_2 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_1 = first15_2 Then : free1 = first15_1 : free2 = second15_2 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_2 = first15_1 Then : free1 = first15_2 : free2 = second15_1 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 0 Then
                                                                                                                    If second15_2 = first15_2 Then : free1 = first15_1 : free2 = second15_1 : found6 = 1 : End If
                                                                                                                End If
                                                                                                                If found6 = 1 Then
                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(free1) And Not myGlobalData.f2.fAdvantage_prize_4Z(free2) Then
                                                                                                                        ' Unlike the first block, the course must be
                                                                                                                        ' resolved both for n (1 here) and for 2 before the
                                                                                                                        ' result is taken. The Igrok test has the same
                                                                                                                        ' precedence as in the first block.
                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(second27_0, n) And myGlobalData.f2.fCourseIsResolved_2(second27_0, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(second27_0) Or myGlobalData.Igrok = "0") Then
                                                                                                                            ' Same result and early exit as the first block: the
                                                                                                                            ' second link's start cell goes into vPozicIgrok and
                                                                                                                            ' vFlag3 becomes 1.
                                                                                                                            myGlobalData.vPozicIgrok = second27_0 : vFlag3 = 1 : Exit Sub 'zovavane fx mati 1golqma
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
' Skip target for the idx15b loop in this block.
LL79:
                                                                                        Next idx15b
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
LL78:
                                                                    Next idx27b
                                                                End If
LL77:
                                                            Next idx15a
                                                        End If
                                                    End If
                                                End If
                                            End If
A70:
                                        Next idx27a
                                    End If
                                End If
                            End If
                        End If
' Skip target for the idx13 loop. If every anchor is exhausted, the method ends with vPozicIgrok
' and vFlag3 unchanged.
LL68:
                    Next idx13
                End If
            Next idx20
        End If


    End Sub


End Class
